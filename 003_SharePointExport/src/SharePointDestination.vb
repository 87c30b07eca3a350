''' <summary>
''' The library folder and file name that a document is uploaded to, and what to do when the file
''' already exists. FolderName starts with the library's folder, e.g. "/Shared Documents/Invoices".
''' </summary>
<Serializable()> _
Public Class SharePointDestination

    ''' <summary>
    ''' Fields start as empty strings, so a destination made for an unset property never holds
    ''' Nothing. The proxy's validation reports an empty folder or filename as missing.
    ''' </summary>
    Private _siteName As String = String.Empty
    Private _libraryName As String = String.Empty
    Private _folderName As String = String.Empty
    Private _filename As String = String.Empty
    ''' <summary>
    ''' An existing file is overwritten unless the designer picks another option.
    ''' </summary>
    Private _filenameOptions As ProjectEnums.FilenameOptionsEnum = ProjectEnums.FilenameOptionsEnum.Overwrite

    ''' <summary>
    ''' Needed by ObjectSerializer.Deserialize(Of T As New), which returns a new instance when the
    ''' property text is empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' This constructor leaves SiteName empty and FilenameOptions at Overwrite. Callers set those
    ''' separately.
    ''' </summary>
    Public Sub New(ByVal libraryName As String, ByVal folderName As String, ByVal filename As String)
        _libraryName = libraryName
        _folderName = folderName
        _filename = filename
    End Sub

#Region " Properties "

    Public Property SiteName() As String
        Get
            Return _siteName
        End Get
        Set(ByVal value As String)
            _siteName = value
        End Set
    End Property

    Public Property LibraryName() As String
        Get
            Return _libraryName
        End Get
        Set(ByVal value As String)
            _libraryName = value
        End Set
    End Property

    Public Property FolderName() As String
        Get
            Return _folderName
        End Get
        Set(ByVal value As String)
            _folderName = value
        End Set
    End Property

    Public Property Filename() As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property

    Public Property FilenameOptions() As ProjectEnums.FilenameOptionsEnum
        Get
            Return _filenameOptions
        End Get
        Set(ByVal value As ProjectEnums.FilenameOptionsEnum)
            _filenameOptions = value
        End Set
    End Property

#End Region

End Class
