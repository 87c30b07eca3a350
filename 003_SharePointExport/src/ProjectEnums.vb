''' <summary>
''' Enumerations shared by the designer panels and the activity.
''' </summary>
Public Class ProjectEnums

    ''' <summary>
    ''' What the upload does when the destination file already exists.
    ''' </summary>
    Public Enum FilenameOptionsEnum
        Overwrite
        OverwriteWarn
        ReportError
    End Enum

End Class
