Imports MS.VB.Utils.MathUtilities

''' <summary>
''' The document's work planes.
''' </summary>
Public Class PlaneUtilities

    ''' <summary>
    ''' The first plane whose W axis is (Wx, Wy, Wz) within 0.000001, whatever its origin and U and
    ''' V axes; Nothing when there is none.
    ''' </summary>
    Public Shared Sub Find(ByVal Document As Esprit.Document, ByVal Wx As Double, ByVal Wy As Double, ByVal Wz As Double, ByRef Plane As Esprit.Plane)
        Plane = Nothing
        For Each Item As Esprit.Plane In Document.Planes
            If Not CommonMath.IsEqual(Item.Wx, Wx, 0.000001) Then Continue For
            If Not CommonMath.IsEqual(Item.Wy, Wy, 0.000001) Then Continue For
            If Not CommonMath.IsEqual(Item.Wz, Wz, 0.000001) Then Continue For
            Plane = Item
            Return
        Next
    End Sub

    ''' <summary>
    ''' Adds a plane with this name (XYZ axes at the origin until the caller sets them).
    ''' </summary>
    Public Shared Sub Add(ByVal Document As Esprit.Document, ByVal Name As String, ByRef Plane As Esprit.Plane)
        Plane = Document.Planes.Add(Name)
    End Sub

End Class
