''' <summary>
''' Shared helpers that set and copy the display attributes (colour, line type, line weight and
''' layer) of host objects. AttributesUtilities builds its default attributes on them.
''' </summary>
Public Class AttributesUtilitiesBase

    ''' <summary>
    ''' Sets colour, line type and line weight of a graphic object.
    ''' </summary>
    ''' <returns>The object passed in.</returns>
    Public Shared Function SetAttributes(Of T As Esprit.IGraphicObject)(ByVal graphicObject As T,
                                                                       ByVal color As Integer,
                                                                       ByVal lineType As EspritConstants.espLineType,
                                                                       ByVal lineWeight As EspritConstants.espLineWeight) As T
        With graphicObject
            .Color = color
            .LineType = lineType
            .LineWeight = lineWeight
        End With
        Return graphicObject
    End Function

    ''' <summary>
    ''' Copies colour, line type and line weight (and the layer when asked) from one graphic
    ''' object to another.
    ''' </summary>
    Public Shared Sub CopyAttributes(ByVal source As Esprit.IGraphicObject,
                                     ByVal target As Esprit.IGraphicObject,
                                     Optional ByVal includeLayer As Boolean = False)
        SetAttributes(target, source.Color, source.LineType, source.LineWeight)
        If includeLayer Then
            target.Layer = source.Layer
        End If
    End Sub

End Class
