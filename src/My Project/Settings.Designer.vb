Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("AutoTorrensModule.DataAccess.TorrensCertificateTESTProvider")>
        Public ReadOnly Property TorrensProvider() As String
            Get
                Return CType(Me("TorrensProvider"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("AutoTorrensModule.DataAccess.ValidationSqlProvider")>
        Public ReadOnly Property ValidationProvider() As String
            Get
                Return CType(Me("ValidationProvider"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("AutoTorrensModule.DataAccess.TorrensMemorialTESTProvider")>
        Public ReadOnly Property MemorialProvider() As String
            Get
                Return CType(Me("MemorialProvider"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("AutoTorrensModule.DataAccess.TorrensDocumentTESTProvider")>
        Public ReadOnly Property DocumentProvider() As String
            Get
                Return CType(Me("DocumentProvider"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("AutoTorrensModule.DataAccess.OptionsSqlProvider")>
        Public ReadOnly Property OptionsProvider() As String
            Get
                Return CType(Me("OptionsProvider"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("AutoTorrensModule.DataAccess.TorrensTransferTESTProvider")>
        Public ReadOnly Property TransfersProvider() As String
            Get
                Return CType(Me("TransfersProvider"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("AutoTorrensModule.DataAccess.EventLogSqlProvider")>
        Public ReadOnly Property EventsPrvoider() As String
            Get
                Return CType(Me("EventsPrvoider"), String)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Mono.Data.Sqlite")>
        Public Property DatabaseProvider() As String
            Get
                Return CType(Me("DatabaseProvider"), String)
            End Get
            Set(ByVal value As String)
                Me("DatabaseProvider") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=AutoTorrens.db;Version=3")>
        Public Property ConnectionString() As String
            Get
                Return CType(Me("ConnectionString"), String)
            End Get
            Set(ByVal value As String)
                Me("ConnectionString") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.AutoTorrensModule.My.MySettings
            Get
                Return Global.AutoTorrensModule.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
