Imports System.Drawing
Imports Laserfiche.UI.EditPanel
Imports SharePointExport.SharePointExport.SharePointExport

''' <summary>
''' Temporary folders for one test, named by the environment variables the stand-ins read: the
''' account's application data (sites file, licence), the SharePoint site http://localhost/Team
''' with the library Documents and its folder Invoices, and a repository holding document 12
''' (two 40x20 pages, their text and an electronic file) and folder 5.
''' </summary>
Public MustInherit Class SharePointTestBase
    Implements IDisposable

    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "sp-tests-" & Path.GetRandomFileName())
    Private _host As Form

    Protected ReadOnly Property Library As String
        Get
            Return Path.Combine(Root, "sp", "localhost", "Team", "Documents")
        End Get
    End Property

    Protected ReadOnly Property Repository As String
        Get
            Return Path.Combine(Root, "repo")
        End Get
    End Property

    Public Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
        Environment.SetEnvironmentVariable("SHAREPOINT_ROOT", Path.Combine(Root, "sp"))
        Directory.CreateDirectory(Path.Combine(Library, "Invoices"))
        File.WriteAllLines(Path.Combine(Library, "fields.txt"), {
            "Title" & vbTab & "Title" & vbTab & "Text" & vbTab & "False" & vbTab & "False" & vbTab & "False",
            "Customer" & vbTab & "Customer" & vbTab & "Text" & vbTab & "False" & vbTab & "False" & vbTab & "False",
            "Amount" & vbTab & "Amount" & vbTab & "Number" & vbTab & "False" & vbTab & "False" & vbTab & "False",
            "Due" & vbTab & "DueDate" & vbTab & "DateTime" & vbTab & "False" & vbTab & "False" & vbTab & "False",
            "Created" & vbTab & "Created" & vbTab & "DateTime" & vbTab & "False" & vbTab & "True" & vbTab & "True"})
        Dim document As String = Path.Combine(Repository, "12")
        Directory.CreateDirectory(document)
        File.WriteAllLines(Path.Combine(document, "entry.txt"), {"Document", "Invoice 12"})
        For page As Integer = 1 To 2
            Using image As New Bitmap(40, 20)
                Graphics.FromImage(image).Clear(If(page = 1, Color.White, Color.Blue))
                image.Save(Path.Combine(document, "page" & page & ".png"), Imaging.ImageFormat.Png)
            End Using
        Next
        File.WriteAllText(Path.Combine(document, "page1.txt"), "Invoice twelve café")
        File.WriteAllText(Path.Combine(document, "page2.txt"), "page two")
        File.WriteAllText(Path.Combine(document, "electronic.docx"), "electronic file")
        Directory.CreateDirectory(Path.Combine(Repository, "5"))
        File.WriteAllLines(Path.Combine(Repository, "5", "entry.txt"), {"Folder", "Invoices"})
    End Sub

    ''' <summary>
    ''' The site http://localhost/Team, named Team, signed in as alice.
    ''' </summary>
    Protected Shared Function TeamSite(Optional ByVal name As String = "Team") As SharePointSite
        Return New SharePointSite With {.Name = name, .URL = Encryption.EncryptData("http://localhost/Team"),
            .AuthenticationMode = SharePointSite.LoginAuthenticationMode.Credentials,
            .UserName = Encryption.EncryptData("alice"), .Password = Encryption.EncryptData("secret")}
    End Function

    ''' <summary>
    ''' A proxy set up as the panels leave it: the Team site, the folder /Documents/Invoices, the
    ''' file name "Inv %(Id)" and a Customer field value "ACME %(Name)".
    ''' </summary>
    Protected Shared Function ConfiguredProxy() As SharePointExportActivityProxy
        Dim proxy As New SharePointExportActivityProxy()
        proxy.SharePointSite = ObjectSerializer.Serialize(TeamSite())
        proxy.Destination = ObjectSerializer.Serialize(New SharePointDestination("Documents", "/Documents/Invoices", "Inv %(Id)") With {.SiteName = "Team"})
        Dim fields As New FieldValueCollection From {New FieldValue("Customer", "Customer", "Text", "ACME %(Name)", True)}
        proxy.FieldValues = ObjectSerializer.Serialize(fields)
        Return proxy
    End Function

    ''' <summary>
    ''' Shows the proxy's edit panels as the designer stand-in binds them, and returns one of them.
    ''' </summary>
    Protected Function ShowPanel(Of T As EditPanelControlBase)(ByVal proxy As SharePointExportActivityProxy) As T
        Dim panels As List(Of EditPanelControlBase) = proxy.CreateEditPanels()
        _host = New Form With {.ShowInTaskbar = False, .Size = New Size(300, 900)}
        Dim pane As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown}
        pane.Controls.AddRange(panels.ToArray())
        _host.Controls.Add(pane)
        _host.Show()
        For Each panel As EditPanelControlBase In panels
            panel.NotifyPanelShown()
        Next
        Return panels.OfType(Of T)().Single()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If _host IsNot Nothing Then _host.Dispose()
        Directory.Delete(Root, True)
    End Sub

End Class
