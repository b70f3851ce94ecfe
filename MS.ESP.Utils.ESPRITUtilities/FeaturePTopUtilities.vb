''' <summary>
''' Point features (hole patterns).
''' </summary>
Public Class FeaturePTopUtilities

    ''' <summary>
    ''' Gives the feature the colour the host gives new features.
    ''' </summary>
    Public Shared Sub SetDefaultColor(ByVal Application As Esprit.Application, ByVal FeaturePtop As Esprit.FeaturePtop)
        FeaturePtop.Color = Application.Configuration.DefaultFeatureColor
    End Sub

    ''' <summary>
    ''' Adds a copy of the feature moved by (Dx, Dy, Dz): its points, plane, hole values, name and
    ''' attributes. NewPTop stays Nothing when the feature has no points.
    ''' </summary>
    Public Shared Sub Copy(ByVal Document As Esprit.Document, ByVal FeaturePtop As Esprit.FeaturePtop, ByVal Dx As Double, ByVal Dy As Double, ByVal Dz As Double, ByRef NewPTop As Esprit.FeaturePtop)
        NewPTop = Nothing
        For Index As Integer = 1 To FeaturePtop.Count
            Dim Source As Esprit.Point = FeaturePtop.Item(Index)
            Dim Point As New Esprit.Point(Source.X + Dx, Source.Y + Dy, Source.Z + Dz)
            If NewPTop Is Nothing Then
                NewPTop = Document.FeaturePtops.Add(Point)
            Else
                NewPTop.Add(Point)
            End If
        Next
        If NewPTop Is Nothing Then Return
        With NewPTop
            .Name = FeaturePtop.Name
            .Plane = FeaturePtop.Plane
            .Depth = FeaturePtop.Depth
            .Diameter = FeaturePtop.Diameter
            .Through = FeaturePtop.Through
            .Type = FeaturePtop.Type
            .BottomAngle = FeaturePtop.BottomAngle
            .ChamferAngle = FeaturePtop.ChamferAngle
            .CounterBoreDepth = FeaturePtop.CounterBoreDepth
            .CounterBoreDiameter = FeaturePtop.CounterBoreDiameter
            .WorkCoordinate = FeaturePtop.WorkCoordinate
            .Color = FeaturePtop.Color
            .Layer = FeaturePtop.Layer
        End With
    End Sub

End Class
