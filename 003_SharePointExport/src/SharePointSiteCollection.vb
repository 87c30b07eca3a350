' Holds the configuration of SharePoint sites, with the URL, user name and password kept as
' encrypted bytes, and talks to them through the client object model. Every remote method decrypts
' the URL, opens a ClientContext and, in Credentials mode, attaches SharePoint Online credentials
' built from the decrypted user name and password. It then batches loads and runs ExecuteQuery.
' Interactive methods report through message boxes and restore the cursor, while the upload
' records outcomes in the caller's ActivityResults. SharePointSiteCollection stores these sites
' and looks them up by name or by index.
Imports System.Security
Imports System.Windows.Forms
Imports Laserfiche.UI
Imports Microsoft.SharePoint.Client

''' <summary>
''' One configured site; being serializable, its URL and credentials are persisted in their
''' encrypted byte form and only decrypted on demand by DecryptedURL and Credentials.
''' </summary>
<Serializable()> _
Public Class SharePointSite

    Private _name As String = String.Empty
    ''' <summary>
    ''' Encrypted bytes; read as text only through DecryptedURL.
    ''' </summary>
    Private _URL As Byte()
    Private _authenticationMode As LoginAuthenticationMode = LoginAuthenticationMode.DefaultMode
    Private _userName() As Byte
    Private _password() As Byte

    ''' <summary>
    ''' Only stored and exposed through Selected; nothing else in this class reads it.
    ''' </summary>
    Private _selected As Boolean = False


    Public Enum LoginAuthenticationMode
        DefaultMode
        Credentials
    End Enum

