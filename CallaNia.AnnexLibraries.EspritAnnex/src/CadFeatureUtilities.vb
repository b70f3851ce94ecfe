' Reports whether a CAD feature has faces and, if it does, fills in a bounding box computed from
' those faces under the given matrix.
Imports Esprit
Imports EspritGeometryBase
Imports EspritSolids
Public Class CadFeatureUtilities

    Public Shared Function HasBoundingBox(ByVal cadFeature As CadFeature, ByVal matrix As IComMatrix, ByRef returnBoundingBox As IComPoint()) As Boolean
        With cadFeature.Faces
            ' With zero faces the function returns False and leaves returnBoundingBox as the
            ' caller passed it.
            HasBoundingBox = (.Count > 0)
            If HasBoundingBox Then
                returnBoundingBox = SolidEntityUtilities.GetBoundingBox(cadFeature.Faces, matrix)
            End If
        End With
    End Function

End Class
