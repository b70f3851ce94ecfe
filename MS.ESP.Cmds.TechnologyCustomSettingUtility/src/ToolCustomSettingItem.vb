' Supplies the TXT_TOOLPAGE_LABEL key, plus ResourceID, to the base two-argument GetCaption for
' tool-page captions.
Imports System
Imports Microsoft.VisualBasic
Imports MS.VB.Utils
Imports EspritTechnology
Imports EspritConstants

Public Class ToolCustomSettingItem
    Inherits CustomSettingItem

    Public Overrides Function GetCaption(ByVal ResourceID As Integer) As String
        Return GetCaption("TXT_TOOLPAGE_LABEL", ResourceID)
    End Function
End Class
