''' <summary>
''' A file.
''' </summary>
Public Class FileEx
    Implements IElement

    Private _Info As FileInfo

    Public Sub New(ByVal Path As String)
        _Info = New FileInfo(Path)
    End Sub

    ''' <summary>
    ''' The file name with its extension, without the folder.
    ''' </summary>
    Public ReadOnly Property Name() As String Implements IElement.Name
        Get
            Return _Info.Name
        End Get
    End Property

    Public ReadOnly Property FullName() As String Implements IElement.FullName
        Get
            Return _Info.FullName
        End Get
    End Property

    ''' <summary>
    ''' The extension with its dot, e.g. ".xml".
    ''' </summary>
    Public ReadOnly Property Extension() As String
        Get
            Return _Info.Extension
        End Get
    End Property

End Class
