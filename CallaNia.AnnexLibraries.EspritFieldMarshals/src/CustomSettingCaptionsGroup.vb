' Wraps an existing technology type group's name and technology types with a serializable caption
' set and a flag for hiding settings whose caption is empty; KnownType lets the data contract
' serializer handle the concrete class behind the interface-typed Captions.
Imports System.Runtime.Serialization

<KnownType(GetType(CustomSettingCaptions))> _
<DataContract([Namespace]:="http://www.vendor.example/xmlns")> _
Public Class CustomSettingCaptionsGroup
    Inherits TechnologyTypeGroup
    Implements ICustomSettingCaptionsGroup

    <DataMember()>
    Public Overridable Property Captions As ICustomSettingCaptions = New CustomSettingCaptions() Implements ICustomSettingCaptionsGroup.Captions

    <DataMember()>
    Public Property HideCustomSettingsWithEmptyCaption As Boolean Implements ICustomSettingCaptionsGroup.HideCustomSettingsWithEmptyCaption

    ''' <summary>
    ''' technologyTypeGroup must not be null, because its members are read without a check.
    ''' </summary>
    Public Sub New(technologyTypeGroup As ITechnologyTypeGroup, hideCustomSettingsWithEmptyCaption As Boolean)
        Name = technologyTypeGroup.Name
        Me.HideCustomSettingsWithEmptyCaption = hideCustomSettingsWithEmptyCaption
        TechnologyTypes = technologyTypeGroup.TechnologyTypes
    End Sub
End Class
