Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("SharePointExport")> _
        Public ReadOnly Property AssemblyName() As String
            Get
                Return CType(Me("AssemblyName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("SharePoint Export")> _
        Public ReadOnly Property DisplayName() As String
            Get
                Return CType(Me("DisplayName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("/Workflow Designer")> _
        Public ReadOnly Property AppDataPartialPath() As String
            Get
                Return CType(Me("AppDataPartialPath"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Layout.xml")> _
        Public ReadOnly Property AppDataFileName() As String
            Get
                Return CType(Me("AppDataFileName"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("/Layout/Assemblies")> _
        Public ReadOnly Property AssembliesNode() As String
            Get
                Return CType(Me("AssembliesNode"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("/Layout/Toolbox")> _
        Public ReadOnly Property ToolboxNode() As String
            Get
                Return CType(Me("ToolboxNode"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Category[@Name='Altador Toolkit']")> _
        Public ReadOnly Property AltadorNode() As String
            Get
                Return CType(Me("AltadorNode"), String)
            End Get
        End Property

    End Class

End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ActivityRegistration.My.MySettings
            Get
                Return Global.ActivityRegistration.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
