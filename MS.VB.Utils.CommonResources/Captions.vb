''' <summary>
''' Captions shared by the commands.
''' </summary>
Public Class Captions
    Public Const TXT_COMMON_TOOL As String = "Tool"
    Public Const TXT_COMMON_OFFSET As String = "Offset"
End Class
