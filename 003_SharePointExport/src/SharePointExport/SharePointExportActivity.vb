' Exports a Laserfiche document from a workflow to a SharePoint site in a chosen format. The
' activity class holds the site, destination, field values and export options as serialized
' values. SetTaskOptions resolves % tokens in the file name and field values, then copies all four
' values into the task options. The nested module's OnExecute reads them back under the same
' property-name constants, checks the license and that the starting entry is a document, then
' chooses a PDF, whole-document or per-page export from the format string. Every export uploads
' through the site object, and the collected messages return to ProcessResults, which sets Success
' and tracks each info, warning and error.
Imports Laserfiche.Custom.Activities
Imports LFSO90Lib
Imports System.IO
Imports LogicNP.CryptoLicensing
Imports PdfExporter90

Namespace SharePointExport
Public Class SharePointExportActivity
    Inherits CustomSingleEntryTaskActivity

#Region "Public Constants"

    ''' <summary>
    ''' These names are the keys shared by SetTaskOptions, which writes the values, and OnExecute,
    ''' which reads them. Changing a name is safe only because both sides use the same constant.
    ''' </summary>
    Protected Const SharePointSitePropertyName As String = "SharePointSite"
    Protected Const DestinationPropertyName As String = "Destination"
    Protected Const FieldValuesPropertyName As String = "FieldValues"
    Protected Const ExportOptionsPropertyName As String = "ExportOptions"
    Protected Const SuccessPropertyName As String = "Success"

#End Region

#Region "Constructor"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The shared constructor runs once, when the type is first used. It hooks AssemblyResolve so
    ''' that the licensing assembly can be found even when no copy sits beside this one.
    ''' </summary>
    Shared Sub New()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
    End Sub

    ''' <summary>
    ''' Handles only requests whose name contains the licensing assembly's name. It loads the bytes
    ''' of the first manifest resource whose name ends with that DLL's file name. For any other
    ''' request, or when no such resource exists, it returns Nothing, and the runtime goes on to its
    ''' normal resolution outcome.
    ''' </summary>
    Public Shared Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        If args.Name.Contains("LogicNP.CryptoLicensing") Then
            Dim resourceName As String
            For Each resourceName In System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceNames()
                If resourceName.EndsWith("LogicNP.CryptoLicensing.dll") Then
                    Dim resourceStream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
                    Dim assemblyData(CInt(resourceStream.Length)) As Byte
                    resourceStream.Read(assemblyData, 0, assemblyData.Length)
                    Return System.Reflection.Assembly.Load(assemblyData)
                End If
            Next
        End If
        Return Nothing
    End Function

#End Region

#Region "Private Members"

    ''' <summary>
    ''' The four settings hold serialized text rather than objects, and each starts as an empty
    ''' string. Success stays False until ProcessResults copies the module's outcome into it.
    ''' </summary>
    Private _sharePointSite As Object = String.Empty
    Private _destination As Object = String.Empty
    Private _fieldValues As Object = String.Empty
    Private _exportOptions As Object = String.Empty
    Private _success As Boolean = False
    Private _licenseDialog As Object = Nothing

#End Region

#Region "Public Properties"

    Public Property SharePointSite() As Object
        Get
            Return _sharePointSite
        End Get
        Set(ByVal value As Object)
            _sharePointSite = value
        End Set
    End Property

    Public Property Destination() As Object
        Get
            Return _destination
        End Get
        Set(ByVal value As Object)
            _destination = value
        End Set
    End Property

    Public Property FieldValues() As Object
        Get
            Return _fieldValues
        End Get
        Set(ByVal value As Object)
            _fieldValues = value
        End Set
    End Property

    Public Property ExportOptions() As Object
        Get
            Return _exportOptions
        End Get
        Set(ByVal value As Object)
            _exportOptions = value
        End Set
    End Property

    Public Property Success() As Boolean
        Get
            Return _success
        End Get
        Set(ByVal value As Boolean)
            _success = value
        End Set
    End Property

    Public Property LicenseDialog() As Object
        Get
            Return _licenseDialog
        End Get
        Set(ByVal value As Object)
            _licenseDialog = value
        End Set
    End Property

