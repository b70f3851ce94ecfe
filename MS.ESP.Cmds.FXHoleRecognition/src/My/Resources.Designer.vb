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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MS.ESP.Cmds.FXHoleRecognition.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to FX Hole Recognition
        '''</summary>
        Friend ReadOnly Property TXT_FXHOLERECOGNITION_NAME() As String
            Get
                Return ResourceManager.GetString("TXT_FXHOLERECOGNITION_NAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FX Hole Recognition
        '''</summary>
        Friend ReadOnly Property TXT_FXHOLERECOGNITION_SCREENTIP() As String
            Get
                Return ResourceManager.GetString("TXT_FXHOLERECOGNITION_SCREENTIP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Recognizes hole features on the selected cylindrical faces (or on all holes) and sets their thread properties.
        '''</summary>
        Friend ReadOnly Property TXT_FXHOLERECOGNITION_HELPSTRING() As String
            Get
                Return ResourceManager.GetString("TXT_FXHOLERECOGNITION_HELPSTRING", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
