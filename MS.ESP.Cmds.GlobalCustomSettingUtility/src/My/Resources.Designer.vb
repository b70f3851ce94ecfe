Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MS.ESP.Cmds.GlobalCustomSettingUtility.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSETTING_COMBO1() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSETTING_COMBO1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Yes
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSETTING_COMBO2() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSETTING_COMBO2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to 0.5 minutes
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSETTING_COMBO3() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSETTING_COMBO3", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to 2 minutes
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSETTING_COMBO4() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSETTING_COMBO4", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Home Return Before Tool Change
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSETTING_LABEL1() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSETTING_LABEL1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Spindle Warm-up Time
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSETTING_LABEL2() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSETTING_LABEL2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Flood (M08)
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSTRING_COMBO1() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSTRING_COMBO1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Mist (M07)
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSTRING_COMBO2() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSTRING_COMBO2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Coolant Code
        '''</summary>
        Friend ReadOnly Property TXT_CUSTOMSTRING_LABEL1() As String
            Get
                Return ResourceManager.GetString("TXT_CUSTOMSTRING_LABEL1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Off
        '''</summary>
        Friend ReadOnly Property TXT_EXTRASETTING_COMBO1() As String
            Get
                Return ResourceManager.GetString("TXT_EXTRASETTING_COMBO1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to On
        '''</summary>
        Friend ReadOnly Property TXT_EXTRASETTING_COMBO2() As String
            Get
                Return ResourceManager.GetString("TXT_EXTRASETTING_COMBO2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Chip Conveyor
        '''</summary>
        Friend ReadOnly Property TXT_EXTRASETTING_LABEL1() As String
            Get
                Return ResourceManager.GetString("TXT_EXTRASETTING_LABEL1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cancel
        '''</summary>
        Friend ReadOnly Property TXT_GLOBALCUSTOMSETTINGUTILITY_CANCEL() As String
            Get
                Return ResourceManager.GetString("TXT_GLOBALCUSTOMSETTINGUTILITY_CANCEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Chooses the machine setup's custom settings and the extra settings of the post.
        '''</summary>
        Friend ReadOnly Property TXT_GLOBALCUSTOMSETTINGUTILITY_HELPSTRING() As String
            Get
                Return ResourceManager.GetString("TXT_GLOBALCUSTOMSETTINGUTILITY_HELPSTRING", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Global Custom Setting Utility
        '''</summary>
        Friend ReadOnly Property TXT_GLOBALCUSTOMSETTINGUTILITY_NAME() As String
            Get
                Return ResourceManager.GetString("TXT_GLOBALCUSTOMSETTINGUTILITY_NAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to OK
        '''</summary>
        Friend ReadOnly Property TXT_GLOBALCUSTOMSETTINGUTILITY_OK() As String
            Get
                Return ResourceManager.GetString("TXT_GLOBALCUSTOMSETTINGUTILITY_OK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Global Custom Settings
        '''</summary>
        Friend ReadOnly Property TXT_GLOBALCUSTOMSETTINGUTILITY_SCREENTIP() As String
            Get
                Return ResourceManager.GetString("TXT_GLOBALCUSTOMSETTINGUTILITY_SCREENTIP", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