#End Region

#Region "CustomTaskActivityBase abstract and virtual members"

    ''' <summary>
    ''' Points the base class at the nested module type, whose OnExecute performs the export.
    ''' </summary>
    Public Overrides ReadOnly Property TaskModuleType() As System.Type
        Get
            Return GetType(SharePointExportActivityModule)
        End Get
    End Property

    Protected Overrides ReadOnly Property IsLongRunning() As Boolean
        Get
            Return MyBase.IsLongRunning
        End Get
    End Property

    Protected Overrides Sub SetTaskOptions(ByVal executionContext As System.Workflow.ComponentModel.ActivityExecutionContext, ByVal options As CustomTaskOptions)
        Dim siteDestination As SharePointDestination
        ' Destination holds serialized text, so it is deserialized here, edited, and serialized
        ' again below.
        siteDestination = ObjectSerializer.Deserialize(Of SharePointDestination)(Me.Destination)

        ' Tokens are resolved only when a percent sign appears, so plain names skip the resolver
        ' call.
        If siteDestination.Filename.Contains("%") Then
            siteDestination.Filename = MyBase.ResolveTokensInText(executionContext, siteDestination.Filename)
        End If

        ' Writes the resolved name back into the activity property itself, so after this call the
        ' property no longer holds the token text.
        Me.Destination = ObjectSerializer.Serialize(siteDestination)

        Dim fieldValueList As FieldValueCollection
        fieldValueList = ObjectSerializer.Deserialize(Of FieldValueCollection)(Me.FieldValues)

        For Each currentValue As FieldValue In fieldValueList
            ' Each field value is checked and resolved on its own. Values without a percent sign
            ' pass through unchanged.
            If currentValue.Value.Contains("%") Then
                currentValue.Value = MyBase.ResolveTokensInText(executionContext, currentValue.Value)
            End If
        Next
        Me.FieldValues = ObjectSerializer.Serialize(fieldValueList)

        ' SharePointSite and ExportOptions are forwarded exactly as configured. Only Destination
        ' and FieldValues pass through token resolution.
        options.SetProperty(SharePointSitePropertyName, Me.SharePointSite)
        options.SetProperty(DestinationPropertyName, Me.Destination)
        options.SetProperty(FieldValuesPropertyName, Me.FieldValues)
        options.SetProperty(ExportOptionsPropertyName, Me.ExportOptions)
    End Sub

    Protected Overrides Sub ProcessResults(ByVal executionContext As System.Workflow.ComponentModel.ActivityExecutionContext, ByVal results As CustomTaskResults)
        ' OnExecute adds a single ActivityResults per run, so only the first result is read here.
        Dim firstResult As ActivityResults = results.GetFirstResult(Of ActivityResults)()
        Success = firstResult.Success

        ' Messages are replayed into the workflow's tracking in this order: information, then
        ' warnings, then errors.
        For Each info In firstResult.InformationList
            Me.TrackInformation(info)
        Next

        For Each warning In firstResult.WarningList
            Me.TrackWarning(warning)
        Next

        For Each errorMessage In firstResult.ErrorList
            Me.TrackError(errorMessage)
        Next
    End Sub

#End Region

#Region "Execution Module"

    Public Class SharePointExportActivityModule
        Inherits CustomTaskModuleBase

        Protected Overrides Sub OnExecute(ByVal options As CustomTaskOptions, ByVal results As System.Collections.Generic.List(Of Object))
            Dim taskResults As New ActivityResults

            ' The Using block closes the connection even when an exception is caught. The results
            ' object is still added after the block, so a failed run reports its errors rather
            ' than throwing.
            Using connection As ConnectionWrapper = OpenConnection90(options.AuthenticationInformation)
                Try
                    Dim license As CryptoLicense = ActivityLicense.CreateLicense

                    Dim database As ILFDatabase = connection.Database
                    Dim siteDestination As SharePointDestination
                    Dim selectedSite As SharePointSite
                    Dim exportSettings As ExportOptions
                    Dim fieldValueList As FieldValueCollection

                    selectedSite = ObjectSerializer.Deserialize(Of SharePointSite)(options.GetProperty(SharePointSitePropertyName))
                    siteDestination = ObjectSerializer.Deserialize(Of SharePointDestination)(options.GetProperty(Of String)(DestinationPropertyName))
                    fieldValueList = ObjectSerializer.Deserialize(Of FieldValueCollection)(options.GetProperty(FieldValuesPropertyName))
                    exportSettings = ObjectSerializer.Deserialize(Of ExportOptions)(options.GetProperty(ExportOptionsPropertyName))

                    ' The license check comes before the entry-type check. Either failure throws
                    ' here, the catch below turns the message into an error entry, and no export
                    ' is attempted.
                    If Not license.Status = LicenseStatus.Valid Then
                        Throw New Exception("This activity is not licensed or the evaluation period is over.")
                    ElseIf database.GetEntryByID(options.PrimaryEntry.Id).EntryType <> Entry_Type.ETDocument Then
                        Throw New Exception("Starting entry must be a document.")
                    End If

                    ' Fetches the same entry a second time and treats it as an LFDocument, which
                    ' is valid only because the check above has already confirmed that it is a
                    ' document.
                    Dim docX As LFDocument = database.GetEntryByID(options.PrimaryEntry.Id)

                    ' Strips every character that is invalid in a file name from the resolved
                    ' name. On Windows, for example, "Q3/Report?" becomes "Q3Report". The
                    ' extension is added after this step, so its dot survives.
                    For Each InvalidFileNameChar As Char In Path.GetInvalidFileNameChars
                        siteDestination.Filename = siteDestination.Filename.Replace(InvalidFileNameChar, "")
                    Next

                    ' The format string must match one of these labels exactly. Any other value
                    ' exports nothing and adds no error, so Success still comes out True.
                    Select Case exportSettings.Format

                        Case Is = "PDF (color/grayscale)"
                            ExportPDF(docX, selectedSite, siteDestination, fieldValueList, ".pdf", exportSettings, taskResults)

                        Case Is = "TIFF Group IV (B&W only)"
                            ExportDocument(docX, selectedSite, siteDestination, fieldValueList, ".tif", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_TIFFG4, exportSettings, taskResults)

                        Case Is = "TIFF JPEG (color/grayscale)"
                            ExportDocument(docX, selectedSite, siteDestination, fieldValueList, ".tif", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_TIFFJPEG, exportSettings, taskResults)

                        Case Is = "TIFF-LZW (color/grayscale)"
                            ExportDocument(docX, selectedSite, siteDestination, fieldValueList, ".tif", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_TIFFLZW, exportSettings, taskResults)

                        Case Is = "BMP (color/grayscale)"
                            ExportPages(docX, selectedSite, siteDestination, fieldValueList, ".bmp", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_BMP, exportSettings, taskResults)

                        Case Is = "JPEG (color/grayscale)"
                            ExportPages(docX, selectedSite, siteDestination, fieldValueList, ".jpg", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_JPEG, exportSettings, taskResults)

                        Case Is = "PNG (color/grayscale)"
                            ExportPages(docX, selectedSite, siteDestination, fieldValueList, ".png", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_PNG, exportSettings, taskResults)

                        Case Is = "Text"
                            ExportDocument(docX, selectedSite, siteDestination, fieldValueList, ".txt", DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_TEXT, exportSettings, taskResults)

                        Case Is = "Electronic Document"
                            ' A document with no electronic file (size 0) records an error and is
                            ' not uploaded. Otherwise the file's own extension is used, so an
                            ' extension "docx" gives ".docx".
                            If (docX.ElectFileSize = 0) Then
                                taskResults.ErrorList.Add("Document '" & docX.Name & "' does not have a electronic document associated with it.")
                            Else
                                ExportDocument(docX, selectedSite, siteDestination, fieldValueList, "." & docX.ElectFile.Extension, DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_ELECTRONICFILE, exportSettings, taskResults)
                            End If

                    End Select

                    license.Dispose()
                    docX.Dispose()

                Catch ex As Exception
                    ' Records the messages of the whole exception chain, not only the outermost
                    ' one.
                    taskResults.ErrorList.Add(Me.GetInnerException(ex))
                End Try
            End Using

            ' Success depends only on errors. Warnings and information messages never make a run
            ' fail.
            taskResults.Success = (taskResults.ErrorList.Count = 0)
            results.Add(taskResults)
        End Sub

        ''' <summary>
        ''' Walks from the outer exception inward and puts each message on its own line. An outer
        ''' "A" wrapping an inner "B" yields "A", newline, "B", newline. A Nothing argument yields
        ''' an empty string.
        ''' </summary>
        Private Function GetInnerException(ByVal ex As Exception) As String
            Dim message As String = String.Empty
            While Not ex Is Nothing
                message = message & ex.Message & Environment.NewLine
                ex = ex.InnerException
            End While
            Return message
        End Function

        Private Sub ExportDocument(ByVal docX As LFDocument, ByVal selectedSite As SharePointSite, ByVal siteDestination As SharePointDestination, ByVal fieldValueList As FieldValueCollection, ByVal extension As String, ByVal format As DocumentProcessor90.Document_Format, ByVal exportSettings As ExportOptions, ByRef taskResults As ActivityResults)
            ' Failures here are caught and recorded with this function's name as a prefix, not
            ' rethrown. OnExecute therefore carries on past the export call.
            Try
                Dim expCtl As DocumentProcessor90.DocumentExporter = New DocumentProcessor90.DocumentExporter()
                expCtl.Annotate = exportSettings.IncludeAnnotations
                expCtl.IncludeStickyNotes = exportSettings.IncludeStickyNotes
                expCtl.BlackoutRedactions = exportSettings.BlackoutRedactions
                expCtl.Scale = exportSettings.ImageScale

                ' Maps the rotation label onto the exporter's enum. Any unrecognised label falls
                ' back to no rotation.
                Select Case exportSettings.ImageRotation
                    Case Is = "No rotation"
                        expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
                    Case Is = "90 degrees"
                        expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_90
                    Case Is = "180 degrees"
                        expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_180
                    Case Is = "270 degrees"
                        expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_270
                    Case Else
                        expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
                End Select

                expCtl.Format = format
                expCtl.SourceDocument = docX

                ' The extension is appended to the destination object's name just before the
                ' upload.
                siteDestination.Filename &= extension

                ' The text export is converted to bytes as UTF-8.
                If format = DocumentProcessor90.Document_Format.DOCUMENT_FORMAT_TEXT Then
                    ' The Text format's Export result goes through UTF8.GetBytes before it is
                    ' uploaded.
                    selectedSite.UploadDocumentContentStream(siteDestination, System.Text.Encoding.UTF8.GetBytes(expCtl.Export), fieldValueList, taskResults)
                Else
                    ' For every other format, the Export result is passed to the upload unchanged.
                    selectedSite.UploadDocumentContentStream(siteDestination, expCtl.Export, fieldValueList, taskResults)
                End If

                expCtl = Nothing
            Catch ex As Exception
                taskResults.ErrorList.Add("Error in ExportDocument function. " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Only the annotation and redaction settings reach the PDF exporter. Sticky notes, scale
        ''' and rotation from the export settings are not applied on this path.
        ''' </summary>
        Private Sub ExportPDF(ByVal docX As LFDocument, ByVal selectedSite As SharePointSite, ByVal siteDestination As SharePointDestination, ByVal fieldValueList As FieldValueCollection, ByVal extension As String, ByVal exportSettings As ExportOptions, ByRef taskResults As ActivityResults)
            Try
                Dim expCtl As New PdfExporter90.PdfExporter
                Dim opts As New PdfExporter90.ExportOptions()
                ' The layer value is the base image plus, when annotations are included, the
                ' annotations layer. Adding 0 leaves the base image alone.
                opts.SetLayers(PdfExporter90.DocumentLayers.BaseImage + IIf(exportSettings.IncludeAnnotations, PdfExporter90.DocumentLayers.Annotations, 0))
                ' When blackout is off, redacted areas use the Omit option instead.
                opts.SetRedactionOption(IIf(exportSettings.BlackoutRedactions, PdfExporter90.RedactionOptions.Blackout, PdfExporter90.RedactionOptions.Omit))
                ' All metadata options are always requested for the PDF output.
                opts.SetMetadataOptions(PdfExporter90.MetaDataOptions.All)
                expCtl.SetOptions(opts)

                siteDestination.Filename = siteDestination.Filename & extension

                ' The whole document is exported in one call and uploaded as a single file.
                selectedSite.UploadDocumentContentStream(siteDestination, expCtl.ExportPages(docX), fieldValueList, taskResults)
            Catch ex As Exception
                taskResults.ErrorList.Add("Error in ExportPdf function. " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Uploads each page of the document as a separate file in the same library and folder.
        ''' </summary>
        Private Sub ExportPages(ByVal docX As LFDocument, ByVal selectedSite As SharePointSite, ByVal siteDestination As SharePointDestination, ByVal fieldValueList As FieldValueCollection, ByVal extension As String, ByVal format As DocumentProcessor90.Document_Format, ByVal exportSettings As ExportOptions, ByRef taskResults As ActivityResults)
            Try
                Dim pagesX As LFDocumentPages = docX.Pages
                Dim pageCount As Integer = pagesX.Count

                ' Pages are indexed from 1. With the name "Invoice", ".png" and three pages, the
                ' uploads are named "Invoice.png", "Invoice, Page 2.png" and "Invoice, Page
                ' 3.png". A document with no pages uploads nothing and records no error.
                For i As Integer = 1 To pageCount
                    ' A new exporter is built for each page, so no settings or source pages carry
                    ' over from the previous iteration.
                    Dim expCtl As DocumentProcessor90.DocumentExporter = New DocumentProcessor90.DocumentExporter()

                    Dim pageOutput As SharePointDestination
                    If i = 1 Then
                        pageOutput = New SharePointDestination(siteDestination.LibraryName, siteDestination.FolderName, siteDestination.Filename & extension)
                    Else
                        pageOutput = New SharePointDestination(siteDestination.LibraryName, siteDestination.FolderName, siteDestination.Filename & ", Page " & i.ToString & extension)
                    End If
                    ' Each page follows the destination's if-the-file-exists choice.
                    pageOutput.SiteName = siteDestination.SiteName
                    pageOutput.FilenameOptions = siteDestination.FilenameOptions

                    expCtl.Annotate = exportSettings.IncludeAnnotations
                    expCtl.IncludeStickyNotes = exportSettings.IncludeStickyNotes
                    expCtl.BlackoutRedactions = exportSettings.BlackoutRedactions
                    expCtl.Scale = exportSettings.ImageScale

                    Select Case exportSettings.ImageRotation
                        Case Is = "No rotation"
                            expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
                        Case Is = "90 degrees"
                            expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_90
                        Case Is = "180 degrees"
                            expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_180
                        Case Is = "270 degrees"
                            expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_270
                        Case Else
                            expCtl.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
                    End Select

                    expCtl.Format = format
                    ' Clears every mark before marking page i, so the exporter receives exactly
                    ' one page. Without the clear, marks from earlier iterations would still be
                    ' set.
                    pagesX.UnmarkAllPages()
                    pagesX.MarkPageByIndex(i)
                    expCtl.AddSourcePages(pagesX)

                    ' Each page is uploaded as soon as it is exported. An exception on any page
                    ' ends the loop there, and the pages already sent are not undone here.
                    selectedSite.UploadDocumentContentStream(pageOutput, expCtl.Export, fieldValueList, taskResults)

                    pageOutput = Nothing
                    expCtl = Nothing
                Next
            Catch ex As Exception
                taskResults.ErrorList.Add("Error in ExportPages function. " & ex.Message)
            End Try
        End Sub

    End Class

#End Region

End Class
End Namespace
