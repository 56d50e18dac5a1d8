Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The application settings: the connection strings of the code-page font index and of the
    ''' ATE font index that Fonts.FntMgr opens.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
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
End Namespace
