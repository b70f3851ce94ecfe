''' <summary>
''' Messages shared by the commands.
''' </summary>
Public Class Messages
    Public Const TXT_COMMON_FAILEDTOREADMODEL As String = "Failed to read the model."
End Class
