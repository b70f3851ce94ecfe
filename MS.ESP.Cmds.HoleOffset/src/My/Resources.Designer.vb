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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MS.ESP.Cmds.HoleOffset.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to Hole Offset
        '''</summary>
        Friend ReadOnly Property TXT_HOLEOFFSET_NAME() As String
            Get
                Return ResourceManager.GetString("TXT_HOLEOFFSET_NAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Hole Offset
        '''</summary>
        Friend ReadOnly Property TXT_HOLEOFFSET_SCREENTIP() As String
            Get
                Return ResourceManager.GetString("TXT_HOLEOFFSET_SCREENTIP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Moves the points of a hole feature along its axis onto a reference element.
        '''</summary>
        Friend ReadOnly Property TXT_HOLEOFFSET_HELPSTRING() As String
            Get
                Return ResourceManager.GetString("TXT_HOLEOFFSET_HELPSTRING", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select a hole feature
        '''</summary>
        Friend ReadOnly Property TXT_HOLEOFFSET_PTOPSELECTION() As String
            Get
                Return ResourceManager.GetString("TXT_HOLEOFFSET_PTOPSELECTION", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select the reference element (surface, solid, edge, line or arc)
        '''</summary>
        Friend ReadOnly Property TXT_HOLEOFFSET_ELEMENTSELECTION() As String
            Get
                Return ResourceManager.GetString("TXT_HOLEOFFSET_ELEMENTSELECTION", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Failed to calculate the offset distance.
        '''</summary>
        Friend ReadOnly Property TXT_HOLEOFFSET_FAILEDTOCALCULATEOFFSETDISTANCE() As String
            Get
                Return ResourceManager.GetString("TXT_HOLEOFFSET_FAILEDTOCALCULATEOFFSETDISTANCE", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
