' Stand-in for the runtime part of the workflow activity SDK, with what the Workflow Server does
' with a single-entry task activity: Run builds the options and the token context for a starting
' entry, calls SetTaskOptions, runs the module that TaskModuleType names, hands its results to
' ProcessResults and returns the tracked messages.
Imports LFSO90Lib
Imports System.Workflow.ComponentModel

Namespace Laserfiche.Custom.Activities

    Public MustInherit Class CustomSingleEntryTaskActivity

        Private ReadOnly _tracked As New List(Of String)

        Public MustOverride ReadOnly Property TaskModuleType As Type

        Protected Overridable ReadOnly Property IsLongRunning As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overridable Sub SetTaskOptions(ByVal executionContext As ActivityExecutionContext, ByVal options As CustomTaskOptions)
        End Sub

        Protected Overridable Sub ProcessResults(ByVal executionContext As ActivityExecutionContext, ByVal results As CustomTaskResults)
        End Sub

        ''' <summary>Replaces each %(Name) token with its value in the run; unknown tokens become empty.</summary>
        Protected Function ResolveTokensInText(ByVal executionContext As ActivityExecutionContext, ByVal text As String) As String
            Return System.Text.RegularExpressions.Regex.Replace(text, "%\(([^)]*)\)",
                Function(m) If(executionContext.Tokens.ContainsKey(m.Groups(1).Value), executionContext.Tokens(m.Groups(1).Value), String.Empty))
        End Function

        Protected Sub TrackInformation(ByVal message As String)
            _tracked.Add("Information: " & message)
        End Sub

        Protected Sub TrackWarning(ByVal message As String)
            _tracked.Add("Warning: " & message)
        End Sub

        Protected Sub TrackError(ByVal message As String)
            _tracked.Add("Error: " & message)
        End Sub

        ''' <summary>Runs the activity on a starting entry of the repository in repositoryFolder.</summary>
        Public Function Run(ByVal repositoryFolder As String, ByVal entryId As Integer) As List(Of String)
            Dim entry As LFEntry = New LFDatabase(repositoryFolder).GetEntryByID(entryId)
            Dim context As New ActivityExecutionContext()
            context.Tokens("Name") = entry.Name
            context.Tokens("Id") = entryId.ToString()
            context.Tokens("Date") = Date.Today.ToString("yyyy-MM-dd")
            Dim options As New CustomTaskOptions(repositoryFolder, entryId)
            SetTaskOptions(context, options)
            Dim taskModule As CustomTaskModuleBase = CType(Activator.CreateInstance(TaskModuleType), CustomTaskModuleBase)
            ProcessResults(context, New CustomTaskResults(taskModule.Execute(options)))
            Return _tracked
        End Function

    End Class

    Public Class EntryReference
        Public Property Id As Integer
    End Class

    Public Class CustomTaskOptions

        Private ReadOnly _properties As New Dictionary(Of String, Object)

        Public Sub New(ByVal authenticationInformation As Object, ByVal primaryEntryId As Integer)
            Me.AuthenticationInformation = authenticationInformation
            PrimaryEntry = New EntryReference With {.Id = primaryEntryId}
        End Sub

        ''' <summary>Here, the folder of the repository to connect to.</summary>
        Public ReadOnly Property AuthenticationInformation As Object
        Public ReadOnly Property PrimaryEntry As EntryReference

        Public Sub SetProperty(ByVal name As String, ByVal value As Object)
            _properties(name) = value
        End Sub

        Public Function GetProperty(ByVal name As String) As Object
            Dim value As Object = Nothing
            _properties.TryGetValue(name, value)
            Return value
        End Function

        Public Function GetProperty(Of T)(ByVal name As String) As T
            Return CType(GetProperty(name), T)
        End Function

    End Class

    Public Class CustomTaskResults

        Private ReadOnly _results As List(Of Object)

        Public Sub New(ByVal results As List(Of Object))
            _results = results
        End Sub

        Public Function GetFirstResult(Of T)() As T
            Return _results.OfType(Of T)().FirstOrDefault()
        End Function

    End Class

    Public MustInherit Class CustomTaskModuleBase

        Protected MustOverride Sub OnExecute(ByVal options As CustomTaskOptions, ByVal results As List(Of Object))

        Protected Function OpenConnection90(ByVal authenticationInformation As Object) As ConnectionWrapper
            Return New ConnectionWrapper(New LFDatabase(CStr(authenticationInformation)))
        End Function

        Friend Function Execute(ByVal options As CustomTaskOptions) As List(Of Object)
            Dim results As New List(Of Object)
            OnExecute(options, results)
            Return results
        End Function

    End Class

    Public Class ConnectionWrapper
        Implements IDisposable

        Public Sub New(ByVal database As ILFDatabase)
            Me.Database = database
        End Sub

        Public ReadOnly Property Database As ILFDatabase

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace

Namespace System.Workflow.ComponentModel

    ''' <summary>The run's context; here it carries the token values.</summary>
    Public Class ActivityExecutionContext
        Public ReadOnly Property Tokens As New Dictionary(Of String, String)
    End Class

End Namespace
