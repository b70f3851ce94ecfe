''' <summary>
''' A list view, with one image list and a default image for the items its form adds.
''' </summary>
Public Class ListView
    Inherits System.Windows.Forms.ListView

    ''' <summary>
    ''' The images of the items (the list's small image list).
    ''' </summary>
    Public Property ImageList() As ImageList
        Get
            Return SmallImageList
        End Get
        Set(ByVal Value As ImageList)
            SmallImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' The image that the form gives to the items it adds.
    ''' </summary>
    Public Property ImageIndex() As Integer

End Class
