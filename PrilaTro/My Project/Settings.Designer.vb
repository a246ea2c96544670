Option Strict On
Option Explicit On

' The program's user settings (My.Settings), as the settings designer writes them from Settings.settings.
Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property StatupTabPage() As Integer
            Get
                Return CType(Me("StatupTabPage"), Integer)
            End Get
            Set
                Me("StatupTabPage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property TreeAliasesString() As String
            Get
                Return CType(Me("TreeAliasesString"), String)
            End Get
            Set
                Me("TreeAliasesString") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UpgradeRequired() As Boolean
            Get
                Return CType(Me("UpgradeRequired"), Boolean)
            End Get
            Set
                Me("UpgradeRequired") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")> _
        Public Property TcpAddress() As String
            Get
                Return CType(Me("TcpAddress"), String)
            End Get
            Set
                Me("TcpAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property TcpPort() As String
            Get
                Return CType(Me("TcpPort"), String)
            End Get
            Set
                Me("TcpPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property RunCaptures() As String
            Get
                Return CType(Me("RunCaptures"), String)
            End Get
            Set
                Me("RunCaptures") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property OutData() As String
            Get
                Return CType(Me("OutData"), String)
            End Get
            Set
                Me("OutData") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property JoystickEnabled() As Boolean
            Get
                Return CType(Me("JoystickEnabled"), Boolean)
            End Get
            Set
                Me("JoystickEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property JoystickInvertX() As Boolean
            Get
                Return CType(Me("JoystickInvertX"), Boolean)
            End Get
            Set
                Me("JoystickInvertX") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property JoystickInvertY() As Boolean
            Get
                Return CType(Me("JoystickInvertY"), Boolean)
            End Get
            Set
                Me("JoystickInvertY") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property JoystickInvertRudder() As Boolean
            Get
                Return CType(Me("JoystickInvertRudder"), Boolean)
            End Get
            Set
                Me("JoystickInvertRudder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property JoystickInvertThrottle() As Boolean
            Get
                Return CType(Me("JoystickInvertThrottle"), Boolean)
            End Get
            Set
                Me("JoystickInvertThrottle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property JoystickButtonToOutC() As Boolean
            Get
                Return CType(Me("JoystickButtonToOutC"), Boolean)
            End Get
            Set
                Me("JoystickButtonToOutC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property JoystickSlider1() As Integer
            Get
                Return CType(Me("JoystickSlider1"), Integer)
            End Get
            Set
                Me("JoystickSlider1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property JoystickSlider2() As Integer
            Get
                Return CType(Me("JoystickSlider2"), Integer)
            End Get
            Set
                Me("JoystickSlider2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property IsMotorMute() As Boolean
            Get
                Return CType(Me("IsMotorMute"), Boolean)
            End Get
            Set
                Me("IsMotorMute") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DeviceUnlockKey() As String
            Get
                Return CType(Me("DeviceUnlockKey"), String)
            End Get
            Set
                Me("DeviceUnlockKey") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ConstantsList() As String
            Get
                Return CType(Me("ConstantsList"), String)
            End Get
            Set
                Me("ConstantsList") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ApplyDefaultConfig() As Boolean
            Get
                Return CType(Me("ApplyDefaultConfig"), Boolean)
            End Get
            Set
                Me("ApplyDefaultConfig") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DefaultRunConfig() As String
            Get
                Return CType(Me("DefaultRunConfig"), String)
            End Get
            Set
                Me("DefaultRunConfig") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DefaultDiagConfig() As String
            Get
                Return CType(Me("DefaultDiagConfig"), String)
            End Get
            Set
                Me("DefaultDiagConfig") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("%ApplicationPath%\DFULoader.exe")> _
        Public Property DFULoaderPath() As String
            Get
                Return CType(Me("DFULoaderPath"), String)
            End Get
            Set
                Me("DFULoaderPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ControllerAutoConfigure() As Boolean
            Get
                Return CType(Me("ControllerAutoConfigure"), Boolean)
            End Get
            Set
                Me("ControllerAutoConfigure") = value
            End Set
        End Property

    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.PrilaTro.My.MySettings
            Get
                Return Global.PrilaTro.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
