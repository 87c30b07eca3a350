' A Windows Forms edit panel that shows a list of field name and value pairs as rich text and lets
' the user change them in a dialog. The list lives as a serialized string in the panel's Value.
' UpdatePanel deserializes it into _fieldValues and renders it. ShowEditDialog hands a copy to
' EditFieldValuesDialog, refills the list on OK, then serializes it back through SaveValue and
' redraws. The SharePoint site and destination are read from the activity proxy's own serialized
' properties each time they are used.
Imports System.Drawing
Imports System.Windows.Forms
Imports Laserfiche.UI
Imports Laserfiche.UI.EditPanel

Public Class FieldValuesControl
    Inherits EditPanelControlBase

#Region "Private Members"

    ''' <summary>
    ''' Filled by UpdatePanel from Value and changed in place by ShowEditDialog; it is the
    ''' collection SaveValue writes back.
    ''' </summary>
    Private _fieldValues As FieldValueCollection

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "Properties"

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property SelectedSite() As SharePointSite
        Get
            ' Deserialized from the proxy's SharePointSite string on every read, so each call
            ' returns a new object reflecting the current setting; the CType throws if
            ' Context.Instance is not that proxy.
            Return ObjectSerializer.Deserialize(Of SharePointSite)(CStr(CType(Context.Instance, Global.SharePointExport.SharePointExport.SharePointExport.SharePointExportActivityProxy).SharePointSite))
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property SharePointDestination() As SharePointDestination
        Get
            Return ObjectSerializer.Deserialize(Of SharePointDestination)(CStr(CType(Context.Instance, Global.SharePointExport.SharePointExport.SharePointExport.SharePointExportActivityProxy).Destination))
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Both this and NotifyPanelShown redraw, so the display follows a change of context and is
    ''' current whenever the panel appears.
    ''' </summary>
    Protected Overrides Sub OnContextChanged()
        UpdatePanel()
    End Sub

    Public Overrides Sub NotifyPanelShown()
        UpdatePanel()
    End Sub

    ' Edits the activity property this panel is associated with
    Public Overrides Sub EditProperty()
        ShowEditDialog()
    End Sub

    ' Update the display of the panel
    Private Sub UpdatePanel()
        ' Returns without touching the display unless the context holds the SharePoint export
        ' proxy.
        If Not (Context IsNot Nothing AndAlso TypeOf Context.Instance Is Global.SharePointExport.SharePointExport.SharePointExport.SharePointExportActivityProxy) Then Return

        ' Layout is suspended so hiding or filling the rich text box lays out once; ResumeLayout
        ' sits after the Catch so it runs even when deserialization fails.
        Me.SuspendLayout()
        Try
            ' Deserialize the value of the property
            _fieldValues = ObjectSerializer.Deserialize(Of FieldValueCollection)(CStr(Me.Value))

            Dim rtfText As String = String.Empty
            If _fieldValues.Count = 0 Then 'nothing in the list
                ' With an empty list, only the prompt drawn by the Paint handler is meant to show.
                Me.PanelRichTextBox.Visible = False
            Else
                For Each fieldValue As FieldValue In _fieldValues ' There are fields specified already
                    ' For Name "Title" and Value "Q3" this adds "\b Title:\b0   Q3 \line ", a bold
                    ' name, its value and a line break. Backslashes and braces are escaped for RTF.
                    rtfText += "\b " & EscapeRtf(fieldValue.Name) & ":\b0   " & EscapeRtf(fieldValue.Value) & " \line "
                Next
                ' Wraps the runs in an RTF header and group, which the Rtf property needs to
                ' accept the text.
                Me.PanelRichTextBox.Rtf = "{\rtf1\ansi " & rtfText & "}"
                Me.PanelRichTextBox.Visible = True
            End If

        Catch ex As Exception
            LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Error)
        End Try
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Backslashes are escaped first so the ones added before braces are not doubled again: "a{b\"
    ''' becomes "a{b\\" and then "a\{b\\".
    ''' </summary>
    Private Shared Function EscapeRtf(ByVal text As String) As String
        Return text.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function

    Private Sub SaveValue()
        ' Counterpart of the deserialization in UpdatePanel; assigning Value stores the whole list
        ' as one string.
        Value = ObjectSerializer.Serialize(_fieldValues)
    End Sub

    Private Sub ShowEditDialog()
        Try

            ' Both are read fresh from the proxy. The site name is checked before the destination
            ' folder, so only the first missing setting is reported.
            Dim site As SharePointSite = Me.SelectedSite()
            Dim dest As SharePointDestination = Me.SharePointDestination

            'validate some stuff
            If String.IsNullOrEmpty(site.Name) Then
                LfMessageBox.Show("There is no SharePoint site selected and configured.", "Error", LfMessageBoxConfiguration.Error)
                Return
            ElseIf String.IsNullOrEmpty(dest.FolderName) Then
                LfMessageBox.Show("The SharePoint Destination Folder must be selected before field values can be set.", "Error", LfMessageBoxConfiguration.Error)
                Return
            End If

            ' The dialog works on a list built from the current values. Only on OK does its list,
            ' which holds every field it kept, replace them, and is saved and redrawn.
            Using dlg As New EditFieldValuesDialog(_fieldValues.ToList, dest, site, Me.Context)
                ' The result is read after ShowDialog returns; Cancel or closing the dialog leaves
                ' _fieldValues and Value unchanged.
                dlg.ShowDialog()
                If dlg.DialogResult = DialogResult.OK Then

                    ' Clearing and refilling keeps the same collection object rather than
                    ' assigning the dialog's list.
                    _fieldValues.Clear()
                    _fieldValues.AddRange(dlg.FieldList)

                    'save new values
                    SaveValue()

                    'update display
                    UpdatePanel()
                End If
            End Using

        Catch ex As Exception
            LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Error)
        End Try
    End Sub
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Clicks on the control or its rich text box both go through EditProperty to the edit dialog.
    ''' </summary>
    Private Sub RichTextBox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PanelRichTextBox.Click, Me.Click
        EditProperty()
    End Sub

    Private Sub RichTextBox_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PanelRichTextBox.MouseEnter, Me.MouseEnter
        ' sender is typed Object, so BackColor is set through late binding on whichever control
        ' raised the event; MouseLeave restores the lighter shade.
        sender.BackColor = Color.FromArgb(184, 209, 248)
    End Sub

    Private Sub RichTextBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PanelRichTextBox.MouseLeave, Me.MouseLeave
        sender.BackColor = Color.FromArgb(237, 245, 255)
    End Sub

    Private Sub FieldValuesControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' A new font is created and disposed on each paint; the two-line prompt is centered in the
        ' control's full client rectangle.
        Using promptFont As New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular)
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, "Click here to set" & Environment.NewLine & "field values.", _
                                        promptFont, _
                                        New Rectangle(0, 0, Me.Width, Me.Height), Color.Black, _
                                        TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Using
    End Sub

#End Region

End Class