#Region " Methods "

    ''' <summary>
    ''' Loads just the web title, the smallest query that forces a round trip, so success shows the
    ''' URL and credentials were accepted; returns True only when ExecuteQuery completes.
    ''' </summary>
    Public Function TestConnection() As Boolean
        Dim retVal As Boolean = False
        Dim LoginURL As String = DecryptedURL
        Try
            ' When the site is unconfigured, Exit Try still runs the Finally block, so the cursor
            ' is reset and False is returned.
            If String.IsNullOrEmpty(Name) Or String.IsNullOrEmpty(LoginURL) Then
                LfMessageBox.Show("There is no SharePoint site selected and configured.", "Error", LfMessageBoxConfiguration.Default)
                Exit Try
            Else
                Cursor.Current = Cursors.WaitCursor

                Using clientContext As New ClientContext(LoginURL)
                    ' In DefaultMode the context keeps its own default credentials.
                    If AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials Then
                        clientContext.Credentials = Credentials()
                    End If
                    Dim site As Web = clientContext.Web
                    clientContext.Load(site, Function(w As Web) w.Title)
                    clientContext.ExecuteQuery()
                    LfMessageBox.Show("SharePoint site '" & LoginURL & "' is available.", "Success", LfMessageBoxConfiguration.Default)
                    retVal = True
                    site = Nothing
                End Using
            End If

        Catch ex As Exception
            LfMessageBox.Show("Unable to access SharePoint site '" & LoginURL & "'. " & ex.Message, _
                              "Error", LfMessageBoxConfiguration.Default)
        Finally
            ' Runs on success, failure and the early exit alike, undoing the wait cursor set
            ' before the query.
            Cursor.Current = Cursors.Default
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Appends to the caller's list without clearing it, so calling twice with the same list yields
    ''' duplicates; True means the query ran, even when no field qualified.
    ''' </summary>
    Public Function EnumerateFields(ByVal listName As String, ByRef fields As List(Of FieldValue)) As Boolean
        Dim retVal As Boolean = False
        Dim LoginURL As String = DecryptedURL
        Try
            If String.IsNullOrEmpty(Name) Or String.IsNullOrEmpty(LoginURL) Then
                LfMessageBox.Show("There is no SharePoint site selected and configured.", "Error", LfMessageBoxConfiguration.Default)
                Exit Try
            Else
                Cursor.Current = Cursors.WaitCursor

                Using clientContext As New ClientContext(LoginURL)
                    If AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials Then
                        clientContext.Credentials = Credentials()
                    End If
                    Dim list As List = clientContext.Web.Lists.GetByTitle(listName)
                    clientContext.Load(list, Function(x) x.Fields)
                    clientContext.ExecuteQuery()

                    For Each field As Field In list.Fields
                        ' Keeps only user-editable columns: hidden, inherited base-type and
                        ' read-only fields are skipped, and each entry starts with an empty value
                        ' and False.
                        If Not field.Hidden AndAlso Not field.FromBaseType AndAlso Not field.ReadOnlyField Then
                            fields.Add(New FieldValue(field.Title, field.InternalName, field.TypeAsString, "", False))
                        End If
                    Next
                    list = Nothing
                End Using
                retVal = True
            End If

        Catch ex As Exception
            LfMessageBox.Show("Unable to enumerate fields. " & ex.Message, "Error", LfMessageBoxConfiguration.Default)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Builds a tree of site, libraries and folders; returns Nothing if the site is unconfigured or
    ''' any query fails.
    ''' </summary>
    Public Function GetListCollection() As SharePointListObject
        Dim retVal As SharePointListObject = Nothing
        Dim LoginURL As String = DecryptedURL
        Try
            If String.IsNullOrEmpty(Name) Or String.IsNullOrEmpty(LoginURL) Then
                LfMessageBox.Show("There is no SharePoint site selected and configured.", "Error", LfMessageBoxConfiguration.Default)
                Exit Try
            Else
                Cursor.Current = Cursors.WaitCursor

                Using clientContext As New ClientContext(LoginURL)
                    If AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials Then
                        clientContext.Credentials = Credentials()
                    End If
                    Dim site As Web = clientContext.Web
                    clientContext.Load(site, Function(w As Web) w.Title)
                    clientContext.Load(site.Lists)
                    clientContext.ExecuteQuery()

                    ' The site is the root; each library is a List item named after its root
                    ' folder, so the node path matches the upload URL, and its folders follow.
                    Dim siteObject As New SharePointListObject(site.Title, String.Empty, SharePointListObject.ObjectType.Site)
                    For Each list As List In site.Lists
                        ' Each list's root folder needs its own round trip, and AddFolders adds
                        ' one per folder, so the query count grows with the number of folders.
                        clientContext.Load(list.RootFolder)
                        clientContext.ExecuteQuery()
                        Dim listObject As New SharePointListObject(list.RootFolder.Name, list.Title, SharePointListObject.ObjectType.List)
                        AddFolders(clientContext, list.RootFolder, listObject)
                        siteObject.Contents.Add(listObject)
                    Next
                    retVal = siteObject
                    site = Nothing
                End Using
            End If

        Catch ex As Exception
            LfMessageBox.Show("Unable to access SharePoint site '" & LoginURL & "'. " & ex.Message, "Error", LfMessageBoxConfiguration.Default)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Depth-first recursion; each child is filled with its whole subtree before it is attached to
    ''' the parent, and it inherits the parent's LibraryName so every folder node knows which
    ''' library to upload into.
    ''' </summary>
    Private Sub AddFolders(ByVal clientContext As ClientContext, ByVal folder As Folder, ByVal parent As SharePointListObject)
        clientContext.Load(folder.Folders)
        clientContext.ExecuteQuery()
        For Each subFolder As Folder In folder.Folders
            Dim folderObject As New SharePointListObject(subFolder.Name, parent.LibraryName, SharePointListObject.ObjectType.Folder)
            AddFolders(clientContext, subFolder, folderObject)
            parent.Contents.Add(folderObject)
        Next
    End Sub

    ''' <summary>
    ''' Uploads one document with its metadata; nothing is shown to the user, and every failure,
    ''' including a bad field value, lands in activityResults.ErrorList.
    ''' </summary>
    Public Sub UploadDocumentContentStream(ByVal destination As SharePointDestination, ByVal document() As Byte, _
                                           ByVal fieldValues As FieldValueCollection, ByRef activityResults As ActivityResults)
        Dim loginURL As String = DecryptedURL

        Try
            Using clientContext As New ClientContext(loginURL)
                ' Absolute target URL built from the site URL, the destination folder and the file
                ' name; see FixUrl.
                Dim siteURL As String = FixUrl(loginURL, destination)
                Dim saveFile As Boolean = True

                If AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials Then
                    clientContext.Credentials = Credentials()
                End If

                ' Only these two options check for an existing file first; any other option goes
                ' straight to the upload, which overwrites silently.
                If destination.FilenameOptions = ProjectEnums.FilenameOptionsEnum.OverwriteWarn Or destination.FilenameOptions = ProjectEnums.FilenameOptionsEnum.ReportError Then
                    ' Check to see if file with that name exists
                    Dim fileRelativeUrl As String = FixUrl("/" & destination.SiteName, destination)
                    Dim file As File = clientContext.Web.GetFileByServerRelativeUrl(fileRelativeUrl)
                    clientContext.Load(file, Function(f) f.Exists)
                    clientContext.ExecuteQuery()

                    ' OverwriteWarn still uploads but records a warning; ReportError records an
                    ' error and skips the upload.
                    If file.Exists Then
                        If destination.FilenameOptions = ProjectEnums.FilenameOptionsEnum.OverwriteWarn Then
                            activityResults.WarningList.Add("File '" & fileRelativeUrl & "' exists and was overriwtten.")
                            saveFile = True
                        Else
                            activityResults.ErrorList.Add("File '" & fileRelativeUrl & "' already exists.")
                            saveFile = False
                        End If
                    End If
                    file = Nothing
                End If

                If saveFile Then
                    Using documentStream As New IO.MemoryStream(document)
                        Dim newFile As FileCreationInformation = _
                            New FileCreationInformation() With {.ContentStream = documentStream, .Url = siteURL, .Overwrite = True}

                        Dim targetLibrary As List = clientContext.Web.Lists.GetByTitle(destination.LibraryName)
                        Dim uploadFile As File = targetLibrary.RootFolder.Files.Add(newFile)
                        clientContext.Load(uploadFile)
                        Dim listItem As ListItem = uploadFile.ListItemAllFields
                        For Each fv As FieldValue In fieldValues
                            ' An empty value for any date-like type is written as Nothing so the
                            ' column is cleared, since DateTime.Parse in SetField would throw on
                            ' an empty string.
                            If fv.Type.ToLower.Contains("date") And String.IsNullOrEmpty(fv.Value) Then
                                listItem(fv.InternalName) = Nothing
                            Else
                                listItem(fv.InternalName) = SetField(fv)
                            End If
                        Next
                        listItem.Update()
                        ' One ExecuteQuery sends the file and its field updates together; if
                        ' SetField throws first, nothing is sent at all.
                        clientContext.ExecuteQuery()
                        newFile = Nothing
                        listItem = Nothing
                    End Using
                End If
            End Using

        Catch ex As Exception
            activityResults.ErrorList.Add("Error in UploadDocumentContentStream function. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Decrypts the password character by character into a SecureString, because
    ''' SharePointOnlineCredentials takes a SecureString rather than a plain string.
    ''' </summary>
    Private Function Credentials() As SharePointOnlineCredentials
        Dim securePassword = New SecureString()
        For Each c As Char In Encryption.DecryptData(_password)
            securePassword.AppendChar(c)
        Next
        Return New SharePointOnlineCredentials(Encryption.DecryptData(_userName), securePassword)
    End Function

    ''' <summary>
    ''' Converts a field value by its exact type name: "DateTime" and "Number" are parsed, and
    ''' anything else is passed on as a string. Parse errors propagate to the caller.
    ''' </summary>
    Private Function SetField(ByVal fv As FieldValue) As Object
        Dim retVal As Object = Nothing
        Select Case fv.Type
            Case "Text"
                retVal = fv.Value.ToString
            Case "DateTime"
                retVal = DateTime.Parse(fv.Value)
            Case "Number"
                retVal = Double.Parse(fv.Value)
            Case Else
                retVal = fv.Value.ToString
        End Select

        Return retVal
    End Function

    ''' <summary>
    ''' Trims slashes at the joins so exactly one "/" separates the parts, e.g. URL "a/", FolderName
    ''' "/Docs/Sub/", Filename "\x.pdf" gives "a/Docs/Sub/x.pdf".
    ''' </summary>
    Private Function FixUrl(ByVal URL As String, ByVal destination As SharePointDestination) As String
        Return URL.TrimEnd("/"c, "\"c) & "/" & destination.FolderName.TrimStart("/"c, "\"c).TrimEnd("/"c, "\"c) & "/" & destination.Filename.TrimStart("/"c, "\"c)
    End Function

#End Region

#Region " Properties "

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property URL() As Byte()
        Get
            Return _URL
        End Get
        Set(ByVal value As Byte())
            _URL = value
        End Set
    End Property

    ''' <summary>
    ''' Decrypts on every read and guarantees a trailing slash, e.g. a decrypted "x/site" becomes
    ''' "x/site/".
    ''' </summary>
    Public ReadOnly Property DecryptedURL() As String
        Get
            Dim url As String = Encryption.DecryptData(_URL)
            If Not url.EndsWith("/") Then
                url = url & "/"
            End If
            Return url
        End Get
    End Property

    Public Property AuthenticationMode() As LoginAuthenticationMode
        Get
            Return _authenticationMode
        End Get
        Set(ByVal value As LoginAuthenticationMode)
            _authenticationMode = value
        End Set
    End Property

    ''' <summary>
    ''' Encrypted bytes, decrypted only inside Credentials.
    ''' </summary>
    Public Property UserName() As Byte()
        Get
            Return _userName
        End Get
        Set(ByVal value As Byte())
            _userName = value
        End Set
    End Property

    Public Property Password() As Byte()
        Get
            Return _password
        End Get
        Set(ByVal value As Byte())
            _password = value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Typed wrapper over CollectionBase; it does not check that site names are unique, so the name
