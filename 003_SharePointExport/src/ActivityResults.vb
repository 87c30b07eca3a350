''' <summary>
''' What one run of the activity's module reports back to the activity.
''' </summary>
<Serializable()> _
Public Class ActivityResults

    ''' <summary>
    ''' Starts as False, so a run counts as failed until its module sets Success.
    ''' </summary>
    Private _success As Boolean = False
    ''' <summary>
    ''' The lists are created with the object and exposed as read-only properties. Callers add
    ''' messages to these same lists in place instead of replacing them.
    ''' </summary>
    Private _informationList As New List(Of String)
    Private _warningList As New List(Of String)
    Private _errorList As New List(Of String)

    Public Property Success() As Boolean
        Get
            Return _success
        End Get
        Set(ByVal value As Boolean)
            _success = value
        End Set
    End Property

    Public ReadOnly Property InformationList() As List(Of String)
        Get
            Return _informationList
        End Get
    End Property

    Public ReadOnly Property WarningList() As List(Of String)
        Get
            Return _warningList
        End Get
    End Property

    Public ReadOnly Property ErrorList() As List(Of String)
        Get
            Return _errorList
        End Get
    End Property

End Class
