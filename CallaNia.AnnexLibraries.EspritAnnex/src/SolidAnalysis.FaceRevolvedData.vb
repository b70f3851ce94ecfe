Imports EspritGeometryBase
Imports System.ComponentModel

Partial Public Class SolidAnalysis

    Partial Public Class FaceRevolvedData

        ''' <summary>
        ''' The face's bounding box in the center axis matrix: index 0 is the low corner and index 1
        ''' the high corner, in local coordinates (X is radial, Z runs along the axis). The box is
        ''' measured once and cached.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property BoundingBoxLocal() As IComPoint()
            Get
                If _BoundingBoxLocal Is Nothing Then
                    _BoundingBoxLocal = SolidEntityUtilities.GetBoundingBox(New SolidEntityUtilities.BoxDelegate(AddressOf SolidFace.Box), CenterAxisMatrix)
                End If
                Return _BoundingBoxLocal
            End Get
        End Property

    End Class

End Class
