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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CallaNia.AnnexLibraries.EspritAnnex.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to This function is not licensed..
        '''</summary>
        Friend ReadOnly Property NotLicensedMessage() As String
            Get
                Return ResourceManager.GetString("NotLicensedMessage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Not Licensed.
        '''</summary>
        Friend ReadOnly Property NotLicensedCaption() As String
            Get
                Return ResourceManager.GetString("NotLicensedCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Id = {0}.
        '''</summary>
        Friend ReadOnly Property FeatureId() As String
            Get
                Return ResourceManager.GetString("FeatureId", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Name = {0}.
        '''</summary>
        Friend ReadOnly Property FeatureName() As String
            Get
                Return ResourceManager.GetString("FeatureName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Error! {0} is null!.
        '''</summary>
        Friend ReadOnly Property MemberDoesNotExistError() As String
            Get
                Return ResourceManager.GetString("MemberDoesNotExistError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edge type {0} is not supported..
        '''</summary>
        Friend ReadOnly Property SolidEntityUtilities_EdgeTypeNotSupported() As String
            Get
                Return ResourceManager.GetString("SolidEntityUtilities_EdgeTypeNotSupported", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} - Clone.
        '''</summary>
        Friend ReadOnly Property CloneName() As String
            Get
                Return ResourceManager.GetString("CloneName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} - Copy.
        '''</summary>
        Friend ReadOnly Property CopyName() As String
            Get
                Return ResourceManager.GetString("CopyName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} - Copy ({1}).
        '''</summary>
        Friend ReadOnly Property CopyNameWithCount() As String
            Get
                Return ResourceManager.GetString("CopyNameWithCount", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Operation {0}: {1}.
        '''</summary>
        Friend ReadOnly Property OperationNumberAndName() As String
            Get
                Return ResourceManager.GetString("OperationNumberAndName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} ({1}).
        '''</summary>
        Friend ReadOnly Property DuplicatedName() As String
            Get
                Return ResourceManager.GetString("DuplicatedName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Accessories.
        '''</summary>
        Friend ReadOnly Property AccessoriesTabCaption() As String
            Get
                Return ResourceManager.GetString("AccessoriesTabCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add-Ins.
        '''</summary>
        Friend ReadOnly Property AddInsTabCaption() As String
            Get
                Return ResourceManager.GetString("AddInsTabCaption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Custom.
        '''</summary>
        Friend ReadOnly Property TechPageCustomTabText() As String
            Get
                Return ResourceManager.GetString("TechPageCustomTabText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Custom Settings.
        '''</summary>
        Friend ReadOnly Property TechPageCustomTabSettingsText() As String
            Get
                Return ResourceManager.GetString("TechPageCustomTabSettingsText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to DD-Hole.
        '''</summary>
        Friend ReadOnly Property FeatureShapesUtilities_DDHoleFeatureBaseName() As String
            Get
                Return ResourceManager.GetString("FeatureShapesUtilities_DDHoleFeatureBaseName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to D-Hole.
        '''</summary>
        Friend ReadOnly Property FeatureShapesUtilities_DHoleFeatureBaseName() As String
            Get
                Return ResourceManager.GetString("FeatureShapesUtilities_DHoleFeatureBaseName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rectangle.
        '''</summary>
        Friend ReadOnly Property FeatureShapesUtilities_RectangleFeatureBaseName() As String
            Get
                Return ResourceManager.GetString("FeatureShapesUtilities_RectangleFeatureBaseName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Slot.
        '''</summary>
        Friend ReadOnly Property FeatureShapesUtilities_SlotFeatureBaseName() As String
            Get
                Return ResourceManager.GetString("FeatureShapesUtilities_SlotFeatureBaseName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Shows the version information of this add-in..
        '''</summary>
        Friend ReadOnly Property VersionInformationHelpString() As String
            Get
                Return ResourceManager.GetString("VersionInformationHelpString", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version Information.
        '''</summary>
        Friend ReadOnly Property VersionInformationToolTip() As String
            Get
                Return ResourceManager.GetString("VersionInformationToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add-In Version.
        '''</summary>
        Friend ReadOnly Property VersionInformationAddInVersion() As String
            Get
                Return ResourceManager.GetString("VersionInformationAddInVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Check for Updates.
        '''</summary>
        Friend ReadOnly Property VersionInformationCheckForUpdates() As String
            Get
                Return ResourceManager.GetString("VersionInformationCheckForUpdates", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to CAM Version.
        '''</summary>
        Friend ReadOnly Property VersionInformationESPRITVersion() As String
            Get
                Return ResourceManager.GetString("VersionInformationESPRITVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VersionInformation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VersionInformation16", resourceCulture)
                Return New System.Drawing.Bitmap(New System.IO.MemoryStream(CType(obj,Byte())))
            End Get
        End Property
    End Module
End Namespace
