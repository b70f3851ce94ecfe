''' <summary>
''' A folder or a file.
''' </summary>
Public Interface IElement
    ReadOnly Property Name() As String
    ReadOnly Property FullName() As String
End Interface
