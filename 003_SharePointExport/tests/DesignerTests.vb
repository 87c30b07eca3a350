Imports SharePointExport.SharePointExport
Imports SharePointExport.SharePointExport.SharePointExport

''' <summary>
''' The designer-side jobs, through the edit panels bound to a proxy.
''' </summary>
Public Class DesignerTests
    Inherits SharePointTestBase

    ''' <summary>
    ''' Decodes the proxy's stored site string. An unset property gives a new SharePointSite, whose
    ''' Name is empty.
    ''' </summary>
    Private Shared Function Site(ByVal proxy As SharePointExportActivityProxy) As SharePointSite
        Return ObjectSerializer.Deserialize(Of SharePointSite)(CStr(proxy.SharePointSite))
    End Function

    ''' <summary>
    ''' Decodes the proxy's stored destination the same way. An empty property gives a new
    ''' destination with empty strings.
    ''' </summary>
    Private Shared Function Destination(ByVal proxy As SharePointExportActivityProxy) As SharePointDestination
        Return ObjectSerializer.Deserialize(Of SharePointDestination)(CStr(proxy.Destination))
    End Function

    ''' <summary>
    ''' Decodes raw bytes as ASCII and searches them, so any plain-ASCII text stored unencrypted
    ''' would be found.
    ''' </summary>
    Private Shared Function Contains(ByVal data() As Byte, ByVal text As String) As Boolean
        Return System.Text.Encoding.ASCII.GetString(data).Contains(text)
    End Function

    <Fact>
    Public Sub ManagingSitesAddsAnEncryptedSiteAndPicksIt()
        Dim proxy As New SharePointExportActivityProxy()
        Dim combo As ComboBox = ModalDialogs.Find(Of ComboBox)(ShowPanel(Of SharePointSiteControl)(proxy), "SiteComboBox")

        ' Run handles the dialogs in the order they open: first the sites list, then the site
        ' dialog that its Add button opens. The handler after that one clicks OK on the list,
        ' which picks the new site.
        ModalDialogs.Run(Sub() combo.SelectedItem = "Manage SharePoint sites...",
            Sub(sites As Form)
                ModalDialogs.Find(Of Button)(sites, "AddButton").PerformClick()
                ModalDialogs.Find(Of Button)(sites, "OKButton").PerformClick()
            End Sub,
            Sub(siteDialog As Form)
                ModalDialogs.Find(Of TextBox)(siteDialog, "NameTextBox").Text = "Team"
                ModalDialogs.Find(Of TextBox)(siteDialog, "UrlTextBox").Text = "http://localhost/Team"
                ModalDialogs.Find(Of RadioButton)(siteDialog, "CredentialsRadioButton").Checked = True
                ModalDialogs.Find(Of TextBox)(siteDialog, "UserNameTextBox").Text = "alice"
                ModalDialogs.Find(Of TextBox)(siteDialog, "PasswordTextBox").Text = "secret"
                ModalDialogs.Find(Of Button)(siteDialog, "OKButton").PerformClick()
            End Sub)

        Assert.Equal("Team", combo.SelectedItem)
        ' With throwOnError set to True, an unreadable sites file fails the test instead of
        ' quietly giving an empty collection.
        Dim stored As SharePointSite = ObjectSerializer.ReadFromFile(Of SharePointSiteCollection)(String.Empty, True).Item("Team")
        Assert.Equal("http://localhost/Team", Encryption.DecryptData(stored.URL))
        Assert.Equal("alice", Encryption.DecryptData(Site(proxy).UserName))
        Assert.Equal("secret", Encryption.DecryptData(Site(proxy).Password))
        ' Both the sites file and the proxy's decoded property bytes are searched, so neither may
        ' hold the URL host, user name or password in readable form.
        For Each data() As Byte In {File.ReadAllBytes(ObjectSerializer.SitesFile), Convert.FromBase64String(CStr(proxy.SharePointSite))}
            Assert.False(Contains(data, "localhost") Or Contains(data, "alice") Or Contains(data, "secret"))
        Next
    End Sub

    <Fact>
    Public Sub ManagingSitesEditsAndRemovesASite()
        ObjectSerializer.WriteToFile(New SharePointSiteCollection From {TeamSite()}, String.Empty)
        Dim proxy As New SharePointExportActivityProxy With {.SharePointSite = ObjectSerializer.Serialize(TeamSite())}
        Dim combo As ComboBox = ModalDialogs.Find(Of ComboBox)(ShowPanel(Of SharePointSiteControl)(proxy), "SiteComboBox")
        Dim messages As New List(Of String)
        Dim editedUrl As String = Nothing

        ' The edit runs first, then the removal, which Answer confirms by returning
        ' DialogResult.Yes to the confirmation box.
        ModalDialogs.Run(Sub() combo.SelectedItem = "Manage SharePoint sites...",
            Sub(sites As Form)
                ModalDialogs.Find(Of ListView)(sites, "SitesListView").Items(0).Selected = True
                ModalDialogs.Find(Of Button)(sites, "EditButton").PerformClick()
                ' The file is read between Edit and Remove, which proves the edited URL was
                ' written to the sites file before the site was removed.
                editedUrl = Encryption.DecryptData(ObjectSerializer.ReadFromFile(Of SharePointSiteCollection)(String.Empty, True).Item("Team").URL)
                ModalDialogs.Find(Of Button)(sites, "RemoveButton").PerformClick()
                ModalDialogs.Find(Of Button)(sites, "CloseButton").PerformClick()
            End Sub,
            Sub(siteDialog As Form)
                Assert.Equal("http://localhost/Team", ModalDialogs.Find(Of TextBox)(siteDialog, "UrlTextBox").Text)
                ModalDialogs.Find(Of TextBox)(siteDialog, "UrlTextBox").Text = "http://localhost/Other"
                ModalDialogs.Find(Of Button)(siteDialog, "OKButton").PerformClick()
            End Sub,
            ModalDialogs.Answer(messages, DialogResult.Yes))

        Assert.Equal("http://localhost/Other", editedUrl)
        Assert.Equal({"Are you sure you want to remove the selected SharePoint site?"}, messages)
        Assert.Equal(0, ObjectSerializer.ReadFromFile(Of SharePointSiteCollection)(String.Empty, True).Count)
        ' Removing the site the proxy was using resets the proxy's site, so its decoded Name comes
        ' back empty.
        Assert.Equal(String.Empty, Site(proxy).Name)
    End Sub

    <Fact>
    Public Sub SiteDialogRefusesIncompleteOrDuplicateSites()
        Dim collection As New SharePointSiteCollection From {TeamSite()}
        Dim messages As New List(Of String)
        Using dialog As New SharePointSiteDialog(True, String.Empty, collection)
            ModalDialogs.Run(Sub() dialog.ShowDialog(),
                Sub(form As Form)
                    ' "team" differs from the existing "Team" only in case, and it is still
                    ' refused as a duplicate.
                    ModalDialogs.Find(Of TextBox)(form, "NameTextBox").Text = "team"
                    ModalDialogs.Find(Of TextBox)(form, "UrlTextBox").Text = "http://localhost/Team"
                    ModalDialogs.Find(Of Button)(form, "OKButton").PerformClick()
                    ' A name of only spaces trims to empty and gets the must-be-specified message.
                    ' Cancel then closes the dialog without adding anything.
                    ModalDialogs.Find(Of TextBox)(form, "NameTextBox").Text = " "
                    ModalDialogs.Find(Of Button)(form, "OKButton").PerformClick()
                    ModalDialogs.Find(Of Button)(form, "CancelDialogButton").PerformClick()
                End Sub,
                ModalDialogs.Answer(messages), ModalDialogs.Answer(messages))
        End Using

        Assert.Equal({"A SharePoint site named 'team' already exists.", "The site name and URL must be specified."}, messages)
        Assert.Equal(1, collection.Count)
    End Sub

    <Fact>
    Public Sub PickingASiteShowsItAndRefreshRereadsTheSitesFile()
        Dim other As New SharePointSite With {.Name = "Other", .URL = Encryption.EncryptData("http://localhost/Other")}
        ObjectSerializer.WriteToFile(New SharePointSiteCollection From {TeamSite(), other}, String.Empty)
        Dim proxy As New SharePointExportActivityProxy()
        Dim panel As SharePointSiteControl = ShowPanel(Of SharePointSiteControl)(proxy)
        Dim combo As ComboBox = ModalDialogs.Find(Of ComboBox)(panel, "SiteComboBox")

        combo.SelectedItem = "Other"

        Assert.Equal("Other", Site(proxy).Name)
        ' A site with default authentication hides the user row, so the details hold only three
        ' entries.
        Assert.Equal({"http://localhost/Other", "Default", "False"}, SiteDetails(panel))

        ModalDialogs.Run(Sub() combo.SelectedItem = "Manage SharePoint sites...",
            Sub(sites As Form)
                ModalDialogs.Find(Of ListView)(sites, "SitesListView").Items(0).Selected = True
                ' OK with the first site selected makes it the proxy's site, even though the combo
                ' box picked another site before.
                ModalDialogs.Find(Of Button)(sites, "OKButton").PerformClick()
            End Sub)

        Assert.Equal("Team", Site(proxy).Name)
        Assert.Equal({"http://localhost/Team", "Use Credentials", "True", "alice"}, SiteDetails(panel))

        ObjectSerializer.WriteToFile(New SharePointSiteCollection From {TeamSite(), other, TeamSite("Third")}, String.Empty)
        ' Refresh reads the sites file again, so a site written after the panel opened appears,
        ' and the current choice stays selected.
        ModalDialogs.Find(Of Button)(panel, "RefreshButton").PerformClick()

        Assert.Contains("Third", combo.Items.Cast(Of String)())
        Assert.Equal("Team", combo.SelectedItem)
    End Sub

    ''' <summary>
    ''' The URL, the authentication and whether the user row shows, then the user name where it does.
    ''' </summary>
    Private Shared Function SiteDetails(ByVal panel As SharePointSiteControl) As String()
        ' The user label's Visible flag decides whether the user name is added as a fourth entry.
        Dim user As Label = ModalDialogs.Find(Of Label)(panel, "UsernameLabel")
        Dim details As New List(Of String) From {ModalDialogs.Find(Of Label)(panel, "UrlLabel").Text,
            ModalDialogs.Find(Of Label)(panel, "AuthenticationLabel").Text, user.Visible.ToString()}
        If user.Visible Then details.Add(user.Text)
        Return details.ToArray()
    End Function

    <Fact>
    Public Sub TestingAccessReportsSuccessOrFailure()
        ObjectSerializer.WriteToFile(New SharePointSiteCollection From {TeamSite()}, String.Empty)
        Dim panel As SharePointSiteControl = ShowPanel(Of SharePointSiteControl)(New SharePointExportActivityProxy())
        ModalDialogs.Find(Of ComboBox)(panel, "SiteComboBox").SelectedItem = "Team"
        Dim link As LinkLabel = ModalDialogs.Find(Of LinkLabel)(panel, "TestLinkLabel")
        ' OnLinkClicked is protected, so reflection calls it to raise LinkClicked just as a real
        ' click would.
        Dim clickLink As Action = Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                           .Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Dim messages As New List(Of String)

        ModalDialogs.Run(clickLink, ModalDialogs.Answer(messages))
        ' Deleting the folder that holds Library makes the site unreachable, so the second test of
        ' access fails.
        Directory.Delete(Path.GetDirectoryName(Library), True)
        ModalDialogs.Run(clickLink, ModalDialogs.Answer(messages))

        ' The site URL is reported with a trailing slash added.
        Assert.Equal("SharePoint site 'http://localhost/Team/' is available.", messages(0))
        Assert.StartsWith("Unable to access SharePoint site 'http://localhost/Team/'. ", messages(1))
    End Sub

    <Fact>
    Public Sub BrowsingStoresTheChosenLibraryFolder()
        Dim proxy As New SharePointExportActivityProxy With {.SharePointSite = ObjectSerializer.Serialize(TeamSite())}
        Dim panel As DestinationOptionsControl = ShowPanel(Of DestinationOptionsControl)(proxy)

        ModalDialogs.Run(Sub() ModalDialogs.Find(Of Button)(panel, "ExploreButton").PerformClick(),
            Sub(browser As Form)
                Dim tree As TreeView = ModalDialogs.Find(Of TreeView)(browser, "SiteTreeView")
                ' The root is selected before the grandchild node, the first folder under the
                ' first library, is chosen.
                tree.SelectedNode = tree.Nodes(0)
                tree.SelectedNode = tree.Nodes(0).Nodes(0).Nodes(0)
                ModalDialogs.Find(Of Button)(browser, "OkButton").PerformClick()
            End Sub)

        Dim stored As SharePointDestination = Destination(proxy)
        ' The browser stores the site, the library title and the folder path, which starts with
        ' the library's folder.
        Assert.Equal({"Team", "Documents", "/Documents/Invoices"}, {stored.SiteName, stored.LibraryName, stored.FolderName})
        Assert.Equal("/Documents/Invoices", ModalDialogs.Find(Of TextBox)(panel, "FolderTextBox").Text)
    End Sub

    <Fact>
    Public Sub BrowsingWithoutASiteIsRefused()
        Dim panel As DestinationOptionsControl = ShowPanel(Of DestinationOptionsControl)(New SharePointExportActivityProxy())
        Dim messages As New List(Of String)

        ModalDialogs.Run(Sub() ModalDialogs.Find(Of Button)(panel, "ExploreButton").PerformClick(), ModalDialogs.Answer(messages))

        Assert.Equal({"There is no SharePoint site selected and configured."}, messages)
    End Sub

    <Fact>
    Public Sub FilenameAndIfExistsChoiceAreStored()
        Dim proxy As SharePointExportActivityProxy = ConfiguredProxy()
        Dim panel As DestinationOptionsControl = ShowPanel(Of DestinationOptionsControl)(proxy)

        ' The filename is stored as typed, with its %(...) token left as it is.
        ModalDialogs.Find(Of Laserfiche.Custom.Activities.UI.TextboxEditControl)(panel, "FilenameTextBox").Text = "Report %(Date)"
        ModalDialogs.Find(Of RadioButton)(panel, "ReportFilenameErrorRadioButton").PerformClick()

        Assert.Equal("Report %(Date)", Destination(proxy).Filename)
        Assert.Equal(ProjectEnums.FilenameOptionsEnum.ReportError, Destination(proxy).FilenameOptions)
        ' Changing the filename or the if-exists choice keeps the folder that ConfiguredProxy set.
        Assert.Equal("/Documents/Invoices", Destination(proxy).FolderName)
    End Sub

    <Fact>
    Public Sub FieldValuesAreChosenFromTheLibraryAndReplacedOnEachEdit()
        Dim proxy As SharePointExportActivityProxy = ConfiguredProxy()
        ' The empty string makes Deserialize start from an empty FieldValueCollection.
        proxy.FieldValues = String.Empty
        Dim panel As FieldValuesControl = ShowPanel(Of FieldValuesControl)(proxy)
        Dim offered As New List(Of String)

        ' Each edit opens the editor first, and its Add/Remove button opens the chooser as a
        ' second modal dialog.
        ModalDialogs.Run(AddressOf panel.EditProperty,
            Sub(editor As Form)
                ModalDialogs.Find(Of Button)(editor, "AddRemoveButton").PerformClick()
                ' Index 1 is "Customer", the second of the four fields offered. Its value is set
                ' through the editor's text box.
                ModalDialogs.Find(Of ListView)(editor, "FieldsListView").Items(1).Selected = True
                ModalDialogs.Find(Of TextBox)(editor, "DummyTextBox").Text = "ACME %(Name)"
                ModalDialogs.Find(Of Button)(editor, "OkButton").PerformClick()
            End Sub,
            Sub(chooser As Form)
                offered.AddRange(ModalDialogs.Find(Of ListView)(chooser, "FieldsListView").Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                ModalDialogs.Find(Of CheckBox)(chooser, "SelectAllCheckBox").Checked = True
                ModalDialogs.Find(Of Button)(chooser, "OkButton").PerformClick()
            End Sub)
        ModalDialogs.Run(AddressOf panel.EditProperty,
            Sub(editor As Form)
                ModalDialogs.Find(Of Button)(editor, "AddRemoveButton").PerformClick()
                ModalDialogs.Find(Of Button)(editor, "OkButton").PerformClick()
            End Sub,
            Sub(chooser As Form)
                ' Unchecking the first item, "Title", removes it. The rest keep their order and
                ' Customer keeps its value.
                ModalDialogs.Find(Of ListView)(chooser, "FieldsListView").Items(0).Checked = False
                ModalDialogs.Find(Of Button)(chooser, "OkButton").PerformClick()
            End Sub)

        Assert.Equal({"Title", "Customer", "Amount", "Due"}, offered)
        Dim stored As FieldValueCollection = ObjectSerializer.Deserialize(Of FieldValueCollection)(CStr(proxy.FieldValues))
        Assert.Equal({"Customer", "Amount", "Due"}, stored.Select(Function(f) f.Name))
        Assert.Equal("ACME %(Name)", stored(0).Value)
        ' The panel's text lists each chosen field by name followed by a colon.
        Assert.Contains("Customer:", ModalDialogs.Find(Of RichTextBox)(panel, "PanelRichTextBox").Text)
    End Sub

    <Fact>
    Public Sub FieldValuesNeedASiteAndAFolder()
        Dim proxy As New SharePointExportActivityProxy()
        Dim panel As FieldValuesControl = ShowPanel(Of FieldValuesControl)(proxy)
        Dim messages As New List(Of String)

        ' The first edit fails for want of a site. Once a site is set, the second edit fails
        ' because no folder has been chosen.
        ModalDialogs.Run(AddressOf panel.EditProperty, ModalDialogs.Answer(messages))
        proxy.SharePointSite = ObjectSerializer.Serialize(TeamSite())
        ModalDialogs.Run(AddressOf panel.EditProperty, ModalDialogs.Answer(messages))

        Assert.Equal({"There is no SharePoint site selected and configured.",
                      "The SharePoint Destination Folder must be selected before field values can be set."}, messages)
    End Sub

    <Fact>
    Public Sub ExportOptionsFollowTheChosenKindOfExport()
        Dim proxy As New SharePointExportActivityProxy()
        Dim panel As ExportOptionsControl = ShowPanel(Of ExportOptionsControl)(proxy)
        Dim stored As Func(Of ExportOptions) = Function() ObjectSerializer.Deserialize(Of ExportOptions)(CStr(proxy.ExportOptions))

        ModalDialogs.Find(Of RadioButton)(panel, "TextRadioButton").PerformClick()
        ' The panel resizes for each kind of export: 122 for Text and 78 for Electronic Document.
        Assert.Equal({"Text", "122"}, {stored().Format, panel.Height.ToString()})
        ModalDialogs.Find(Of RadioButton)(panel, "EdocRadioButton").PerformClick()
        Assert.Equal({"Electronic Document", "78"}, {stored().Format, panel.Height.ToString()})

        ModalDialogs.Find(Of RadioButton)(panel, "ImagesRadioButton").PerformClick()
        ModalDialogs.Find(Of ComboBox)(panel, "FormatComboBox").SelectedItem = "PNG (color/grayscale)"
        ModalDialogs.Find(Of CheckBox)(panel, "IncludeAnnotationsCheckBox").Checked = True
        ModalDialogs.Find(Of ComboBox)(panel, "RotationComboBox").SelectedItem = "90 degrees"
        ' Trackbar value 10 is stored as 5000, which is 50% on the scale where 10000 means 100%.
        ModalDialogs.Find(Of TrackBar)(panel, "ScaleTrackBar").Value = 10
        Assert.Equal(310, panel.Height)
        Assert.True(ModalDialogs.Find(Of ComboBox)(panel, "RotationComboBox").Enabled)
        Assert.Equal({"PNG (color/grayscale)", "90 degrees", "5000", "True"},
                     {stored().Format, stored().ImageRotation, stored().ImageScale.ToString(), stored().IncludeAnnotations.ToString()})

        ModalDialogs.Find(Of ComboBox)(panel, "FormatComboBox").SelectedItem = "PDF (color/grayscale)"
        ' PDF shrinks the image options to 190 and disables the scale, while PNG used 310.
        Assert.Equal(190, panel.Height)
        Assert.False(ModalDialogs.Find(Of TrackBar)(panel, "ScaleTrackBar").Enabled)

        Dim unreadable As New SharePointExportActivityProxy With {.ExportOptions = "unreadable"}
        ' Binding the panel to unreadable options text opens a message box. The handler closes it.
        ModalDialogs.Run(Sub() panel.Context = New Laserfiche.Custom.Activities.Design.PropertyContext(unreadable, "ExportOptions"), Sub(box As Form) box.Close())
        ModalDialogs.Find(Of RadioButton)(panel, "TextRadioButton").PerformClick()
        ' After failing to read the options, a click does not overwrite the stored text.
        Assert.Equal("unreadable", unreadable.ExportOptions)
    End Sub

    <Fact>
    Public Sub LicenceDialogShowsTheLicenceIsNotValid()
        Dim panel As LicenseControl = ShowPanel(Of LicenseControl)(New SharePointExportActivityProxy())
        Dim shown As String = Nothing

        ModalDialogs.Run(AddressOf panel.EditProperty,
            Sub(dialog As Form)
                shown = ModalDialogs.Find(Of Label)(dialog, "StatusLabel").Text
                ModalDialogs.Find(Of Button)(dialog, "CloseButton").PerformClick()
            End Sub)

        Assert.Equal("This activity is not licensed (license status: NotValidated).", shown)
    End Sub

    <Fact>
    Public Sub PropertiesAreValidatedSavedReloadedAndPublished()
        ' An empty proxy gives these three messages, in this order.
        Assert.Equal({"The SharePoint site must be selected and configured.", "The destination folder must be specified.",
                      "The destination filename must be specified."}, New SharePointExportActivityProxy().Validate())
        Dim proxy As SharePointExportActivityProxy = ConfiguredProxy()
        ' An ImageScale of 7500 shows up below as "75%" in the reloaded panel.
        proxy.ExportOptions = ObjectSerializer.Serialize(New ExportOptions With {.Format = "Text", .ImageScale = 7500})
        proxy.Success = True
        Assert.Empty(proxy.Validate())

        Dim workflowFile As String = Path.Combine(Root, "workflow.xml")
        proxy.Save(workflowFile)
        Dim reloaded As New SharePointExportActivityProxy()
        reloaded.Load(workflowFile)
        Dim activity As SharePointExportActivity = CType(reloaded.PublishActivity(), SharePointExportActivity)

        ' Save then Load round-trips every property the proxy lists.
        For Each name As String In proxy.GetPropertyNames()
            Assert.Equal(proxy.GetProperty(name), reloaded.GetProperty(name))
        Next
        ' PublishActivity copies each property, including Success, onto the activity.
        Assert.Equal({proxy.SharePointSite, proxy.Destination, proxy.FieldValues, proxy.ExportOptions, proxy.LicenseDialog, True},
                     {activity.SharePointSite, activity.Destination, activity.FieldValues, activity.ExportOptions, activity.LicenseDialog, activity.Success})

        ObjectSerializer.WriteToFile(New SharePointSiteCollection From {TeamSite()}, String.Empty)
        Dim sitePanel As SharePointSiteControl = ShowPanel(Of SharePointSiteControl)(reloaded)
        Assert.Equal({"http://localhost/Team", "Use Credentials", "True", "alice"}, SiteDetails(sitePanel))
        ' The export options panel sits beside the site panel in the same parent, and exactly one
        ' such panel is there.
        Dim optionsPanel As ExportOptionsControl = sitePanel.Parent.Controls.OfType(Of ExportOptionsControl)().Single()
        Assert.Equal("75%", ModalDialogs.Find(Of Label)(optionsPanel, "ScaleLabel").Text)
    End Sub

End Class
