''' <summary>
''' The document's selection group.
''' </summary>
Public Class GroupUtilities

    ''' <summary>
    ''' Adds the object to the selection group (what is already in it stays); with IsRefresh the
    ''' document is redrawn.
    ''' </summary>
    Public Shared Sub Add(ByVal Document As Esprit.Document, ByVal GraphicObject As Object, ByVal IsRefresh As Boolean)
        Document.Group.Add(GraphicObject)
        If IsRefresh Then Document.Refresh()
    End Sub

    ''' <summary>
    ''' Empties the selection group.
    ''' </summary>
    Public Shared Sub Clear(ByVal Document As Esprit.Document)
        Document.Group.Clear()
    End Sub

End Class