''' lookups act on the first match.
''' </summary>
<Serializable()> _
Public Class SharePointSiteCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Compares case-insensitively, unlike Remove and Item by name, which need an exact-case match.
    ''' </summary>
    Public Function Contains(ByVal item As String) As Boolean
        Dim retVal As Boolean = False
        For Each site As SharePointSite In List
            If site.Name.ToUpper = item.ToUpper Then
                retVal = True
                Exit For
            End If
        Next
        Return retVal
    End Function

    Public Sub Add(ByVal site As SharePointSite)
        List.Add(site)
    End Sub

    ''' <summary>
    ''' Removes the first site whose name matches exactly. Exit For leaves the loop right after the
    ''' removal, so the enumerator is not advanced over the changed list.
    ''' </summary>
    Public Sub Remove(ByVal name As String)
        For Each site As SharePointSite In List
            If site.Name = name Then
                List.Remove(site)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches by Name, not by reference, so a different instance with the same name removes the
    ''' stored site.
    ''' </summary>
    Public Sub Remove(ByVal site As SharePointSite)
        For Each s As SharePointSite In List
            If s.Name = site.Name Then
                List.Remove(s)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Out-of-range indexes, negative ones included, are ignored silently.
    ''' </summary>
    Public Sub Remove(ByVal index As Integer)
        If index >= 0 And index < List.Count Then
            List.RemoveAt(index)
        End If
    End Sub

    Public ReadOnly Property Item(ByVal index As Integer) As SharePointSite
        Get
            ' Unlike Remove(index), an invalid index is not checked here and the underlying list
            ' throws.
            Return CType(List(index), SharePointSite)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no site has exactly this name.
    ''' </summary>
    Public ReadOnly Property Item(ByVal name As String) As SharePointSite
        Get
            Dim retVal As SharePointSite = Nothing
            For Each site As SharePointSite In List
                If site.Name = name Then
                    retVal = site
                    Exit For
                End If
            Next
            Return retVal
        End Get
    End Property

End Class
