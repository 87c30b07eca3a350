' Shows a SharePoint site's lists and folders as a tree so the user can pick a destination library
' and folder. The constructor loads the site's list collection, builds the tree recursively, and
' preselects the node that matches the incoming destination. Selecting a node fills the library
' and folder text boxes, and OK copies those values back into the destination object.
Imports Microsoft.SharePoint
Imports Microsoft.SharePoint.Client

Public Class SharePointBrowserDialog
#Region "Private Members"
    Dim _selectedSite As SharePointSite
    Dim _destination As SharePointDestination
    ''' <summary>
    ''' Makes AfterSelect skip the first selection event, so the values set from the destination in
    ''' the constructor are not overwritten.
    ''' </summary>
    Dim _isReady As Boolean = False
    ''' <summary>
    ''' Stays False when the site returns no list collection, so the caller can tell that the tree
    ''' was never filled.
    ''' </summary>
    Public IsSiteAvailable As Boolean = False
#End Region

#Region "Constructor"
    Public Sub New(ByVal site As SharePointSite, ByVal destination As SharePointDestination)
        InitializeComponent()

        _selectedSite = site
        _destination = destination

        Dim sharePointList As SharePointListObject = _selectedSite.GetListCollection()

        If (Nothing IsNot sharePointList) Then
            IsSiteAvailable = True
            Dim siteNode As TreeNode = New TreeNode(sharePointList.ItemName, 0, 0)
            SiteTreeView.Nodes.Add(siteNode)
            AddTreeViewNodes(siteNode, sharePointList, sharePointList.ItemName)
            SiteTreeView.ExpandAll()
            SiteNameTextBox.Text = sharePointList.ItemName
        Else
            ' Leaves the tree and all text boxes empty.
            Exit Sub
        End If

        LibraryNameTextBox.Text = _destination.LibraryName
        FolderTextBox.Text = _destination.FolderName
    End Sub

    Private Sub AddTreeViewNodes(ByVal parentNode As TreeNode, ByVal parentObject As SharePointListObject, ByVal siteName As String)
        For Each sharePointListObject As SharePointListObject In parentObject.Contents
            Dim node As TreeNode = parentNode.Nodes.Add(sharePointListObject.ItemName)
            node.Tag = sharePointListObject.LibraryName
            Select Case sharePointListObject.ItemType
                Case SharePointListObject.ObjectType.Folder
                    node.ImageIndex = 1
                    node.SelectedImageIndex = 2
                Case SharePointListObject.ObjectType.List
                    node.ImageIndex = 3
                    node.SelectedImageIndex = 3
                Case Else
                    node.ImageIndex = 0
                    node.SelectedImageIndex = 0
            End Select

            If (sharePointListObject.Contents.Count > 0) Then
                AddTreeViewNodes(node, sharePointListObject, siteName)
            End If

            ' For example, the tree path "Site\Docs\Sub" becomes "/Site/Docs/Sub". It only matches
            ' if FolderName starts with "/", such as "/Docs/Sub".
            Dim fullPath = "/" + node.FullPath.Replace("\", "/")

            If ("/" + siteName + _destination.FolderName = fullPath) Then
                If (_destination.LibraryName = sharePointListObject.LibraryName) Then
                    node.TreeView.SelectedNode = node
                End If
            End If
        Next
    End Sub

#End Region

#Region "Event Handlers"
    Private Sub SiteTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles SiteTreeView.AfterSelect
        If _isReady Then
            Dim selectedFolder As String = e.Node.FullPath
            Dim selectedLibrary As String = String.Empty

            ' Drops the root site segment, so "Site\Docs\Sub" becomes "\Docs\Sub" and then
            ' "/Docs/Sub". Selecting the root node gives "/".
            If selectedFolder.Contains("\") Then
                selectedFolder = selectedFolder.Substring(selectedFolder.IndexOf("\"))
            Else
                selectedFolder = "\"
            End If

            selectedFolder = selectedFolder.Replace("\", "/")

            ' A node with no Tag, such as the site root, clears both fields.
            If (e.Node.Tag Is Nothing) Then
                selectedFolder = String.Empty
                selectedLibrary = String.Empty
            Else
                selectedLibrary = e.Node.Tag.ToString()
            End If

            FolderTextBox.Text = selectedFolder
            LibraryNameTextBox.Text = selectedLibrary
        End If

        _isReady = True
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        _destination.SiteName = _selectedSite.Name
        _destination.LibraryName = LibraryNameTextBox.Text
        _destination.FolderName = FolderTextBox.Text
    End Sub

#End Region
End Class
