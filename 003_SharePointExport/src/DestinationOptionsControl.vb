Imports System.ComponentModel
Imports SharePointExport.SharePointExport.SharePointExport
Imports Laserfiche.UI

Public Class DestinationOptionsControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    Private _options As SharePointDestination
    Private _availableForEdit As Boolean = False

    ''' <summary>
    ''' Gets the SharePoint site.
    ''' </summary>
    ''' <value>The SharePoint site.</value>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
     Protected ReadOnly Property SelectedSite() As SharePointSite
        Get
            ' The site is stored on the proxy as a serialized string and is read again on each
            ' access.
            Dim siteValue As String = CStr(CType(Context.Instance, SharePointExportActivityProxy).SharePointSite)
            Return ObjectSerializer.Deserialize(Of SharePointSite)(siteValue)
        End Get
    End Property

    ''' <summary>
    ''' Occurs when the context property is changed.
    ''' </summary>
    Protected Overrides Sub OnContextChanged()
        ' Reloads the controls so they show the current Value.
        UpdatePanel()
    End Sub

    ''' <summary>
    ''' This method will be called when the edit panel which contains this control is shown to the user.
    ''' </summary>
    Public Overrides Sub NotifyPanelShown()
        UpdatePanel()
    End Sub


    ''' <summary>
    ''' Handles the ValueChanged event of the FilenameTextBox control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="Laserfiche.ComponentModel.PropertyValueChangedEventArgs" /> instance containing the event data.</param>
    Private Sub FilenameTextBox_ValueChanged(ByVal sender As Object, ByVal e As Laserfiche.ComponentModel.PropertyValueChangedEventArgs) Handles FilenameTextBox.ValueChanged
        ' Ignores changes raised while UpdatePanel is filling the controls.
        If _availableForEdit Then
            SaveValue()
        End If
    End Sub

    ''' <summary>
    ''' Handles the Click event of the OverwriteRadioButton control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub OverwriteRadioButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OverwriteRadioButton.Click, ReportFilenameErrorRadioButton.Click, OverwriteWarnRadioButton.Click
        If _availableForEdit Then
            SaveValue()

            ' fix flickering move focus to a label
            FilenameLabel.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Handles the Click event of the ExploreButton control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub ExploreButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExploreButton.Click
        Try
            Dim site As SharePointSite = SelectedSite

            ' An empty site name means no site has been set on the activity.
            If String.IsNullOrEmpty(site.Name) Then
                LfMessageBox.Show("There is no SharePoint site selected and configured.", "Error", LfMessageBoxConfiguration.Ok)
            Else
                Using destinationBrowserDialog As SharePointBrowserDialog = New SharePointBrowserDialog(site, _options)

                    ' If the site cannot be reached, no dialog is shown and nothing is saved.
                    If destinationBrowserDialog.IsSiteAvailable Then
                        destinationBrowserDialog.ShowDialog()
                        If destinationBrowserDialog.DialogResult = System.Windows.Forms.DialogResult.OK Then
                            ' The folder is read back from _options, the same instance that was
                            ' passed to the dialog.
                            FolderTextBox.Text = _options.FolderName
                            SaveValue()
                        End If
                    End If
                End Using
            End If
        Catch x As Exception
            Laserfiche.UI.LfMessageBox.Show(x.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.Ok)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the panel.
    ''' </summary>
    Private Sub UpdatePanel()
        ' The panel is filled only when the context belongs to the SharePoint export activity.
        ' Otherwise the controls are left as they are.
        If Not (Context Is Nothing OrElse TypeOf Context.Instance Is SharePointExportActivityProxy = False) Then


            SuspendLayout()

            Try
                ' Edits stay disabled while the controls are filled, so the ValueChanged raised by
                ' setting FilenameTextBox.Value does not save a half-loaded destination. If a
                ' later step throws, this stays False and changes are not saved.
                _availableForEdit = False
                _options = ObjectSerializer.Deserialize(Of SharePointDestination)(CStr(Value))
                FolderTextBox.Text = _options.FolderName
                FilenameTextBox.Context = Context
                FilenameTextBox.ShowTokenButton = True
                FilenameTextBox.Value = _options.Filename

                OverwriteRadioButton.Checked = _options.FilenameOptions = ProjectEnums.FilenameOptionsEnum.Overwrite
                OverwriteWarnRadioButton.Checked = _options.FilenameOptions = ProjectEnums.FilenameOptionsEnum.OverwriteWarn
                ReportFilenameErrorRadioButton.Checked = _options.FilenameOptions = ProjectEnums.FilenameOptionsEnum.ReportError

                _availableForEdit = True
            Catch x As Exception
                LfMessageBox.Show(x.Message, "Error", LfMessageBoxConfiguration.Ok)
            End Try

            ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Save the options.
    ''' </summary>
    Private Sub SaveValue()
        ' The first checked button wins. If none is checked, FilenameOptions keeps the value
        ' loaded in UpdatePanel.
        Select Case True
            Case OverwriteRadioButton.Checked
                _options.FilenameOptions = ProjectEnums.FilenameOptionsEnum.Overwrite
            Case OverwriteWarnRadioButton.Checked
                _options.FilenameOptions = ProjectEnums.FilenameOptionsEnum.OverwriteWarn
            Case ReportFilenameErrorRadioButton.Checked
                _options.FilenameOptions = ProjectEnums.FilenameOptionsEnum.ReportError
        End Select


        _options.FolderName = FolderTextBox.Text
        _options.Filename = FilenameTextBox.Text

        ' Value holds the serialized SharePointDestination, the same format UpdatePanel reads
        ' back.
        Me.Value = ObjectSerializer.Serialize(_options)
    End Sub

End Class
