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
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MS.ESP.Cmds.ToolModelExchanger.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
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
        '''  Looks up a localized string similar to Tool Model Exchanger.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_NAME() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_NAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tool Model Exchanger.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_SCREENTIP() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_SCREENTIP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sets the holder models of the turret stations and their tools..
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_HELPSTRING() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_HELPSTRING", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Head.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_HEAD() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_HEAD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Station.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_STATION() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_STATION", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Holder model (STL).
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_MODEL() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_MODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to (no model).
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_NOMODEL() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_NOMODEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Add.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_ADD() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_ADD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_REMOVE() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_REMOVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tool attach position.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_ATTACHPOSITION() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_ATTACHPOSITION", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to OK.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_OK() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_OK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cancel.
        '''</summary>
        Friend ReadOnly Property TXT_TOOLMODELEXCHANGER_CANCEL() As String
            Get
                Return ResourceManager.GetString("TXT_TOOLMODELEXCHANGER_CANCEL", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
