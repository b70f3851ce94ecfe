Namespace MS.ESP.Cmds.RotaryTableUtility

''' <summary>
''' A center (e.g. a tailstock across from the table): its file has the rotary table's form, and its
''' solids go on the table's axis of the same label when the custom table has one.
''' </summary>
Public Class Center
    Inherits RotaryTable

End Class

End Namespace
