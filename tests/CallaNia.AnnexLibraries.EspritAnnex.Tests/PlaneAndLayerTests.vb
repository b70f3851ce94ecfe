Imports Xunit
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>
''' Work planes (PlaneUtilities: create, flip and turn the axes of a plane, keeping the fixed XYZ
''' plane) and layers (LayerUtilities: get or add, count and hide) of a new document.
''' </summary>
Public Class PlaneAndLayerTests

    Private Shared Function NewDocument() As Esprit.Document
        ' An application EspritManager already holds is reused; a new one is created only when
        ' there is none.
        Dim app As Esprit.Application = If(EspritManager.Application, New Esprit.Application())
        EspritAnnexManager.GetEspritAnnexManager(app)
        Return app.NewDocument()
    End Function

    Private Shared Sub AssertAxes(plane As Esprit.Plane, ParamArray uvw() As Double)
        Assert.Equal(uvw, {plane.Ux, plane.Uy, plane.Uz, plane.Vx, plane.Vy, plane.Vz, plane.Wx, plane.Wy, plane.Wz})
    End Sub

    <Fact>
    Public Sub PlanesAreFlippedAndTheXYZPlaneIsClonedFirst()
        Dim document As Esprit.Document = NewDocument()
        ' The new plane becomes the active plane, and EspritManager reports the document just
        ' created.
        Dim xyz As Esprit.Plane = PlaneUtilities.CreatePlane(PlaneUtilities.XYZPlaneName)
        Assert.Same(document, EspritManager.Document)
        Assert.Same(xyz, document.ActivePlane)
        ' With False the plane is not made active, and the name already taken gets the suffix 1.
        Dim other As Esprit.Plane = PlaneUtilities.CreatePlane(PlaneUtilities.XYZPlaneName, False)
        Assert.Equal("XYZ1", other.Name)

        ' Flipping the fixed XYZ plane makes an active copy named "XYZ - Copy" and leaves the XYZ
        ' plane's axes unchanged.
        Dim flipped As Esprit.Plane = PlaneUtilities.FlipUtoVtoW(xyz)
        Assert.NotSame(xyz, flipped)
        Assert.Equal("XYZ - Copy", flipped.Name)
        Assert.Same(flipped, document.ActivePlane)
        AssertAxes(xyz, 1, 0, 0, 0, 1, 0, 0, 0, 1)
        ' The axes shift by one: the new U is the old V (0,1,0), V is the old W (0,0,1), and W is
        ' the old U (1,0,0).
        AssertAxes(flipped, 0, 1, 0, 0, 0, 1, 1, 0, 0)

        ' A plane other than XYZ is changed in place and returned, and the reverse shift restores
        ' the identity axes.
        Assert.Same(flipped, PlaneUtilities.FlipWtoVtoU(flipped))
        AssertAxes(flipped, 1, 0, 0, 0, 1, 0, 0, 0, 1)
        PlaneUtilities.RotatePlanePlus90(flipped)
        ' Turning +90 about W moves U to (0,1,0) and V to (-1,0,0); W stays (0,0,1).
        AssertAxes(flipped, 0, 1, 0, -1, 0, 0, 0, 0, 1)
        PlaneUtilities.ReverseWU(flipped)
        ' U and W are negated while V stays (-1,0,0).
        AssertAxes(flipped, 0, -1, 0, -1, 0, 0, 0, 0, -1)
    End Sub

    <Fact>
    Public Sub LayersAreAddedCountedAndHidden()
        Dim document As Esprit.Document = NewDocument()
        ' Stock is made active, so the two points added next belong to it.
        Dim layer As Esprit.Layer = LayerUtilities.GetLayer("Stock", makeActive:=True)
        document.GraphicsCollection.Add(New Esprit.Point(1, 2, 3))
        document.GraphicsCollection.Add(New Esprit.Point(1, 2, 3))

        Assert.Same(layer, LayerUtilities.GetLayer("Stock", False))
        Assert.False(layer.Visible)
        Assert.Equal(2, LayerUtilities.LayerElementCount(layer))
        Assert.True(LayerUtilities.LayerIsEmpty(LayerUtilities.GetLayer("Empty")))
        ' The names come back in creation order, with Default first.
        Assert.Equal({"Default", "Stock", "Empty"}, LayerUtilities.GetLayerNames())

        LayerUtilities.SwapLayers()
        ' Swapping shows Stock and hides Default.
        Assert.True(layer.Visible)
        Assert.False(document.Layers("Default").Visible)
    End Sub

End Class
