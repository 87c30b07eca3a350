' Stand-in for the SharePoint client. A site URL maps to a folder under the folder that
' SHAREPOINT_ROOT names: the host, then the URL's path. Each library (list) of a site is a
' subfolder declaring its fields in fields.txt, one field a line: title, internal name, type,
' hidden, from base type, read only, separated by tabs. An upload is written at its URL, and its
' field values beside it in "<file>.fields.txt", one "internal name=value" a line. As on a server,
' uploads and field updates are only carried out by ExecuteQuery, which fails for a missing site.
' Credentials are carried, not checked.
Imports System.Linq.Expressions
Imports System.Security

Namespace Microsoft.SharePoint.Client

    Public MustInherit Class ClientObject
        Protected ReadOnly Context As ClientContext

        Protected Sub New(ByVal context As ClientContext)
            Me.Context = context
        End Sub

        ''' <summary>Run by ExecuteQuery for each loaded object.</summary>
        Friend Overridable Sub Retrieve()
        End Sub
    End Class

    Public Class ClientContext
        Implements IDisposable

        Private ReadOnly _pending As New List(Of Action)

        Public Sub New(ByVal webFullUrl As String)
            Web = New Web(Me, MapUrl(webFullUrl))
            HostFolder = MapUrl(New Uri(New Uri(webFullUrl), "/").ToString())
        End Sub

        Public Property Credentials As ICredentials
        Public ReadOnly Property Web As Web
        Friend ReadOnly Property HostFolder As String

        ''' <summary>
        ''' Retrievals are ignored and only Retrieve is queued. Every property here is read from
        ''' disk whenever it is accessed, whereas the SharePoint client throws
        ''' PropertyOrFieldNotInitializedException for a property that ExecuteQuery has not loaded.
        ''' </summary>
        Public Sub Load(Of T As ClientObject)(ByVal clientObject As T, ParamArray retrievals() As Expression(Of Func(Of T, Object)))
            _pending.Add(AddressOf clientObject.Retrieve)
        End Sub

        Public Sub ExecuteQuery()
            If Not Directory.Exists(Web.Folder) Then Throw New WebException("The remote server returned an error: (404) Not Found.")
            Dim actions As New List(Of Action)(_pending)
            _pending.Clear()
            For Each action As Action In actions
                action()
            Next
        End Sub

        Friend Sub AddPending(ByVal action As Action)
            _pending.Add(action)
        End Sub

        Friend Shared Function MapUrl(ByVal url As String) As String
            Dim address As New Uri(url)
            Dim root As String = If(Environment.GetEnvironmentVariable("SHAREPOINT_ROOT"), String.Empty)
            Return Path.Combine(root, address.Host & Uri.UnescapeDataString(address.PathAndQuery & address.Fragment).TrimEnd("/"c))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Web
        Inherits ClientObject

        Friend ReadOnly Folder As String

        Friend Sub New(ByVal context As ClientContext, ByVal folder As String)
            MyBase.New(context)
            Me.Folder = folder
            Lists = New ListCollection(context, folder)
        End Sub

        ''' <summary>
        ''' Gives the last folder name of the site URL, while in SharePoint Web.Title is the title
        ''' set for the site.
        ''' </summary>
        Public ReadOnly Property Title As String
            Get
                Return Path.GetFileName(Folder)
            End Get
        End Property

        Public ReadOnly Property Lists As ListCollection

        Public Function GetFileByServerRelativeUrl(ByVal serverRelativeUrl As String) As File
            Return New File(Context, Path.Combine(Context.HostFolder, serverRelativeUrl.TrimStart("/"c)))
        End Function
    End Class

    Public Class ListCollection
        Inherits ClientObject
        Implements IEnumerable(Of List)

        Private ReadOnly _folder As String

        Friend Sub New(ByVal context As ClientContext, ByVal folder As String)
            MyBase.New(context)
            _folder = folder
        End Sub

        Public Function GetByTitle(ByVal title As String) As List
            Return New List(Context, Path.Combine(_folder, title))
        End Function

        Public Function GetEnumerator() As IEnumerator(Of List) Implements IEnumerable(Of List).GetEnumerator
            Return (From listFolder In Directory.GetDirectories(_folder) Where IO.File.Exists(Path.Combine(listFolder, "fields.txt"))
                    Order By listFolder Select New List(Context, listFolder)).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class List
        Inherits ClientObject

        Private ReadOnly _folder As String

        Friend Sub New(ByVal context As ClientContext, ByVal folder As String)
            MyBase.New(context)
            _folder = folder
        End Sub

        Public ReadOnly Property Title As String
            Get
                Return Path.GetFileName(_folder)
            End Get
        End Property

        Public ReadOnly Property Fields As FieldCollection
            Get
                Return New FieldCollection(Context, Path.Combine(_folder, "fields.txt"))
            End Get
        End Property

        ''' <summary>A query that uses the root folder fails when the list does not exist.</summary>
        Public ReadOnly Property RootFolder As Folder
            Get
                Context.AddPending(AddressOf Retrieve)
                Return New Folder(Context, _folder)
            End Get
        End Property

        Friend Overrides Sub Retrieve()
            If Not IO.File.Exists(Path.Combine(_folder, "fields.txt")) Then
                Throw New ServerException("List '" & Title & "' does not exist at site with URL '" & Context.Web.Title & "'.")
            End If
        End Sub
    End Class

    Public Class FieldCollection
        Inherits ClientObject
        Implements IEnumerable(Of Field)

        Private ReadOnly _file As String

        Friend Sub New(ByVal context As ClientContext, ByVal file As String)
            MyBase.New(context)
            _file = file
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Field) Implements IEnumerable(Of Field).GetEnumerator
            Return (From line In IO.File.ReadAllLines(_file) Where line.Trim() <> String.Empty
                    Select New Field(line.Split(ControlChars.Tab))).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Field
        Friend Sub New(ByVal columns() As String)
            Title = columns(0)
            InternalName = columns(1)
            TypeAsString = columns(2)
            Hidden = Boolean.Parse(columns(3))
            FromBaseType = Boolean.Parse(columns(4))
            ReadOnlyField = Boolean.Parse(columns(5))
        End Sub

        Public ReadOnly Property Title As String
        Public ReadOnly Property InternalName As String
        Public ReadOnly Property TypeAsString As String
        Public ReadOnly Property Hidden As Boolean
        Public ReadOnly Property FromBaseType As Boolean
        Public ReadOnly Property ReadOnlyField As Boolean
    End Class

    Public Class Folder
        Inherits ClientObject

        Private ReadOnly _folder As String

        Friend Sub New(ByVal context As ClientContext, ByVal folder As String)
            MyBase.New(context)
            _folder = folder
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(_folder)
            End Get
        End Property

        ''' <summary>
        ''' The collection is not tied to this folder, so Add writes wherever its Url points; in
        ''' SharePoint, a bare file name as Url lands in this folder.
        ''' </summary>
        Public ReadOnly Property Files As FileCollection
            Get
                Return New FileCollection(Context)
            End Get
        End Property

        Public ReadOnly Property Folders As FolderCollection
            Get
                Return New FolderCollection(Context, _folder)
            End Get
        End Property
    End Class

    Public Class FolderCollection
        Inherits ClientObject
        Implements IEnumerable(Of Folder)

        Private ReadOnly _folder As String

        Friend Sub New(ByVal context As ClientContext, ByVal folder As String)
            MyBase.New(context)
            _folder = folder
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Folder) Implements IEnumerable(Of Folder).GetEnumerator
            Return (From subfolder In Directory.GetDirectories(_folder) Order By subfolder Select New Folder(Context, subfolder)).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class FileCollection
        Inherits ClientObject

        Friend Sub New(ByVal context As ClientContext)
            MyBase.New(context)
        End Sub

        ''' <summary>Url is absolute; the file is written over any that is there.</summary>
        Public Function Add(ByVal parameters As FileCreationInformation) As File
            Dim target As String = ClientContext.MapUrl(parameters.Url)
            Dim content As New MemoryStream()
            parameters.ContentStream.CopyTo(content)
            ' Overwrite is never read, so an existing file is replaced even when it is False;
            ' SharePoint fails the query in that case.
            Context.AddPending(Sub() IO.File.WriteAllBytes(target, content.ToArray()))
            Return New File(Context, target)
        End Function
    End Class

    Public Class FileCreationInformation
        Public Property ContentStream As Stream
        Public Property Url As String
        Public Property Overwrite As Boolean
    End Class

    Public Class File
        Inherits ClientObject

        Private ReadOnly _file As String

        Friend Sub New(ByVal context As ClientContext, ByVal file As String)
            MyBase.New(context)
            _file = file
        End Sub

        Public ReadOnly Property Exists As Boolean
            Get
                Return IO.File.Exists(_file)
            End Get
        End Property

        Public ReadOnly Property ListItemAllFields As ListItem
            Get
                Return New ListItem(Context, _file & ".fields.txt")
            End Get
        End Property
    End Class

    Public Class ListItem
        Inherits ClientObject

        Private ReadOnly _file As String
        Private ReadOnly _values As New Dictionary(Of String, Object)

        Friend Sub New(ByVal context As ClientContext, ByVal file As String)
            MyBase.New(context)
            _file = file
        End Sub

        Default Public Property Item(ByVal fieldName As String) As Object
            Get
                ' Gives only values set on this object and throws KeyNotFoundException for any
                ' other field, since nothing is read back from the file; SharePoint gives the
                ' item's loaded values.
                Return _values(fieldName)
            End Get
            Set(ByVal value As Object)
                _values(fieldName) = value
            End Set
        End Property

        Public Sub Update()
            Dim lines As List(Of String) = (From pair In _values
                                            Select pair.Key & "=" & Convert.ToString(pair.Value, Globalization.CultureInfo.InvariantCulture)).ToList()
            ' Replaces the whole fields file with the values set on this object, dropping any
            ' written earlier; SharePoint's Update changes only the fields that were set.
            Context.AddPending(Sub() IO.File.WriteAllLines(_file, lines))
        End Sub
    End Class

    Public Class ServerException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class SharePointOnlineCredentials
        Implements ICredentials

        Private ReadOnly _credential As NetworkCredential

        Public Sub New(ByVal username As String, ByVal password As SecureString)
            _credential = New NetworkCredential(username, password)
        End Sub

        Public Function GetCredential(ByVal uri As Uri, ByVal authType As String) As NetworkCredential Implements ICredentials.GetCredential
            Return _credential
        End Function
    End Class

End Namespace
