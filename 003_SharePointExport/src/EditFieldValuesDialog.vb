Imports System.ComponentModel

''' <summary>
''' Edits the value of each chosen library field. The list passed in is edited in place and is the
''' one returned by FieldList.
''' </summary>
Public Class EditFieldValuesDialog

#Region "Private Members"

    Private _fieldValueList As List(Of FieldValue)
    Private _context As ITypeDescriptorContext
    Private _destination As SharePointDestination
    Private _selectedSite As SharePointSite

#End Region

#Region "Constructor"

    Public Sub New(fieldValues As List(Of FieldValue), destination As SharePointDestination, site As SharePointSite, context As ITypeDescriptorContext)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _fieldValueList = fieldValues
        _context = context
        _destination = destination
        _selectedSite = site
    End Sub

#End Region

#Region "Public Methods"

    Public ReadOnly Property FieldList As List(Of FieldValue)
        Get
            Return _fieldValueList
        End Get
    End Property

#End Region

#Region "Private Methods"

    Private Sub EditFieldValuesDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        FieldValueTextBox.ShowTokenButton = True
        FieldValueTextBox.Context = _context
        RefreshListView()
    End Sub

    Private Sub AddRemoveButton_Click(sender As System.Object, e As System.EventArgs) Handles AddRemoveButton.Click

        'Find all the fields of the destination from SharePoint
        Dim metaFieldList As New List(Of FieldValue)

        ' If the fields cannot be listed, nothing changes.
        If _selectedSite.EnumerateFields(_destination.LibraryName, metaFieldList) = True Then

            'Copy the values from the existing items in the current listview to the meta data fields list if they are found
            For Each item As ListViewItem In FieldsListView.Items

                For Each metaData As FieldValue In metaFieldList

                    ' Fields are matched by name, and the first match takes the row's current
                    ' value, so unsaved edits carry over. Rows whose name is not among the
                    ' library's fields are not carried over.
                    If item.Text = metaData.Name Then
                        metaData.Selected = True
                        metaData.Value = item.SubItems(1).Text
                        Exit For
                    End If
                Next
            Next

            Using chooseFieldsDialog As New ChooseFieldsDialog(metaFieldList, _destination.LibraryName)

                If chooseFieldsDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    'User confirmed the dialog box. Clears the configured fields and replaces them with the selected fields.
                    _fieldValueList.Clear()

                    'Copy the selected fields to the configured fields
                    For Each metadata As FieldValue In chooseFieldsDialog.SelectedFields
                        _fieldValueList.Add(metadata)
                    Next

                    'Refresh the listview
                    RefreshListView()

                End If

                'change the focus to the listview
                FieldsListView.Select()

            End Using

        End If

    End Sub

    Private Sub OkButton_Click(sender As System.Object, e As System.EventArgs) Handles OkButton.Click

        Save()
        ' OkButton's DialogResult is OK, so ShowDialog returns OK after this close.
        Me.Close()

    End Sub

    Private Sub FieldValueTextBox_ValueChanged(sender As Object, e As Laserfiche.ComponentModel.PropertyValueChangedEventArgs) Handles FieldValueTextBox.ValueChanged

        'Copy the field value to the dummy text box
        DummyTextBox.Text = FieldValueTextBox.Value.ToString()

    End Sub

    ''' <summary>
    ''' DummyTextBox carries every edit. Typing in the token editor and selecting a row both set its
    ''' text, and this handler copies that text to the editor and to the selected row's Value
    ''' column.
    ''' </summary>
    Private Sub DummyTextBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles DummyTextBox.TextChanged
        'Overwrite the Field Value Textbox
        FieldValueTextBox.Text = DummyTextBox.Text

        'Update the value of selected item on the listview
        If Me.FieldsListView.SelectedItems.Count = 1 Then
            FieldsListView.SelectedItems(0).SubItems(1).Text = DummyTextBox.Text
        End If
    End Sub
    Private Sub FieldsListView_ItemSelectionChanged(sender As Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles FieldsListView.ItemSelectionChanged

        DummyTextBox.Text = e.Item.SubItems(1).Text

    End Sub

    Private Sub FieldsListView_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles FieldsListView.SelectedIndexChanged

        ' Edits reach a row only while exactly one row is selected.
        DummyTextBox.Enabled = FieldsListView.SelectedItems.Count = 1

    End Sub

    Private Sub RefreshListView()
        Me.FieldsListView.SuspendLayout()
        Me.FieldsListView.Items.Clear()

        For Each fieldValue As FieldValue In _fieldValueList

            'Add the name of the meta data field
            Dim item As ListViewItem = New ListViewItem(fieldValue.Name)

            'Add the value of the meta data field
            item.SubItems.Add(fieldValue.Value)
            item.Tag = fieldValue

            Me.FieldsListView.Items.Add(item)
        Next

        ' With no rows, no selection event fires, so the editor is cleared here. Otherwise,
        ' selecting the first row loads its value.
        If Me.FieldsListView.Items.Count = 0 Then
            DummyTextBox.Text = String.Empty
        Else
            Me.FieldsListView.Items(0).Selected = True
        End If

        Me.FieldsListView.ResumeLayout()

    End Sub

    Private Sub Save()

        ' The FieldValue objects kept in each row's Tag survive the clear. They are updated and
        ' re-added in list view order.
        _fieldValueList.Clear()
        'Copy the values from the listview to the meta data fields
        For Each item As ListViewItem In FieldsListView.Items
            Dim metaData As FieldValue = DirectCast(item.Tag, FieldValue)

            metaData.Value = item.SubItems(1).Text

            'All the fields are considered to be selected.
            _fieldValueList.Add(metaData)
        Next
    End Sub

#End Region

End Class
