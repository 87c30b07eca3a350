' Stand-in for the Workflow Server client. A server is a folder named after it under the folder
' that WORKFLOW_SERVER_ROOT names; an uploaded activity assembly is kept there as a file named by
' its real assembly full name.
Imports Laserfiche.Workflow.Objects

Namespace Laserfiche.Workflow

    Public Class WorkflowConnection

        Private Sub New(ByVal folder As String)
            Server = New WorkflowServer(folder)
        End Sub

        Public ReadOnly Property Server As WorkflowServer

        Public Shared Function CreateConnection(ByVal serverName As String, ByVal applicationName As String) As WorkflowConnection
            Dim root As String = Environment.GetEnvironmentVariable("WORKFLOW_SERVER_ROOT")
            Dim folder As String = Path.Combine(If(root, String.Empty), serverName)
            If String.IsNullOrEmpty(root) OrElse Not Directory.Exists(folder) Then
                Throw New Exception("Unable to connect to Workflow Server '" & serverName & "'.")
            End If
            Return New WorkflowConnection(folder)
        End Function

        Public Sub Disconnect()
        End Sub

    End Class

    Public Class WorkflowServer

        Private ReadOnly _folder As String

        Friend Sub New(ByVal folder As String)
            _folder = folder
        End Sub

        Public Function GetAllCustomActivityAssemblyReferences() As List(Of CustomActivityReference)
            Dim references As New List(Of CustomActivityReference)
            For Each assemblyFile As String In Directory.GetFiles(_folder, "*.dll")
                references.Add(New CustomActivityReference(assemblyFile))
            Next
            Return references
        End Function

        Public Function CreateCustomActivityAssemblyReference(ByVal assemblyPath As String) As CustomActivityReference
            Dim target As String = Path.Combine(_folder, AssemblyName.GetAssemblyName(assemblyPath).FullName & ".dll")
            File.Copy(assemblyPath, target, True)
            Return New CustomActivityReference(target)
        End Function

    End Class

End Namespace

Namespace Laserfiche.Workflow.Objects

    Public Class CustomActivityReference

        Public Sub New(ByVal assemblyPath As String)
            Me.AssemblyPath = assemblyPath
            AssemblyName = Reflection.AssemblyName.GetAssemblyName(assemblyPath).FullName
        End Sub

        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property AssemblyPath As String

        Public Sub Delete()
            File.Delete(AssemblyPath)
        End Sub

    End Class

End Namespace
