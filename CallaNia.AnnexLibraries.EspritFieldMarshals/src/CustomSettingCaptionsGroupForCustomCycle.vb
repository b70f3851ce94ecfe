' Works like the base caption group, but its default caption set is the custom-cycle variant; the
' constructor only forwards to the base one.
Imports System.Runtime.Serialization

<KnownType(GetType(CustomSettingCaptionsForCustomCycle))> _
<DataContract([Namespace]:="http://www.vendor.example/xmlns")> _
Public Class CustomSettingCaptionsGroupForCustomCycle
    Inherits CustomSettingCaptionsGroup

    Public Sub New(technologyTypeGroup As ITechnologyTypeGroup, hideCustomSettingsWithEmptyCaption As Boolean)
        MyBase.New(technologyTypeGroup, hideCustomSettingsWithEmptyCaption)
    End Sub

    ''' <summary>
    ''' Overriding replaces the inherited default, so Captions returns a
    ''' CustomSettingCaptionsForCustomCycle unless it is set otherwise.
    ''' </summary>
    <DataMember()>
    Public Overrides Property Captions As ICustomSettingCaptions = New CustomSettingCaptionsForCustomCycle()
End Class
