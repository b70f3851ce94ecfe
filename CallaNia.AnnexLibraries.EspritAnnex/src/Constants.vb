''' <summary>
''' The key in the EngravingEngine customization file containing the original
''' custom settings.
''' </summary>
Public Module Constants
    ''' <summary>
    ''' Being Const, this value is compiled into callers, so changing it means rebuilding them.
    ''' </summary>
    Public Const OriginalKeyPropertyName As String = "OriginalKey"
End Module
