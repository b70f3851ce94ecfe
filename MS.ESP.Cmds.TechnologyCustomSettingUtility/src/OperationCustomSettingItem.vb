' Supplies the TXT_OPERATION_LABEL key, plus ResourceID, to the base two-argument GetCaption for
' operation-page captions.
Imports System
Imports Microsoft.VisualBasic
Imports MS.VB.Utils
Imports EspritTechnology
Imports EspritConstants


Public Class OperationCustomSettingItem
    Inherits CustomSettingItem

    Public Overrides Function GetCaption(ByVal ResourceID As Integer) As String
        Return GetCaption("TXT_OPERATION_LABEL", ResourceID)
    End Function
End Class
