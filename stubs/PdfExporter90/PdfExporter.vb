' Stand-in for the PDF exporter PdfExporter90 (a renderer that cannot be had here). It writes a
' small valid PDF with one page per document page, each showing the page image as a JPEG, and the
' document's name as the title when metadata is asked for. Layers and redaction options are
' carried: the stand-in repository has no annotations or redactions.
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports LFSO90Lib

Namespace PdfExporter90

    <Flags()>
    Public Enum DocumentLayers
        BaseImage = 1
        Annotations = 2
    End Enum

    Public Enum RedactionOptions
        Blackout
        Omit
    End Enum

    Public Enum MetaDataOptions
        All
    End Enum

    Public Class ExportOptions
        Friend Layers As DocumentLayers = DocumentLayers.BaseImage
        Friend Redactions As RedactionOptions = RedactionOptions.Blackout
        Friend IncludeMetadata As Boolean = False

        Public Sub SetLayers(ByVal layers As DocumentLayers)
            Me.Layers = layers
        End Sub

        Public Sub SetRedactionOption(ByVal redactions As RedactionOptions)
            Me.Redactions = redactions
        End Sub

        Public Sub SetMetadataOptions(ByVal metadata As MetaDataOptions)
            IncludeMetadata = True
        End Sub
    End Class

    Public Class PdfExporter

        Private _options As New ExportOptions()
        Private ReadOnly _pdf As New MemoryStream()
        Private ReadOnly _offsets As New List(Of Long)

        Public Sub SetOptions(ByVal options As ExportOptions)
            _options = options
        End Sub

        Public Function ExportPages(ByVal document As LFDocument) As Byte()
            Dim pageCount As Integer = document.Pages.Count
            ' Objects: 1 catalog, 2 page tree, 3 info, then page, image and content for each page.
            Write("%PDF-1.4" & vbLf)
            WriteObject("<< /Type /Catalog /Pages 2 0 R >>")
            Dim kids As New StringBuilder()
            For i As Integer = 0 To pageCount - 1
                kids.Append(4 + i * 3 & " 0 R ")
            Next
            WriteObject("<< /Type /Pages /Kids [" & kids.ToString() & "] /Count " & pageCount & " >>")
            Dim title As String = If(_options.IncludeMetadata, document.Name, String.Empty)
            WriteObject("<< /Title (" & title.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") >>")
            For i As Integer = 1 To pageCount
                Dim jpeg() As Byte
                Dim width, height As Integer
                Using image As New Bitmap(document.Pages.ImagePath(i)), stream As New MemoryStream()
                    width = image.Width
                    height = image.Height
                    image.Save(stream, Imaging.ImageFormat.Jpeg)
                    jpeg = stream.ToArray()
                End Using
                Dim number As Integer = _offsets.Count + 1
                WriteObject("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " & width & " " & height & "] /Resources << /XObject << /Im0 " &
                            (number + 1) & " 0 R >> >> /Contents " & (number + 2) & " 0 R >>")
                WriteObject("<< /Type /XObject /Subtype /Image /Width " & width & " /Height " & height &
                            " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " & jpeg.Length & " >>", jpeg)
                Dim content As String = "q " & width & " 0 0 " & height & " 0 0 cm /Im0 Do Q"
                WriteObject("<< /Length " & content.Length & " >>", Encoding.ASCII.GetBytes(content))
            Next
            Dim xref As Long = _pdf.Length
            Write("xref" & vbLf & "0 " & (_offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each offset As Long In _offsets
                Write(offset.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            Write("trailer" & vbLf & "<< /Size " & (_offsets.Count + 1) & " /Root 1 0 R /Info 3 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Return _pdf.ToArray()
        End Function

        Private Sub WriteObject(ByVal dictionary As String, Optional ByVal stream() As Byte = Nothing)
            _offsets.Add(_pdf.Length)
            Write(_offsets.Count & " 0 obj" & vbLf & dictionary & vbLf)
            If stream IsNot Nothing Then
                Write("stream" & vbLf)
                _pdf.Write(stream, 0, stream.Length)
                Write(vbLf & "endstream" & vbLf)
            End If
            Write("endobj" & vbLf)
        End Sub

        Private Sub Write(ByVal text As String)
            Dim bytes() As Byte = Encoding.ASCII.GetBytes(text)
            _pdf.Write(bytes, 0, bytes.Length)
        End Sub

    End Class

End Namespace
