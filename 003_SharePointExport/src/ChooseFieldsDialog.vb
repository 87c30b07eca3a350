''' <summary>
''' Shows a library's fields in a checkable list and returns the ones left checked. The constructor
''' stores the fields and library name, Load copies them into the text box and list view, and
''' SelectedFields reads the checked rows back, so it returns an empty list if read before Load has
''' run.
''' </summary>
Public Class ChooseFieldsDialog

    Private _allLibraryFields As List(Of FieldValue)
    Private _libraryName As String
    ''' <summary>
    ''' Flipped on each select-all change; since it starts False, the first change checks every row
    ''' and the next unchecks them.
    ''' </summary>
    Private _allChecked As Boolean = False

    Public Sub New(ByVal allFields As List(Of FieldValue), ByVal libraryName As String)
        InitializeComponent()
        _allLibraryFields = allFields
        _libraryName = libraryName
    End Sub

    Public ReadOnly Property SelectedFields() As List(Of FieldValue)
        Get
            Dim selectedList As New List(Of FieldValue)
            For Each item As ListViewItem In FieldsListView.Items
                If item.Checked Then
                    ' Each row's Tag holds the FieldValue it was built from in RefreshFieldList.
                    selectedList.Add(CType(item.Tag, FieldValue))
                End If
            Next
            Return selectedList
        End Get
    End Property

    Private Sub ChooseFieldsDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ListNameTextBox.Text = _libraryName
        RefreshFieldList()
    End Sub

    Private Sub RefreshFieldList()
        FieldsListView.Items.Clear()
        For Each field As FieldValue In _allLibraryFields
            Dim newItem As New ListViewItem(field.Name)
            newItem.SubItems.Add(field.Type)
            ' Only the starting check state comes from field.Selected; later checks are not
            ' written back to the field and are reported only through SelectedFields.
            newItem.Checked = field.Selected
            newItem.Tag = field
            FieldsListView.Items.Add(newItem)
        Next
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Only closes the dialog; the checked rows are read afterward through SelectedFields.
        Me.Close()
    End Sub

    Private Sub SelectAllCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAllCheckBox.CheckedChanged
        _allChecked = Not _allChecked
        For Each item As ListViewItem In FieldsListView.Items
            item.Checked = _allChecked
        Next
    End Sub
End Class
