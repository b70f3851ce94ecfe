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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MS.ESP.Cmds.SteadyRestUtility.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property movedown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("movedown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property moveup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("moveup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Step 4 of 6: We need to identify the tool shape of the Steadyrest and its axis. 
        '''For further details on Steadyrest template please refer to the manual.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_GROUP4() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_GROUP4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Step 6 of 6: We need to describe your Steadyrest solid model. Use the movement controls to position your solid model such that tool width axis is in the Y direction, tool length axis is in the Z direction, and that the tool tip is the origin.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_GROUP6() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_GROUP6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fixture Table Name:.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_LABEL24() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_LABEL24", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rotate Mode:.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_LABEL25() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_LABEL25", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Modify value for Rotate Step:.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_LABEL26() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_LABEL26", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Step Size:.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_LABEL27() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_LABEL27", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name:.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_LABEL31() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_LABEL31", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please load a tool path file into Esprit first.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_MESSAGE3() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_MESSAGE3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please enter a different tool name.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_MESSAGE4() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_MESSAGE4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please enter a different tool nose radius value.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_MESSAGE5() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_MESSAGE5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please specify solid model orientation angle to a value between 0 to 180 degrees.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_MESSAGE6() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_MESSAGE6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to You must select a material or location of turret.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_MESSAGE8() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_MESSAGE8", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Steadyrest Creation Error: There should be at least 2 turret (whose location is not set to Main Spindle) to create a steadyrest.
        '''</summary>
        Friend ReadOnly Property TXT_MACHINESETUP_MESSAGE9() As String
            Get
                Return ResourceManager.GetString("TXT_MACHINESETUP_MESSAGE9", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ..\..\Help\SteadyRestUtility.chm.
        '''</summary>
        Friend ReadOnly Property TXT_STEADYRESTUTILITY_HELPSTRING() As String
            Get
                Return ResourceManager.GetString("TXT_STEADYRESTUTILITY_HELPSTRING", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to SteadyRest Utility.
        '''</summary>
        Friend ReadOnly Property TXT_STEADYRESTUTILITY_NAME() As String
            Get
                Return ResourceManager.GetString("TXT_STEADYRESTUTILITY_NAME", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Read Me.
        '''</summary>
        Friend ReadOnly Property TXT_STEADYRESTUTILITY_SCREENTIP() As String
            Get
                Return ResourceManager.GetString("TXT_STEADYRESTUTILITY_SCREENTIP", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
