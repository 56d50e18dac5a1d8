Namespace My

    ''' <summary>
    ''' The editor's application settings: the connection strings of the code-page font index and
    ''' of the ANSI font index (|DataDirectory| is the program folder).
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\CodePageFonts\CodePageFontsIndex.sdf")>
        Public ReadOnly Property ATE_CodePageFontsIndexConnectionString() As String
            Get
                Return CType(Me("ATE_CodePageFontsIndexConnectionString"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\ANSIFonts\ATE-FontIndex.sdf")>
        Public ReadOnly Property ATE_FontIndexConnectionString() As String
            Get
                Return CType(Me("ATE_FontIndexConnectionString"), String)
            End Get
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.ANSI_Editor.My.MySettings
            Get
                Return Global.ANSI_Editor.My.MySettings.Default
            End Get
        End Property

    End Module
End Namespace
