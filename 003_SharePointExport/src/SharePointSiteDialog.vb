Imports Laserfiche.UI

''' <summary>
''' Adds a SharePoint site to the collection, or edits one that is in it. The URL, user name and
''' password are stored encrypted.
''' </summary>
Public Class SharePointSiteDialog

    Private _newSite As Boolean
    Private _siteName As String
    Private _siteCollection As SharePointSiteCollection

    ''' <summary>
    ''' Initializes a new instance of SharePointSiteDialog
    ''' </summary>
    ''' <param name="newSite">true to add a site, false to edit the site named siteName.</param>
    ''' <param name="siteName">The name of the site to edit.</param>
    ''' <param name="collection">The collection of SharePoint sites.</param>
    Public Sub New(ByVal newSite As Boolean, ByVal siteName As String, ByVal collection As SharePointSiteCollection)
        Me.InitializeComponent()

        _newSite = newSite
        _siteName = siteName
        _siteCollection = collection
    End Sub

    ''' <summary>
    ''' The name of the site once OK has added or updated it.
    ''' </summary>
    Public ReadOnly Property SelectedSiteName() As String
        Get
            Return _siteName
        End Get
    End Property

#Region "Events"

    Private Sub SharePointSiteDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not _newSite Then
            Dim site As SharePointSite = _siteCollection.Item(_siteName)
            NameTextBox.Text = site.Name
            UrlTextBox.Text = Encryption.DecryptData(site.URL)
            CredentialsRadioButton.Checked = site.AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials
            UserNameTextBox.Text = Encryption.DecryptData(site.UserName)
            PasswordTextBox.Text = Encryption.DecryptData(site.Password)
        End If
        DefaultRadioButton.Checked = Not CredentialsRadioButton.Checked
        SetControls()
    End Sub

    Private Sub CredentialsRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CredentialsRadioButton.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' The dialog closes only when the entries are complete and the name is not another site's.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        Dim name As String = NameTextBox.Text.Trim()

        If name = String.Empty Or UrlTextBox.Text.Trim() = String.Empty Then
            LfMessageBox.Show("The site name and URL must be specified.", "Error", LfMessageBoxConfiguration.Error)
        ElseIf _siteCollection.Contains(name) And (_newSite OrElse name.ToUpper <> _siteName.ToUpper) Then
            LfMessageBox.Show("A SharePoint site named '" & name & "' already exists.", "Error", LfMessageBoxConfiguration.Error)
        Else
            Dim site As SharePointSite = If(_newSite, New SharePointSite, _siteCollection.Item(_siteName))
            site.Name = name
            site.URL = Encryption.EncryptData(UrlTextBox.Text.Trim())
            site.AuthenticationMode = If(CredentialsRadioButton.Checked, SharePointSite.LoginAuthenticationMode.Credentials, SharePointSite.LoginAuthenticationMode.DefaultMode)
            site.UserName = Encryption.EncryptData(UserNameTextBox.Text.Trim())
            site.Password = Encryption.EncryptData(PasswordTextBox.Text)
            If _newSite Then
                _siteCollection.Add(site)
            End If

            _siteName = name
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

#End Region

    Private Sub SetControls()
        UserNameTextBox.Enabled = CredentialsRadioButton.Checked
        PasswordTextBox.Enabled = CredentialsRadioButton.Checked
    End Sub

End Class
