''' <summary>
''' A node of a site's tree: the site, one of its document libraries or a folder in one. ItemName
''' is the name that forms the URL; LibraryName is the title of the library the node belongs to.
''' </summary>
Public Class SharePointListObject

    Public Enum ObjectType
        Site
        List
        Folder
    End Enum

    Private _itemName As String
    Private _libraryName As String
    Private _itemType As ObjectType
    Private _contents As New List(Of SharePointListObject)

    Public Sub New(ByVal itemName As String, ByVal libraryName As String, ByVal itemType As ObjectType)
        _itemName = itemName
        _libraryName = libraryName
        _itemType = itemType
    End Sub

    Public ReadOnly Property ItemName() As String
        Get
            Return _itemName
        End Get
    End Property

    Public ReadOnly Property LibraryName() As String
        Get
            Return _libraryName
        End Get
    End Property

    Public ReadOnly Property ItemType() As ObjectType
        Get
            Return _itemType
        End Get
    End Property

    Public ReadOnly Property Contents() As List(Of SharePointListObject)
        Get
            Return _contents
        End Get
    End Property

End Class
