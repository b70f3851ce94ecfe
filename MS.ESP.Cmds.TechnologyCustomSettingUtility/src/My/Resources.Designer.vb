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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MS.ESP.Cmds.TechnologyCustomSettingUtility.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to Coolant Mode
        '''</summary>
        Friend ReadOnly Property TXT_OPERATION_LABEL1() As String
            Get
                Return ResourceManager.GetString("TXT_OPERATION_LABEL1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Pocket Entry Dwell
        '''</summary>
        Friend ReadOnly Property TXT_OPERATION_LABEL2() As String
            Get
                Return ResourceManager.GetString("TXT_OPERATION_LABEL2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Chip Breaking Cycle
        '''</summary>
        Friend ReadOnly Property TXT_OPERATION_LABEL3() As String
            Get
                Return ResourceManager.GetString("TXT_OPERATION_LABEL3", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tool Life Group
        '''</summary>
        Friend ReadOnly Property TXT_TOOLPAGE_LABEL1() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLPAGE_LABEL1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Through-Spindle Coolant
        '''</summary>
        Friend ReadOnly Property TXT_TOOLPAGE_LABEL2() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLPAGE_LABEL2", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
