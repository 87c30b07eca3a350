''' <summary>
''' How the document is exported. Format and ImageRotation hold the display text of the
''' ExportOptionsControl lists; ImageScale is 10000 for 100%.
''' </summary>
<Serializable()> _
Public Class ExportOptions

    ''' <summary>
    ''' A fresh activity exports as colour PDF. This text has to match an item in the format list,
    ''' which stores its display text.
    ''' </summary>
    Private _format As String = "PDF (color/grayscale)"
    ''' <summary>
    ''' Annotations, sticky notes and redaction blackout are all off by default.
    ''' </summary>
    Private _includeAnnotations As Boolean = False
    Private _includeStickyNotes As Boolean = False
    Private _blackoutRedactions As Boolean = False
    ''' <summary>
    ''' Stored as the rotation list's display text, so it must match one of that list's items
    ''' exactly.
    ''' </summary>
    Private _imageRotation As String = "No rotation"
    ''' <summary>
    ''' The scale is 10000 for 100%. For example, the designer shows 7500 as "75%" and stores 5000
    ''' when its scale trackbar is at 10.
    ''' </summary>
    Private _imageScale As Integer = 10000

#Region " Properties "

    Public Property Format() As String
        Get
            Return _format
        End Get
        Set(ByVal value As String)
            _format = value
        End Set
    End Property

    Public Property IncludeAnnotations() As Boolean
        Get
            Return _includeAnnotations
        End Get
        Set(ByVal value As Boolean)
            _includeAnnotations = value
        End Set
    End Property

    Public Property IncludeStickyNotes() As Boolean
        Get
            Return _includeStickyNotes
        End Get
        Set(ByVal value As Boolean)
            _includeStickyNotes = value
        End Set
    End Property

    Public Property BlackoutRedactions() As Boolean
        Get
            Return _blackoutRedactions
        End Get
        Set(ByVal value As Boolean)
            _blackoutRedactions = value
        End Set
    End Property

    Public Property ImageRotation() As String
        Get
            Return _imageRotation
        End Get
        Set(ByVal value As String)
            _imageRotation = value
        End Set
    End Property

    Public Property ImageScale() As Integer
        Get
            Return _imageScale
        End Get
        Set(ByVal value As Integer)
            _imageScale = value
        End Set
    End Property

#End Region

End Class
