Imports System.Drawing
Imports System.Reflection
Imports LFSO90Lib
Imports SharePointExport.SharePointExport
Imports SharePointExport.SharePointExport.SharePointExport

''' <summary>
''' The activity's run. The licence is never valid here, so the run stops at its check;
''' the export and upload steps behind it are started directly.
''' </summary>
Public Class ServerTests
    Inherits SharePointTestBase

    Private ReadOnly _fields As New FieldValueCollection From {
        New FieldValue("Customer", "Customer", "Text", "ACME", True),
        New FieldValue("Amount", "Amount", "Number", "12.5", True),
        New FieldValue("Due", "DueDate", "DateTime", String.Empty, True)}

    Private Function Invoices(ByVal name As String) As String
        Return Path.Combine(Library, "Invoices", name)
    End Function

    Private Shared Function Target(Optional ByVal options As ProjectEnums.FilenameOptionsEnum = ProjectEnums.FilenameOptionsEnum.Overwrite) As SharePointDestination
        Return New SharePointDestination("Documents", "/Documents/Invoices", "Inv") With {.SiteName = "Team", .FilenameOptions = options}
    End Function

    ''' <summary>
    ''' Starts one of the module's export steps, as OnExecute would behind the licence check.
    ''' </summary>
    Private Function Export(ByVal stepName As String, ByVal extension As String, ByVal format As DocumentProcessor90.Document_Format,
                            ByVal settings As ExportOptions, Optional ByVal destination As SharePointDestination = Nothing) As ActivityResults
        ' Document 12 is the one the base class builds: two 40x20 pages, a text file for each page
        ' and an electronic file.
        Dim document As LFDocument = New LFDatabase(Repository).GetEntryByID(12)
        ' The order must match the step's parameter list: document, site, destination, fields,
        ' extension, then (except for ExportPDF) format, then settings and results; the default
        ' destination is Target(), which overwrites.
        Dim arguments As New List(Of Object) From {document, TeamSite(), If(destination, Target()), _fields, extension}
        ' ExportPDF has no format parameter. A missing or extra element changes the count, and
        ' MethodInfo.Invoke throws when the count does not match.
        If stepName <> "ExportPDF" Then arguments.Add(format)
        arguments.AddRange({settings, New ActivityResults()})
        ' The result is read back from this array rather than from a kept reference, so it is also
        ' right if the step takes the results ByRef, because Invoke copies ByRef values back into
        ' the array.
        Dim values() As Object = arguments.ToArray()
        ' The steps are non-public instance methods. A misspelt step name makes GetMethod return
        ' Nothing, and the Invoke call then fails with a NullReferenceException.
        GetType(SharePointExportActivity.SharePointExportActivityModule).GetMethod(stepName, BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(New SharePointExportActivity.SharePointExportActivityModule(), values)
        Return CType(values.Last(), ActivityResults)
    End Function

    <Fact>
    Public Sub RunResolvesTokensAndStopsAtTheLicenceCheck()
        ' The proxy goes through Save and Load before publishing, so the check covers the settings
        ' as they come back from the workflow file.
        Dim workflowFile As String = Path.Combine(Root, "workflow.xml")
        ConfiguredProxy().Save(workflowFile)
        Dim proxy As New SharePointExportActivityProxy()
        proxy.Load(workflowFile)
        Dim activity As SharePointExportActivity = CType(proxy.PublishActivity(), SharePointExportActivity)

        Dim messages As List(Of String) = activity.Run(Repository, 12)

        ' The licence error is the only message, which shows the run stopped at the licence check.
        Assert.Equal({"Error: This activity is not licensed or the evaluation period is over." & Environment.NewLine}, messages)
        Assert.False(activity.Success)
        ' The tokens were resolved before the check stopped the run: "Inv %(Id)" became "Inv 12",
        ' and "ACME %(Name)" became "ACME Invoice 12" from the name in entry.txt.
        Assert.Equal("Inv 12", ObjectSerializer.Deserialize(Of SharePointDestination)(CStr(activity.Destination)).Filename)
        Assert.Equal("ACME Invoice 12", ObjectSerializer.Deserialize(Of FieldValueCollection)(CStr(activity.FieldValues))(0).Value)
        ' Nothing reached the library, so the export steps never ran.
        Assert.Empty(Directory.GetFiles(Path.Combine(Library, "Invoices")))
    End Sub

    <Fact>
    Public Sub PdfIsUploadedWithTheFieldValues()
        ' The format argument is Nothing, and Export does not pass it for ExportPDF.
        Dim results As ActivityResults = Export("ExportPDF", ".pdf", Nothing, New ExportOptions())

        Assert.Empty(results.ErrorList)
        Dim pdf As String = File.ReadAllText(Invoices("Inv.pdf"))
        Assert.StartsWith("%PDF-1.4", pdf)
        ' "/Count 2" matches document 12's two pages.
        Assert.Contains("/Count 2", pdf)
        ' Each field is written as its second name, "=" and its value, in collection order, so the
        ' empty Due value gives "DueDate=".
        Assert.Equal({"Customer=ACME", "Amount=12.5", "DueDate="}, File.ReadAllLines(Invoices("Inv.pdf.fields.txt")))
    End Sub

    <Fact>
    Public Sub DocumentFormatsAreUploadedAsOneFile()
        Dim textResults As ActivityResults = Export("ExportDocument", ".txt", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_TEXT, New ExportOptions())
        Dim tiffResults As ActivityResults = Export("ExportDocument", ".tif", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_TIFFLZW, New ExportOptions())

        Assert.Empty(textResults.ErrorList.Concat(tiffResults.ErrorList))
        ' The text export joins the two pages' texts with a line break: "Invoice twelve café" and
        ' "page two".
        Assert.Equal("Invoice twelve café" & Environment.NewLine & "page two", File.ReadAllText(Invoices("Inv.txt")))
        ' Only the first three bytes are compared, not the image itself.
        Assert.Equal({73, 73, 42}, File.ReadAllBytes(Invoices("Inv.tif")).Take(3).Select(Function(b) CInt(b)))
    End Sub

    <Fact>
    Public Sub PagesAreUploadedOneFileEachAndFollowTheIfExistsChoice()
        ' The expected 10x20 size comes from rotating the 40x20 pages to 20x40 and then halving
        ' each side.
        Dim settings As New ExportOptions With {.Format = "PNG (color/grayscale)", .ImageRotation = "90 degrees", .ImageScale = 5000}

        Dim first As ActivityResults = Export("ExportPages", ".png", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_PNG, settings)
        ' The second run uses ReportError against the files the first run just wrote, so each page
        ' should give one error.
        Dim again As ActivityResults = Export("ExportPages", ".png", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_PNG, settings,
                                              Target(ProjectEnums.FilenameOptionsEnum.ReportError))

        Assert.Empty(first.ErrorList)
        ' The first page keeps the plain file name, and later pages get ", Page n" added before
        ' the extension.
        For Each name As String In {"Inv.png", "Inv, Page 2.png"}
            Using image As Image = Image.FromFile(Invoices(name))
                Assert.Equal(New Size(10, 20), image.Size)
            End Using
        Next
        ' The error paths are built as /site/folder/file.
        Assert.Equal({"File '/Team/Documents/Invoices/Inv.png' already exists.", "File '/Team/Documents/Invoices/Inv, Page 2.png' already exists."}, again.ErrorList)
    End Sub

    ''' <summary>
    ''' Each row gives the option, the content left in the file, and the warning and error counts:
    ''' Overwrite replaces the file silently, OverwriteWarn replaces it and warns once, and
    ''' ReportError keeps the old content and records one error.
    ''' </summary>
    <Theory>
    <InlineData(ProjectEnums.FilenameOptionsEnum.Overwrite, "new", 0, 0)>
    <InlineData(ProjectEnums.FilenameOptionsEnum.OverwriteWarn, "new", 1, 0)>
    <InlineData(ProjectEnums.FilenameOptionsEnum.ReportError, "old", 0, 1)>
    Public Sub UploadFollowsTheIfExistsChoice(ByVal options As ProjectEnums.FilenameOptionsEnum, ByVal kept As String, ByVal warnings As Integer, ByVal errors As Integer)
        ' The file is named "Inv" with no extension, because UploadDocumentContentStream stores
        ' the destination's file name as it is.
        File.WriteAllText(Invoices("Inv"), "old")
        Dim results As New ActivityResults()

        TeamSite().UploadDocumentContentStream(Target(options), System.Text.Encoding.ASCII.GetBytes("new"), _fields, results)

        Assert.Equal(kept, File.ReadAllText(Invoices("Inv")))
        ' Both counts are checked in one assertion, so a failure shows the pair.
        Assert.Equal({warnings, errors}, {results.WarningList.Count, results.ErrorList.Count})
    End Sub

    <Fact>
    Public Sub UploadFailuresAreRecordedAndUploadNothing()
        Dim results As New ActivityResults()
        Dim badNumber As New FieldValueCollection From {New FieldValue("Amount", "Amount", "Number", "twelve", True)}

        ' The library "Missing" is not in the site, so the upload is refused.
        TeamSite().UploadDocumentContentStream(New SharePointDestination("Missing", "/Missing", "Inv"), {1}, _fields, results)
        ' "twelve" is not a valid value for a Number field.
        TeamSite().UploadDocumentContentStream(Target(), {1}, badNumber, results)

        ' The same results object collects the errors from both calls.
        Assert.Equal(2, results.ErrorList.Count)
        Assert.Contains("List 'Missing' does not exist", results.ErrorList(0))
        ' The bad field value stops the whole upload, not just that field, so no file is written.
        Assert.False(File.Exists(Invoices("Inv")))
    End Sub

End Class
