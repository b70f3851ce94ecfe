' Specializes the generic graphic-object selector to arcs, so each constructor only forwards its
' prompt, limit or abort flag to the base.
Imports Esprit

Namespace GraphicsSelectors
Public Class ArcSelector
    Inherits GraphicObjectSelector(Of IArc)
    Public Sub New(prompt As String)
        MyBase.New(prompt)
    End Sub
    Public Sub New(prompt As String, selectionLimit As Integer)
        MyBase.New(prompt, selectionLimit)
    End Sub
    Public Sub New(prompt As String, allowAbort As Boolean)
        MyBase.New(prompt, allowAbort)
    End Sub
End Class
End Namespace
