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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MS.ESP.Cmds.SimDataTransportation.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to Sim Data Transportation.
        '''</summary>
        Friend ReadOnly Property TXT_SIMDATATRANSPORTATION_NAME() As String
            Get
                Return ResourceManager.GetString("TXT_SIMDATATRANSPORTATION_NAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sim Data Transportation.
        '''</summary>
        Friend ReadOnly Property TXT_SIMDATATRANSPORTATION_SCREENTIP() As String
            Get
                Return ResourceManager.GetString("TXT_SIMDATATRANSPORTATION_SCREENTIP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Exports the tool data for an outside simulator..
        '''</summary>
        Friend ReadOnly Property TXT_SIMDATATRANSPORTATION_HELPSTRING() As String
            Get
                Return ResourceManager.GetString("TXT_SIMDATATRANSPORTATION_HELPSTRING", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The simulation data has been exported..
        '''</summary>
        Friend ReadOnly Property TXT_SIMDATATRANSPORTATION_MSG01() As String
            Get
                Return ResourceManager.GetString("TXT_SIMDATATRANSPORTATION_MSG01", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The simulation data could not be exported..
        '''</summary>
        Friend ReadOnly Property TXT_SIMDATATRANSPORTATION_MSG02() As String
            Get
                Return ResourceManager.GetString("TXT_SIMDATATRANSPORTATION_MSG02", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
