' Edit panel for export options: it reads an ExportOptions object from the panel's serialized
' string Value, shows it in radio buttons, check boxes, combo boxes and a scale track bar, and
' writes every control back into Value after each edit. UpdatePanel fills the controls with
' _availableForEdit cleared, so the change handlers its assignments trigger adjust visibility and
' height but do not save. Only after a successful load do user edits reach SaveValue. The panel
' height shrinks to fit the controls that apply to the chosen output type.
Imports Laserfiche.UI.EditPanel

Public Class ExportOptionsControl
    Inherits EditPanelControlBase

    ''' <summary>
    ''' Pixel heights the panel is resized to, one for each export mode, so that controls that do
    ''' not apply are cut off below the visible area.
    ''' </summary>
    Private Enum PanelHeight
        Full = 310
        ExportEdoc = 78
        ExportTextDoc = 122
        ExportPdfDoc = 190
    End Enum

    Private _options As ExportOptions
    ''' <summary>
    ''' False while UpdatePanel loads values, or after a load has failed. This keeps SaveValue from
    ''' running with a partly filled form or a Nothing _options.
    ''' </summary>
    Private _availableForEdit As Boolean = False

    ''' <summary>
    ''' Called when the context has changed.
    ''' </summary>
    Protected Overrides Sub OnContextChanged()
        UpdatePanel()
    End Sub
    Public Overrides Sub NotifyPanelShown()
        UpdatePanel()
    End Sub

    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImagesRadioButton.CheckedChanged, TextRadioButton.CheckedChanged, EdocRadioButton.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked; only the newly checked button's
        ' event does the work.
        If (sender.checked) Then
            Dim enableFormat As Boolean = False
            Dim enableAnnotations As Boolean = False
            Dim enableRedactions As Boolean = False
            Dim newHeight As PanelHeight = PanelHeight.Full

            'Enable or disable UI items based on the type of file we are processing
            If TextRadioButton.Checked Then
                FormatComboBox.Visible = False
                enableFormat = False
                enableAnnotations = False
                enableRedactions = True
                newHeight = PanelHeight.ExportTextDoc
            ElseIf EdocRadioButton.Checked Then
                FormatComboBox.Visible = False
                enableFormat = False
                enableAnnotations = False
                enableRedactions = False
                newHeight = PanelHeight.ExportEdoc
            Else
                ImagesRadioButton.Checked = True
                FormatComboBox.Visible = True
                enableAnnotations = True
                enableRedactions = True
                ' PDF output turns off rotation and scale and uses the 190-pixel height; any other
                ' image format enables them and uses the full 310.
                If FormatComboBox.Text = "PDF (color/grayscale)" Then
                    enableFormat = False
                    newHeight = PanelHeight.ExportPdfDoc
                Else
                    enableFormat = True
                    newHeight = PanelHeight.Full
                End If
            End If
            IncludeAnnotationsCheckBox.Enabled = enableAnnotations
            IncludeStickyNotesCheckBox.Enabled = enableAnnotations
            BlackoutRedactionsCheckBox.Enabled = enableRedactions
            RotationComboBox.Enabled = enableFormat
            ScaleTrackBar.Enabled = enableFormat
            ScaleLabel.Enabled = enableFormat
            Me.Height = newHeight

            ' Saving is skipped while UpdatePanel is setting the buttons, so loading a value does
            ' not rewrite it.
            If _availableForEdit Then
                SaveValue()

                'set focus on another control so that textboxes are updated
                FormatLabel.Focus()
            End If
        End If
    End Sub

    Private Sub BlackoutRedactionsCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncludeAnnotationsCheckBox.Click, IncludeStickyNotesCheckBox.Click, BlackoutRedactionsCheckBox.Click
        If _availableForEdit Then SaveValue()
    End Sub

    Private Sub FormatComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatComboBox.SelectedIndexChanged
        Dim enableFormat As Boolean = False
        Dim newHeight As PanelHeight = PanelHeight.Full
        ' Same PDF rule as in the radio button handler. It is repeated here because picking a
        ' format does not raise a radio button event.
        If FormatComboBox.Text = "PDF (color/grayscale)" Then
            enableFormat = False
            newHeight = PanelHeight.ExportPdfDoc
        Else
            enableFormat = True
            newHeight = PanelHeight.Full
        End If
        RotationComboBox.Enabled = enableFormat
        ScaleTrackBar.Enabled = enableFormat
        ScaleLabel.Enabled = enableFormat
        Me.Height = newHeight

        If _availableForEdit Then SaveValue()
    End Sub

    Private Sub RotationComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotationComboBox.SelectedIndexChanged
        If _availableForEdit Then SaveValue()
    End Sub

    Private Sub ScaleTrackBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleTrackBar.ValueChanged
        If _availableForEdit Then SaveValue()
    End Sub
    ''' <summary>
    ''' Shares the ValueChanged event with the save handler. Each track bar step is 5%, so a value
    ''' of 20 shows "100%".
    ''' </summary>
    Private Sub ScaleTrackBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaleTrackBar.Scroll, ScaleTrackBar.ValueChanged
        ScaleLabel.Text = (ScaleTrackBar.Value * 5).ToString & "%"
    End Sub

    Private Sub UpdatePanel()
        ' Values are loaded only when the edited instance is a SharePointExportActivityProxy;
        ' otherwise the controls are left as they are.
        If (Me.Context IsNot Nothing) AndAlso (TypeOf Me.Context.Instance Is Global.SharePointExport.SharePointExport.SharePointExport.SharePointExportActivityProxy) Then
            Me.SuspendLayout()
            Try
                ' Cleared before any control is set, because each assignment below fires a change
                ' handler.
                _availableForEdit = False
                'Get value
                _options = ObjectSerializer.Deserialize(Of ExportOptions)(CStr(Value))

                'Set UI values
                If _options.Format = "Text" Then
                    TextRadioButton.Checked = True
                ElseIf _options.Format = "Electronic Document" Then
                    EdocRadioButton.Checked = True
                Else
                    ImagesRadioButton.Checked = True
                    ' Assigning SelectedItem raises SelectedIndexChanged, which sets the height
                    ' and the enabled state for the stored format.
                    FormatComboBox.SelectedItem = _options.Format
                End If

                IncludeAnnotationsCheckBox.Checked = _options.IncludeAnnotations
                IncludeStickyNotesCheckBox.Checked = _options.IncludeStickyNotes
                BlackoutRedactionsCheckBox.Checked = _options.BlackoutRedactions
                RotationComboBox.Text = _options.ImageRotation
                ' Reverses SaveValue's scaling: an ImageScale of 10000 gives a track bar value of
                ' 20. CInt rounds a half-way quotient to the even number, so 10250 gives 20.
                ScaleTrackBar.Value = CInt(_options.ImageScale / 500)

                _availableForEdit = True
            Catch ex As Exception
                Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.ErrorOk)
            End Try
            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Writes every field, including those whose controls are disabled for the current mode, then
    ''' replaces Value with the serialized object.
    ''' </summary>
    Private Sub SaveValue()
        With _options
            If TextRadioButton.Checked Then
                .Format = "Text"
            ElseIf EdocRadioButton.Checked Then
                .Format = "Electronic Document"
            Else
                .Format = FormatComboBox.Text
            End If
            .IncludeAnnotations = IncludeAnnotationsCheckBox.Checked
            .IncludeStickyNotes = IncludeStickyNotesCheckBox.Checked
            .BlackoutRedactions = BlackoutRedactionsCheckBox.Checked
            .ImageRotation = RotationComboBox.Text
            ' A track bar value of 20 is stored as 10000, one hundred times the percentage shown
            ' in ScaleLabel.
            .ImageScale = ScaleTrackBar.Value * 500
        End With

        Value = ObjectSerializer.Serialize(_options)
    End Sub
End Class
