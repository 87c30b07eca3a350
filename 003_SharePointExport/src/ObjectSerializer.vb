Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Turns the activity's settings objects into the strings kept in its properties, and keeps the
''' list of SharePoint sites in the current user's sites file.
''' </summary>
Public Class ObjectSerializer

    ''' <summary>
    ''' The current user's sites file.
    ''' </summary>
    Public Shared ReadOnly Property SitesFile() As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Altador Toolkit", "SharePointSites.dat")
        End Get
    End Property

    Public Shared Function Serialize(ByVal value As Object) As String
        Using stream As New MemoryStream()
            Dim formatter As New BinaryFormatter()
            formatter.Serialize(stream, value)
            Return Convert.ToBase64String(stream.ToArray())
        End Using
    End Function

    ''' <summary>
    ''' An empty text, the value of a property that was never set, gives a new object.
    ''' </summary>
    Public Shared Function Deserialize(Of T As New)(ByVal text As String) As T
        If String.IsNullOrEmpty(text) Then
            Return New T
        End If
        Using stream As New MemoryStream(Convert.FromBase64String(text))
            Return CType(New BinaryFormatter().Deserialize(stream), T)
        End Using
    End Function

    ''' <summary>
    ''' An empty path reads the sites file. A missing file gives a new, empty object, and so does a
    ''' file that cannot be read unless throwOnError is set.
    ''' </summary>
    Public Shared Function ReadFromFile(Of T As New)(ByVal filePath As String, ByVal throwOnError As Boolean) As T
        If String.IsNullOrEmpty(filePath) Then
            filePath = SitesFile
        End If
        If Not File.Exists(filePath) Then
            Return New T
        End If
        Try
            Using stream As FileStream = File.OpenRead(filePath)
                Return CType(New BinaryFormatter().Deserialize(stream), T)
            End Using
        Catch ex As Exception When Not throwOnError
            Return New T
        End Try
    End Function

    ''' <summary>
    ''' An empty path writes the sites file.
    ''' </summary>
    Public Shared Sub WriteToFile(ByVal value As Object, ByVal filePath As String)
        If String.IsNullOrEmpty(filePath) Then
            filePath = SitesFile
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        Using stream As FileStream = File.Create(filePath)
            Dim formatter As New BinaryFormatter()
            formatter.Serialize(stream, value)
        End Using
    End Sub

End Class
