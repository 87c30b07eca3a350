Imports System.Reflection
Imports ActivityRegistration

''' <summary>
''' The registration jobs through ActivityRegistrationDialog, against the Workflow Server
''' stand-in (server "localhost" under WORKFLOW_SERVER_ROOT) and a layout file in the
''' application data folder (XDG_CONFIG_HOME).
''' </summary>
Public Class RegistrationTests
    Implements IDisposable

    ''' <summary>
    ''' The exact and only message a successful registration shows. Tests compare the whole list of
    ''' messages to it, so any extra message box also fails them.
    ''' </summary>
    Private Const Registered As String = "The Altador Toolkit SharePoint Export activity has been registered."
    ''' <summary>
    ''' Each test gets its own random folder under the temp directory, because xUnit builds a new
    ''' instance per test. This keeps the server folders and layout files of separate tests apart.
    ''' Dispose deletes the whole tree.
    ''' </summary>
    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "ar-tests-" & Path.GetRandomFileName())
    ''' <summary>
    ''' This is the folder for server "localhost" under the root that WORKFLOW_SERVER_ROOT is set
    ''' to. After an upload, ServerAssembly expects exactly one file here.
    ''' </summary>
    Private ReadOnly _serverFolder As String = Path.Combine(_root, "servers", "localhost")
    ''' <summary>
    ''' The layout file lives under the folder XDG_CONFIG_HOME points at. The tests find backups
    ''' beside it, named with " (1)", " (2)" and so on appended to the full file name.
    ''' </summary>
    Private ReadOnly _layoutFile As String = Path.Combine(_root, "config", "Workflow Designer", "Layout.xml")
    ''' <summary>
    ''' A layout with empty assemblies and toolbox sections. Comparing file text to this proves that
    ''' a layout was left untouched, or that a backup holds the original.
    ''' </summary>
    Private Const EmptyLayout As String = "<Layout><Assemblies /><Toolbox /></Layout>"

    ''' <summary>
    ''' Under the test host the entry assembly is the host's, so the program's
    ''' My.Application.Info is pointed at the program's assembly, as it is when the program runs.
    ''' </summary>
    Shared Sub New()
        ' Every lookup below runs against the program's assembly, not the test host's entry
        ' assembly.
        Dim program As Assembly = GetType(ActivityRegistrationDialog).Assembly
        ' Reads the non-public shared Application property of the program's generated My.MyProject
        ' type to get its My.Application object.
        Dim application As Object = program.GetType("ActivityRegistration.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Overwrites the runtime's private assembly-info field with one built from the program's
        ' assembly. If GetField finds no such field it returns Nothing, so SetValue throws and the
        ' type initializer fails every test in the class.
        GetType(Microsoft.VisualBasic.ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(application, New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(program))
    End Sub

    ''' <summary>
    ''' The environment variables must be set before Register creates the dialog. They are
    ''' process-wide, so they stay pointed at this test's root until the next test's constructor
    ''' changes them.
    ''' </summary>
    Public Sub New()
        Environment.SetEnvironmentVariable("WORKFLOW_SERVER_ROOT", Path.Combine(_root, "servers"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(_root, "config"))
        ' The server folder starts empty, so the Single() call in ServerAssembly sees only what a
        ' registration uploads.
        Directory.CreateDirectory(_serverFolder)
        Directory.CreateDirectory(Path.GetDirectoryName(_layoutFile))
        ' Every test starts from the same empty layout. Backups and the "left alone" checks are
        ' compared against this text.
        File.WriteAllText(_layoutFile, EmptyLayout)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the uploaded assembly, the layout and all its numbered
        ' backups together.
        Directory.Delete(_root, True)
    End Sub

    ''' <summary>
    ''' Chooses the radio button, clicks Register and returns the messages shown.
    ''' </summary>
    Private Shared Function Register(ByVal choice As String, Optional ByVal server As String = "localhost") As List(Of String)
        Dim messages As New List(Of String)
        ' A fresh dialog per call, because a successful or failed Register closes and disposes it,
        ' as the assert below requires.
        Dim dialog As New ActivityRegistrationDialog()
        ' Show rather than ShowDialog returns at once, so the test thread can set controls before
        ' clicking.
        dialog.Show()
        ModalDialogs.Find(Of TextBox)(dialog, "ServerNameTextBox").Text = server
        ModalDialogs.Find(Of RadioButton)(dialog, choice).Checked = True
        ' Run performs the click. Answer closes each message box that opens and records its text,
        ' in order, into messages.
        ModalDialogs.Run(Sub() ModalDialogs.Find(Of Button)(dialog, "RegisterButton").PerformClick(), ModalDialogs.Answer(messages))
        ' Holds for failures too: the failure tests also go through Register, so the dialog closes
        ' whatever the outcome.
        Assert.True(dialog.IsDisposed)
        Return messages
    End Function

    Private Function Layout() As XmlDocument
        Dim document As New XmlDocument()
        document.Load(_layoutFile)
        Return document
    End Function

    Private Function ServerAssembly() As String
        ' Single() throws on zero files or on more than one, so every caller also checks that
        ' exactly one assembly sits on the server.
        Return Directory.GetFiles(_serverFolder).Single()
    End Function

    <Fact>
    Public Sub RegisteringWithBothAddsTheServersAssemblyAndTheProxyTypeToTheLayout()
        Assert.Equal({Registered}, Register("RegisterBothRadioButton"))

        ' GetAssemblyName reads the uploaded file's identity without loading it into the test
        ' process.
        Dim fullName As String = AssemblyName.GetAssemblyName(ServerAssembly()).FullName
        Assert.StartsWith("SharePointExport, ", fullName)
        ' The first registration copies the original layout to "Layout.xml (1)" before changing
        ' it, and the copy keeps the original text.
        Assert.Equal(EmptyLayout, File.ReadAllText(_layoutFile & " (1)"))
        ' The category is named after the toolkit and the activity after the export, both without
        ' the type's namespace.
        Dim activity As XmlElement = Layout().SelectSingleNode("/Layout/Toolbox/Category[@Name='Altador Toolkit']/Activity[@Name='SharePoint Export']")
        ' The Type attribute is an assembly-qualified name: the proxy's full type name, a comma,
        ' then the uploaded assembly's full name.
        Assert.Equal("SharePointExport.SharePointExport.SharePointExport.SharePointExportActivityProxy, " & fullName, activity.GetAttribute("Type"))
        ' With throwOnError set to True, Type.GetType throws if the stored name does not resolve,
        ' so this proves the attribute can be used to find the proxy type.
        Assert.Equal("SharePointExportActivityProxy", Type.GetType(activity.GetAttribute("Type"), True).Name)
        Assert.Equal("file:///" & ServerAssembly(), Layout().SelectSingleNode("/Layout/Assemblies/Assembly[FullName='" & fullName & "']/Location").InnerText)
    End Sub

    <Fact>
    Public Sub RegisteringAgainKeepsOneEntryOfEachAndAddsABackup()
        ' The first registration only sets up the state. Only the second one's messages are
        ' checked.
        Register("RegisterBothRadioButton")
        Assert.Equal({Registered}, Register("RegisterBothRadioButton"))

        ' Uploading again replaces the server file instead of adding a second one.
        Assert.Equal(1, Directory.GetFiles(_serverFolder).Length)
        ' One category, one activity and one assembly remain, so a second registration updates the
        ' existing entries instead of appending duplicates.
        Assert.Equal({1, 1, 1}, {Layout().SelectNodes("//Category").Count, Layout().SelectNodes("//Activity").Count, Layout().SelectNodes("//Assembly").Count})
        ' Each registration adds its own numbered backup, so the second one writes " (2)" beside
        ' the first.
        Assert.True(File.Exists(_layoutFile & " (2)"))
    End Sub

    <Fact>
    Public Sub RegisteringWithTheServerOnlyLeavesTheLayoutAlone()
        Assert.Equal({Registered}, Register("ServerOnlyRadioButton"))

        Assert.StartsWith("SharePointExport, ", AssemblyName.GetAssemblyName(ServerAssembly()).FullName)
        ' A server-only registration neither writes the layout nor makes a backup of it.
        Assert.Equal(EmptyLayout, File.ReadAllText(_layoutFile))
        Assert.False(File.Exists(_layoutFile & " (1)"))
    End Sub

    <Fact>
    Public Sub UpdatingTheDesignerOnlyNeedsTheAssemblyOnTheServer()
        ' A designer-only registration needs the assembly already on the server. Without it, the
        ' dialog reports the failure and the layout text stays as it was.
        Assert.Equal({"Unable to register activity. Unable to locate reference to assembly 'SharePointExport' in Workflow Server custom activity list."},
                     Register("DesignerOnlyRadioButton"))
        Assert.Equal(EmptyLayout, File.ReadAllText(_layoutFile))

        ' A server-only registration first puts the assembly on the server.
        Register("ServerOnlyRadioButton")
        ' The write time is recorded so the check below can show that the designer-only
        ' registration did not upload again.
        Dim uploaded As DateTime = File.GetLastWriteTimeUtc(ServerAssembly())
        Assert.Equal({Registered}, Register("DesignerOnlyRadioButton"))

        Assert.Equal(uploaded, File.GetLastWriteTimeUtc(ServerAssembly()))
        ' The layout points at the file that is already on the server.
        Assert.Equal("file:///" & ServerAssembly(), Layout().SelectSingleNode("/Layout/Assemblies/Assembly/Location").InnerText)
        Assert.Equal(1, Layout().SelectNodes("//Category/Activity").Count)
    End Sub

    <Fact>
    Public Sub ServerNameBoxControlsRegisterAndCancelCloses()
        Using dialog As New ActivityRegistrationDialog()
            dialog.Show()
            Dim box As TextBox = ModalDialogs.Find(Of TextBox)(dialog, "ServerNameTextBox")
            Dim register As Button = ModalDialogs.Find(Of Button)(dialog, "RegisterButton")

            ' An empty server name disables Register, and typing a name enables it again.
            box.Text = String.Empty
            Assert.False(register.Enabled)
            box.Text = "localhost"
            Assert.True(register.Enabled)
            ' Clearing the selection, then moving focus away and back, shows that entering the box
            ' selects its whole text.
            box.Select(0, 0)
            ModalDialogs.Find(Of Button)(dialog, "ExitButton").Focus()
            box.Focus()
            Assert.Equal("localhost", box.SelectedText)

            ' Exit closes and disposes the dialog. The Using block still disposes it if an assert
            ' throws first.
            ModalDialogs.Find(Of Button)(dialog, "ExitButton").PerformClick()
            Assert.True(dialog.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub FailuresAreShownInAMessage()
        ' No folder exists for "nowhere" under the server root, so the dialog reports that it
        ' cannot connect to that server.
        Assert.Equal({"Unable to register activity. Unable to connect to Workflow Server 'nowhere'."}, Register("ServerOnlyRadioButton", "nowhere"))

        ' This layout has no Toolbox section, so the layout update fails with the missing-section
        ' message.
        File.WriteAllText(_layoutFile, "<Layout><Assemblies /></Layout>")
        Assert.Equal({"Unable to register activity. Unable to update Workflow Designer layout file. The assemblies or toolbox section is missing."},
                     Register("RegisterBothRadioButton"))

        ' With the layout file gone, the message starts with the not-found text followed by the
        ' path, so only the prefix is compared.
        File.Delete(_layoutFile)
        Assert.StartsWith("Unable to register activity. Workflow Designer layout file not found at '", Register("RegisterBothRadioButton").Single())

        ' The activity assembly sits beside the program's assembly, and that is where a
        ' server-only registration looks for it.
        Dim assemblyFile As String = Path.Combine(Path.GetDirectoryName(GetType(ActivityRegistrationDialog).Assembly.Location), "SharePointExport.dll")
        File.Move(assemblyFile, assemblyFile & ".away")
        Try
            Assert.StartsWith("Unable to register activity. Workflow assembly not found at '", Register("ServerOnlyRadioButton").Single())
        Finally
            ' Finally moves the file back even when the assert fails, so later tests still find
            ' the assembly.
            File.Move(assemblyFile & ".away", assemblyFile)
        End Try
    End Sub

End Class
