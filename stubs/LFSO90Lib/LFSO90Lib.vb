' Stand-in for the repository client LFSO90Lib: a repository is a folder on this machine.
' Each entry is a subfolder named by its id holding entry.txt (first line "Document" or "Folder",
' second line the entry's name). A document keeps its pages as page1.png, page2.png, ..., each
' page's text as page1.txt, ..., and at most one electronic file named electronic.<extension>.
Imports System.IO

Namespace LFSO90Lib

    Public Enum Entry_Type
        ETDocument
        ETFolder
    End Enum

    Public Interface ILFDatabase
        Function GetEntryByID(ByVal id As Integer) As LFEntry
    End Interface

    Public Class LFDatabase
        Implements ILFDatabase

        Private ReadOnly _folder As String

        Public Sub New(ByVal folder As String)
            _folder = folder
        End Sub

        Public Function GetEntryByID(ByVal id As Integer) As LFEntry Implements ILFDatabase.GetEntryByID
            Dim entryFolder As String = Path.Combine(_folder, id.ToString())
            Dim infoFile As String = Path.Combine(entryFolder, "entry.txt")
            If Not File.Exists(infoFile) Then Throw New Exception("Entry " & id & " does not exist.")
            Dim info() As String = File.ReadAllLines(infoFile)
            Dim name As String = If(info.Length > 1, info(1), String.Empty)
            If info(0).Trim() = "Document" Then Return New LFDocument(name, entryFolder)
            Return New LFEntry(name, Entry_Type.ETFolder)
        End Function
    End Class

    Public Class LFEntry
        Public ReadOnly Property Name As String
        Public ReadOnly Property EntryType As Entry_Type

        Public Sub New(ByVal name As String, ByVal type As Entry_Type)
            Me.Name = name
            EntryType = type
        End Sub
    End Class

    Public Class LFDocument
        Inherits LFEntry
        Implements IDisposable

        Private ReadOnly _folder As String

        Public Sub New(ByVal name As String, ByVal folder As String)
            MyBase.New(name, Entry_Type.ETDocument)
            _folder = folder
            Pages = New LFDocumentPages(folder)
        End Sub

        Public ReadOnly Property Pages As LFDocumentPages

        ''' <summary>The electronic file, or Nothing when the document has none.</summary>
        Public ReadOnly Property ElectFile As LFElectronicFile
            Get
                Dim files() As String = Directory.GetFiles(_folder, "electronic.*")
                Return If(files.Length = 0, Nothing, New LFElectronicFile(files(0)))
            End Get
        End Property

        Public ReadOnly Property ElectFileSize As Long
            Get
                Return If(ElectFile Is Nothing, 0, New FileInfo(ElectFile.FilePath).Length)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class LFElectronicFile
        Public ReadOnly Property FilePath As String

        Public Sub New(ByVal filePath As String)
            Me.FilePath = filePath
        End Sub

        Public ReadOnly Property Extension As String
            Get
                Return Path.GetExtension(FilePath).TrimStart("."c)
            End Get
        End Property
    End Class

    ''' <summary>The pages of a document; marked pages are the ones an exporter takes.</summary>
    Public Class LFDocumentPages
        Private ReadOnly _folder As String
        Private ReadOnly _marked As New List(Of Integer)

        Public Sub New(ByVal folder As String)
            _folder = folder
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Dim n As Integer = 0
                While File.Exists(ImagePath(n + 1))
                    n += 1
                End While
                Return n
            End Get
        End Property

        Public Sub UnmarkAllPages()
            _marked.Clear()
        End Sub

        Public Sub MarkPageByIndex(ByVal index As Integer)
            If Not _marked.Contains(index) Then _marked.Add(index)
        End Sub

        Public ReadOnly Property MarkedPages As List(Of Integer)
            Get
                Return New List(Of Integer)(_marked)
            End Get
        End Property

        Public Function ImagePath(ByVal index As Integer) As String
            Return Path.Combine(_folder, "page" & index & ".png")
        End Function

        Public Function PageText(ByVal index As Integer) As String
            Dim textFile As String = Path.Combine(_folder, "page" & index & ".txt")
            Return If(File.Exists(textFile), File.ReadAllText(textFile), String.Empty)
        End Function
    End Class

End Namespace
