' Lets the user pick a SharePoint site for an activity property and shows that site's URL,
' authentication mode and user name. The site list is read into _siteCollection at load and on
' Refresh, and the chosen site is serialized as the property Value. UpdatePanel deserializes
' Value, rebuilds the combo box and reselects the stored site by name. Combo selection events then
' show the site's details and save them, or open the manage dialog. The _availableForEdit flag
' makes those events display-only while the list is being rebuilt.
Imports Laserfiche.UI.EditPanel

Public Class SharePointSiteControl
    Inherits EditPanelControlBase

#Region "Initialization"
    ''' <summary>
    ''' Execute code when the control is loaded. Inherited: must call MyBase.OnLoad.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The collection is read once here and replaced only by RefreshButton_Click, so sites
        ' added elsewhere appear only after a refresh.
        _siteCollection = ObjectSerializer.ReadFromFile(Of SharePointSiteCollection)(String.Empty, False)
    End Sub
    ''' <summary>
    ''' Execute code when control's context has changed. Inherited: does not call MyBase.OnContextChanged.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnContextChanged()
        UpdatePanel()
    End Sub
    Public Overrides Sub NotifyPanelShown()
        UpdatePanel()
    End Sub
    Public Overrides Sub EditProperty()
        ShowSitesDialog()
    End Sub
    Private Sub UpdatePanel()
        ' Only the SharePoint export activity proxy is handled; any other context leaves the panel
        ' as it was.
        If (Me.Context IsNot Nothing AndAlso TypeOf Me.Context.Instance Is Global.SharePointExport.SharePointExport.SharePointExport.SharePointExportActivityProxy) Then
            Me.SuspendLayout()
            Try
                ' If any step in this block throws, the message is shown and _availableForEdit
                ' stays False, so later selections only display details and neither save nor open
                ' the dialog.
                _selectedSite = ObjectSerializer.Deserialize(Of SharePointSite)(CStr(Value))
                ' Clearing the list and setting SelectedItem both raise SelectedValueChanged; with
                ' the flag off, those events cannot overwrite _selectedSite or Value.
                _availableForEdit = False
                Dim SiteComboBoxItems As ComboBox.ObjectCollection = SiteComboBox.Items
                SiteComboBoxItems.Clear()
                If Not IsNothing(_siteCollection) Then
                    For Each site As SharePointSite In _siteCollection
                        SiteComboBoxItems.Add(site.Name)
                    Next
                End If
                With SiteComboBoxItems
                    ' The manage entry is always added last, after every site name, and choosing
                    ' it opens the dialog.
                    .Add("Manage SharePoint sites...")
                End With
                ' Sites are matched by name; a stored site whose name is no longer listed gets
                ' placeholder labels instead of a selection.
                If SiteComboBox.Items.Contains(_selectedSite.Name) Then
                    SiteComboBox.SelectedItem = _selectedSite.Name
                Else
                    UrlLabel.Text = "<Not specified>"
                    AuthenticationLabel.Text = "<Not specified>"
                    UsernameLabel.Text = "<Not specified>"
                    UsernameLabel.Visible = False
                    Label2.Visible = False
                End If
                _availableForEdit = True
            Catch ex As Exception
                Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.OK)
            End Try
            Me.ResumeLayout()
        End If
    End Sub
    
#End Region

#Region "Class Fields"
    Private _selectedSite As SharePointSite
    Private _siteCollection As SharePointSiteCollection
    Private _availableForEdit As Boolean = False
#End Region

#Region "Methods"
    ''' <summary>
    ''' Store the selected site as the property value.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveValue()
        ' The whole site object is stored, with its URL and user name still in the encrypted form
        ' the collection holds.
        Value = ObjectSerializer.Serialize(_selectedSite)
    End Sub
    Protected Sub ShowSitesDialog()
        Try
            Using newDialog As New SharePointSitesDialog(_selectedSite.Name, _siteCollection)
                If newDialog.ShowDialog() = DialogResult.OK Then
                    ' On OK, the name returned by the dialog is looked up in the collection to get
                    ' the site that is stored.
                    _selectedSite = _siteCollection.Item(newDialog.SelectedSiteName)
                    SaveValue()
                ElseIf _siteCollection.Count = 0 Or String.IsNullOrEmpty(newDialog.SelectedSiteName) Or Not _siteCollection.Contains(_selectedSite.Name) Then
                    _selectedSite = New SharePointSite
                    SaveValue()
                End If
            End Using
            ' Rebuilds the list in every case so it reflects the collection after the dialog.
            UpdatePanel()
        Catch ex As Exception
            Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.OK)
        End Try
    End Sub
#End Region

#Region "User Interface Changes"
    Private Sub SiteComboBox_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles SiteComboBox.SelectedValueChanged
        ' While the list is rebuilt, only the details of the stored site are shown.
        If SiteComboBox.SelectedItem = "Manage SharePoint sites..." Then
            If _availableForEdit Then EditProperty()
        ElseIf SiteComboBox.SelectedItem IsNot Nothing Then
            ' Only user selections replace the stored site; during a rebuild, the deserialized
            ' site is shown.
            If _availableForEdit Then _selectedSite = _siteCollection.Item(SiteComboBox.SelectedItem)
            UrlLabel.Text = Encryption.DecryptData(_selectedSite.URL)
            AuthenticationLabel.Text = IIf(_selectedSite.AuthenticationMode = SharePointSite.LoginAuthenticationMode.DefaultMode, "Default", "Use Credentials")
            ' IIf evaluates both arguments, so DecryptData runs on UserName even in default mode.
            UsernameLabel.Text = IIf(_selectedSite.AuthenticationMode = SharePointSite.LoginAuthenticationMode.DefaultMode, String.Empty, Encryption.DecryptData(_selectedSite.UserName))
            ' The user name and its caption are shown only for credential logins.
            UsernameLabel.Visible = _selectedSite.AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials
            Label2.Visible = _selectedSite.AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials
            If _availableForEdit Then SaveValue()
        End If
    End Sub
    Private Sub TestLinkLabel_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles TestLinkLabel.LinkClicked
        If Not _selectedSite Is Nothing Then
            _selectedSite.TestConnection()
        End If
    End Sub
    Private Sub SiteComboBox_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles SiteComboBox.DrawItem
        ' Draws the background of the ComboBox control for each item.
        e.DrawBackground()
        ' Draws the current item text based on the current Font 
        If e.Index >= 0 Then
            e.Graphics.DrawString(Me.SiteComboBox.Items(e.Index), e.Font, Brushes.Black, e.Bounds)
        Else
            Using italicFont As New Font(e.Font, FontStyle.Italic)
                e.Graphics.DrawString("Select a SharePoint site", italicFont, Brushes.Gray, e.Bounds)
            End Using
        End If
        ' If the ComboBox has focus, draw a focus rectangle around the selected item.
        e.DrawFocusRectangle()
    End Sub
    Private Sub RefreshButton_Click(sender As System.Object, e As System.EventArgs) Handles RefreshButton.Click
        ' Repopulate the site collection and update the panel
        _siteCollection = ObjectSerializer.ReadFromFile(Of SharePointSiteCollection)(String.Empty, False)
        ' The list is rebuilt from the new collection, but the selection still comes from the
        ' stored Value.
        UpdatePanel()
    End Sub

#End Region
End Class
