Imports Xunit
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>
''' Points, vectors and matrices through ComGeometryUtilities.
''' </summary>
Public Class ComGeometryUtilitiesTests

    <Fact>
    Public Sub PointsVectorsAndMatrices()
        ' A frame at (10,0,0) whose U runs along world Y and W along world Z, so V = W x U = -X.
        Dim origin As EspritGeometry.ComPoint = ComGeometryUtilities.GetComPoint(10, 0, 0)
        ' With W along Z and U along Y, Z is passed before Y here; the resulting V is checked
        ' against -X on the next line.
        Dim matrix As EspritGeometry.ComMatrix = ComGeometryUtilities.GetComMatrix(origin, ComGeometryUtilities.ComZVector, ComGeometryUtilities.ComYVector)
        Assert.True(matrix.V.IsSame(ComGeometryUtilities.GetComVector(-1, 0, 0)))

        ' World (7,5,2) minus the origin (10,0,0) is (-3,5,2), and its components along U (0,1,0),
        ' V (-1,0,0) and W (0,0,1) are 5, 3 and 2.
        Dim local As EspritGeometry.ComPoint = ComGeometryUtilities.LocalPoint(ComGeometryUtilities.GetComPoint(7, 5, 2), matrix)
        Assert.True(local.IsSame(ComGeometryUtilities.GetComPoint(5, 3, 2)))
        ' Passing the inverted matrix maps the local point back to world coordinates, which
        ' returns the starting point.
        Dim world As EspritGeometry.ComPoint = ComGeometryUtilities.LocalPoint(local, matrix.Inverse())
        Assert.True(world.IsSame(ComGeometryUtilities.GetComPoint(7, 5, 2)))

        ' From (10,0,0) to (13,4,0) the vector is (3,4,0), which gives the 3-4-5 length checked
        ' next.
        Dim vector As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(origin, ComGeometryUtilities.GetComPoint(13, 4, 0), False)
        Assert.Equal(5.0, ComGeometryUtilities.Magnitude(vector), 9)
        Assert.True(ComGeometryUtilities.IsUnitVector(ComGeometryUtilities.GetUnitVector(vector)))
        Assert.True(ComGeometryUtilities.AreOpposing(ComGeometryUtilities.GetUnitVector(vector), ComGeometryUtilities.GetUnitVector(ComGeometryUtilities.Reverse(vector))))
        Assert.Equal(Math.PI / 2, ComGeometryUtilities.AngleBetween(ComGeometryUtilities.ComXVector, ComGeometryUtilities.ComYVector), 9)
        ' With Z given as the reference axis the angle is signed: turning from Y to X is clockwise
        ' about Z, so the result is -π/2, where the two-argument form gives π/2.
        Assert.Equal(-Math.PI / 2, ComGeometryUtilities.AngleBetween(ComGeometryUtilities.ComYVector, ComGeometryUtilities.ComXVector, ComGeometryUtilities.ComZVector), 9)

        ' The midpoint averages each axis: (10+12)/2, (0+2)/2 and (0+2)/2 give (11,1,1).
        Assert.True(ComGeometryUtilities.GetMidPoint(origin, ComGeometryUtilities.GetComPoint(12, 2, 2)).IsSame(ComGeometryUtilities.GetComPoint(11, 1, 1)))
        Assert.True(ComGeometryUtilities.IsXYZ(ComGeometryUtilities.ComXYZMatrix))
        ' Undoing the cyclic axis order YZX gives the other cyclic order, ZXY, so the two matrices
        ' compare as the same.
        Assert.True(ComGeometryUtilities.IsSame(ComGeometryUtilities.ComYZXMatrixInverse, ComGeometryUtilities.ComZXYMatrix))
    End Sub

End Class
