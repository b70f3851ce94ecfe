Imports EspritConstants

''' <summary>
''' Geometry of the document's objects.
''' </summary>
Public Class GeometryUtilities

    ''' <summary>
    ''' The kind of surface a solid face lies on; espSolidEntityUnknown for anything else.
    ''' </summary>
    Public Shared Function GetSolidEntityType(ByVal GraphicObject As Object) As espSolidEntityType
        ' TryCast yields Nothing instead of throwing when the object is not a SolidFace, and also
        ' when the object itself is Nothing.
        Dim Face As EspritSolids.SolidFace = TryCast(GraphicObject, EspritSolids.SolidFace)
        ' A non-face and a face without a surface both give the same Unknown result as an unlisted
        ' surface type, so callers cannot tell these cases apart.
        If Face Is Nothing OrElse Face.SolidSurface Is Nothing Then Return espSolidEntityType.espSolidEntityUnknown
        ' Maps one-to-one onto the matching constant; for example, a cylindrical face returns
        ' espCylinder.
        Select Case Face.SolidSurface.SurfaceType
            Case EspritSolids.SolidSurfaceType.geoSurfacePlane
                Return espSolidEntityType.espPlane
            Case EspritSolids.SolidSurfaceType.geoSurfaceCylinder
                Return espSolidEntityType.espCylinder
            Case EspritSolids.SolidSurfaceType.geoSurfaceCone
                Return espSolidEntityType.espCone
            Case EspritSolids.SolidSurfaceType.geoSurfaceSphere
                Return espSolidEntityType.espSphere
            Case EspritSolids.SolidSurfaceType.geoSurfaceTorus
                Return espSolidEntityType.espTorus
            Case Else
                Return espSolidEntityType.espSolidEntityUnknown
        End Select
    End Function

End Class
