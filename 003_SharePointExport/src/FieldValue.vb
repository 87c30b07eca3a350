''' <summary>
''' A library field and the value written to it on upload. Type is the field's SharePoint type
''' name, e.g. "Text", "Number" or "DateTime".
''' </summary>
<Serializable()> _
Public Class FieldValue

    Private _name As String
    Private _internalName As String
    Private _type As String
    Private _value As String
    Private _selected As Boolean

    Public Sub New(ByVal name As String, ByVal internalName As String, ByVal type As String, ByVal value As String, ByVal selected As Boolean)
        _name = name
        _internalName = internalName
        _type = type
        _value = value
        _selected = selected
    End Sub

#Region " Properties "

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property InternalName() As String
        Get
            Return _internalName
        End Get
        Set(ByVal value As String)
            _internalName = value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' The field values kept in the activity's FieldValues property.
''' </summary>
<Serializable()> _
Public Class FieldValueCollection
    Inherits List(Of FieldValue)

End Class
