Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The program's settings from QUAVOVIK.exe.config (App.config).
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' The database: the SQL Server stand-in on this machine.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14330;Initial Catalog=quavovik;User ID=quavovik;Password=quavovik")>
        Public ReadOnly Property ConnectionString() As String
            Get
                Return CType(Me("ConnectionString"), String)
            End Get
        End Property
        ''' <summary>
        ''' Days before its Termin from which a temporary permission counts as due soon.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("7")>
        Public ReadOnly Property Tage() As Integer
            Get
                Return CType(Me("Tage"), Integer)
            End Get
        End Property

        ''' <summary>
        ''' Text colour of a valid temporary permission (HTML colour).
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("#006400")>
        Public ReadOnly Property Foreground_gueltig() As String
            Get
                Return CType(Me("Foreground_gueltig"), String)
            End Get
        End Property

        ''' <summary>
        ''' Text colour of a temporary permission due within Tage days.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("#000000")>
        Public ReadOnly Property Foreground_vor_ablauf() As String
            Get
                Return CType(Me("Foreground_vor_ablauf"), String)
            End Get
        End Property

        ''' <summary>
        ''' Background of a temporary permission due within Tage days.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("#FFFF99")>
        Public ReadOnly Property Background_vor_ablauf() As String
            Get
                Return CType(Me("Background_vor_ablauf"), String)
            End Get
        End Property

        ''' <summary>
        ''' Text colour of an expired temporary permission.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("#FFFFFF")>
        Public ReadOnly Property Foreground_abgelaufen() As String
            Get
                Return CType(Me("Foreground_abgelaufen"), String)
            End Get
        End Property

        ''' <summary>
        ''' Background of an expired temporary permission.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("#CC3333")>
        Public ReadOnly Property Background_abgelaufen() As String
            Get
                Return CType(Me("Background_abgelaufen"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.QUAVOVIK.My.MySettings
            Get
                Return Global.QUAVOVIK.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
