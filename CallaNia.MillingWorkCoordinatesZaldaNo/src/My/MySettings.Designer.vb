Option Strict On
Option Explicit On

Namespace My

<System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
    Inherits System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As MySettings = CType(System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Off")> _
    Public ReadOnly Property OutputWindowTraceLevel() As Global.System.Diagnostics.TraceLevel
        Get
            Return CType(Me("OutputWindowTraceLevel"), Global.System.Diagnostics.TraceLevel)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("-1")> _
    Public Property PreviousLanguage() As Integer
        Get
            Return CType(Me("PreviousLanguage"), Integer)
        End Get
        Set(ByVal value As Integer)
            Me("PreviousLanguage") = value
        End Set
    End Property
End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CallaNia.MillingWorkCoordinatesZaldaNo.My.MySettings
            Get
                Return Global.CallaNia.MillingWorkCoordinatesZaldaNo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
