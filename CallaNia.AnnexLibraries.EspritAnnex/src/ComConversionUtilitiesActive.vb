Imports CallaNia.XmlEspritAnnex.ConversionAnnex

''' <summary>
''' Provides utility methods for converting COM objects.
''' </summary>
''' <remarks>
''' </remarks>
Public Class ComConversionUtilitiesActive
    Inherits ComConversionUtilities

#Region " Conversion routines: COM object to Esprit object in active document "

    ''' <summary>
    ''' Converts a COM Arc to an Esprit Arc.
    ''' </summary>
    ''' <param name="comArc">The COM Arc to convert.</param>
    ''' <returns>The Esprit Arc.</returns>
    ''' <remarks>
    ''' The Esprit graphics collection is required because that is where the converted
    ''' Esprit Arc will be stored. As such, it is a required input parameter to
    ''' the conversion methods.
    ''' </remarks>
    Public Overloads Shared Function ConvertToArc(ByVal comArc As EspritGeometryBase.IComArc) As Esprit.Arc
        ' The element is added to the active graphics collection before CArc narrows it and
        ' before the attribute check runs. If either later step throws, the new arc is already
        ' in the document.
        Return AttributesUtilitiesActive.CheckAttributes(GraphicObjectUtilities.CArc(DocumentManager.ActiveGraphicsCollection.Add(comArc)))
    End Function

    ''' <summary>
    ''' Converts a COM Arc to a Virtual Arc.
    ''' </summary>
    ''' <param name="comArc">The COM Arc to convert.</param>
    ''' <returns>The Virtual Arc.</returns>
    ''' <remarks>
    ''' To convert from a COM Arc to a Esprit Arc requires an opened document.
    ''' </remarks>
    Public Overloads Shared Function ConvertToVirtualArc(ByVal comArc As EspritGeometryBase.IComArc) As Esprit.Arc
        ' This only supplies the active document to the base overload, so it needs an open
        ' document. The base overload does the conversion.
        Return ConvertToVirtualArc(comArc, DocumentManagerBase.ActiveDocument)
    End Function

    ''' <summary>
    ''' Converts a COM Circle to an Esprit Circle.
    ''' </summary>
    ''' <param name="comCircle">The COM Circle to convert.</param>
    ''' <returns>The Esprit Circle.</returns>
    ''' <remarks>
    ''' The Esprit graphics collection is required because that is where the converted
    ''' Esprit Circle will be stored. As such, it is a required input parameter to
    ''' the conversion methods.
    ''' </remarks>
    Public Overloads Shared Function ConvertToCircle(ByVal comCircle As EspritGeometryBase.IComCircle) As Esprit.Circle
        ' The order is the same as for arcs: add to the active graphics collection, narrow
        ' with CCircle, then check attributes on the stored circle. The circle belongs to the
        ' document once Add returns.
        Return AttributesUtilitiesActive.CheckAttributes(GraphicObjectUtilities.CCircle(DocumentManager.ActiveGraphicsCollection.Add(comCircle)))
    End Function

    ''' <summary>
    ''' Converts a COM Circle to a Virtual Circle.
    ''' </summary>
    ''' <param name="comCircle">The COM Circle to convert.</param>
    ''' <returns>The Virtual Circle.</returns>
    ''' <remarks>
    ''' To convert from a COM Circle to a Esprit Circle requires an opened document.
    ''' </remarks>
    Public Overloads Shared Function ConvertToVirtualCircle(ByVal comCircle As EspritGeometryBase.IComCircle) As Esprit.Circle
        Return ConvertToVirtualCircle(comCircle, DocumentManagerBase.ActiveDocument)
    End Function

    ''' <summary>
    ''' Converts a COM Curve to an Esprit Curve.
    ''' </summary>
    ''' <param name="comCurve">The COM Curve to convert.</param>
    ''' <returns>The Esprit Curve.</returns>
    ''' <remarks>
    ''' The Esprit graphics collection is required because that is where the converted
    ''' Esprit Curve will be stored. As such, it is a required input parameter to
    ''' the conversion methods.
    ''' </remarks>
    Public Overloads Shared Function ConvertToCurve(ByVal comCurve As EspritGeometryBase.IComCurve) As Esprit.Curve
        ' Unlike the other conversions in this class, curves are added through the document's
        ' Curves collection rather than the active graphics collection. The result is then
        ' narrowed with CCurve and its attributes are checked.
        Return AttributesUtilitiesActive.CheckAttributes(GraphicObjectUtilities.CCurve(DocumentManagerBase.ActiveDocument.Curves.Add(comCurve)))
    End Function

    ''' <summary>
    ''' Converts a COM Line to an Esprit Line.
    ''' </summary>
    ''' <param name="comLine">The COM Line to convert.</param>
    ''' <returns>The Esprit Line.</returns>
    ''' <remarks>
    ''' The Esprit graphics collection is required because that is where the converted
    ''' Esprit Line will be stored. As such, it is a required input parameter to
    ''' the conversion methods.
    ''' </remarks>
    Public Overloads Shared Function ConvertToLine(ByVal comLine As EspritGeometryBase.IComLine) As Esprit.Line
        ' Add, narrow with CLine, then check attributes. If CLine or the attribute check
        ' throws, the line added by the first step stays in the document.
        Return AttributesUtilitiesActive.CheckAttributes(GraphicObjectUtilities.CLine(DocumentManager.ActiveGraphicsCollection.Add(comLine)))
    End Function

    ''' <summary>
    ''' Converts a COM Line to a Virtual Line.
    ''' </summary>
    ''' <param name="comLine">The COM Line to convert.</param>
    ''' <returns>The Virtual Line.</returns>
    ''' <remarks>
    ''' To convert from a COM Line to a Esprit Line requires an opened document.
    ''' </remarks>
    Public Overloads Shared Function ConvertToVirtualLine(ByVal comLine As EspritGeometryBase.IComLine) As Esprit.Line
        ' This forwards to the base overload with the active document as the target.
        Return ConvertToVirtualLine(comLine, DocumentManagerBase.ActiveDocument)
    End Function

    ''' <summary>
    ''' Converts a COM Point to an Esprit Point.
    ''' </summary>
    ''' <param name="comPoint">The COM Point to convert.</param>
    ''' <returns>The Esprit Point.</returns>
    ''' <remarks>
    ''' The Esprit graphics collection is required because that is where the converted
    ''' Esprit Point will be stored. As such, it is a required input parameter to
    ''' the conversion methods.
    ''' </remarks>
    Public Overloads Shared Function ConvertToPoint(ByVal comPoint As EspritGeometryBase.IComPoint) As Esprit.Point
        Return AttributesUtilitiesActive.CheckAttributes(GraphicObjectUtilities.CPoint(DocumentManager.ActiveGraphicsCollection.Add(comPoint)))
    End Function

    ''' <summary>
    ''' Converts a COM Point to a Virtual Point.
    ''' </summary>
    ''' <param name="comPoint">The COM Point to convert.</param>
    ''' <returns>The Virtual Point.</returns>
    ''' <remarks>
    ''' To convert from a COM Point to a Esprit Point requires an opened document.
    ''' </remarks>
    Public Overloads Shared Function ConvertToVirtualPoint(ByVal comPoint As EspritGeometryBase.IComPoint) As Esprit.Point
        ' The point is built straight from the X, Y and Z coordinates through the document's
        ' GetPoint. The other virtual conversions pass the document to a base overload
        ' instead. No attribute check is applied to the result.
        With comPoint
            Return DocumentManagerBase.ActiveDocument.GetPoint(.X, .Y, .Z)
        End With

    End Function


    ''' <summary>
    ''' Converts a COM Segment to an Esprit Segment.
    ''' </summary>
    ''' <param name="comSegment">COM Segment to convert.</param>
    ''' <returns>Esprit Segment.</returns>
    ''' <remarks>
    ''' <para>
    ''' This conversion routine requires the Esprit Active Document. This
    ''' is a critical requirement because conversion to an Esprit Segment 
    ''' requires adding a new element to the Esprit Graphics Collection of the
    ''' Esprit document.
    ''' </para>
    ''' </remarks>
    Public Overloads Shared Function ConvertToSegment(ByVal comSegment As EspritGeometryBase.IComSegment) As Esprit.Segment
        ' Add, narrow with CSegment, then check attributes. The segment is stored in the
        ' active graphics collection before any check runs.
        Return AttributesUtilitiesActive.CheckAttributes(GraphicObjectUtilities.CSegment(DocumentManager.ActiveGraphicsCollection.Add(comSegment)))
    End Function

    ''' <summary>
    ''' Converts the specified COM Segments to Esprit Segments.
    ''' </summary>
    ''' <param name="comSegments">COM Segments to convert.</param>
    ''' <returns>Array of Esprit Segments.</returns>
    ''' <remarks>
    ''' <para>
    ''' This conversion routine requires the Esprit Active Document. This
    ''' is a critical requirement because conversion to an Esprit Segment 
    ''' requires adding a new element to the Esprit Graphics Collection of the
    ''' Esprit document.
    ''' </para>
    ''' <para>
    ''' If any of the elements passed to the routine are null (Nothing in
    '''   Visual Basic, nullptr in C++), they do not exist in the resulting
    '''   array.
    ''' </para>
    ''' </remarks>
    Public Overloads Shared Function ConvertToSegments(ByVal ParamArray comSegments() As EspritGeometryBase.IComSegment) As Esprit.Segment()
        ' The ParamArray reaches the base overload as one array, so callers may pass segments
        ' one by one or as a ready-made array. The active graphics collection is the store for
        ' every converted segment.
        Return ConvertToSegments(DocumentManager.ActiveGraphicsCollection, comSegments)
    End Function

    ''' <summary>
    ''' Converts a COM Segment to a Virtual Segment.
    ''' </summary>
    ''' <param name="comSegment">COM Segment to convert to Virtual Segment.</param>
    ''' <returns>Virtual Segment.</returns>
    ''' <remarks>
    ''' <para>
    ''' This conversion routine requires the Esprit Active Document.
    ''' </para>
    ''' </remarks>
    Public Overloads Shared Function ConvertToVirtualSegment(ByVal comSegment As EspritGeometryBase.IComSegment) As Esprit.Segment
        ' This forwards to the base overload with the active document.
        Return ConvertToVirtualSegment(comSegment, DocumentManagerBase.ActiveDocument)
    End Function

    ''' <summary>
    ''' Converts the specified COM Segments to Virtual Segments.
    ''' </summary>
    ''' <param name="comSegments">COM Segments to convert to Virtual Segments.</param>
    ''' <returns>Virtual Segments.</returns>
    ''' <remarks>
    ''' <para>
    ''' This conversion routine requires the Esprit Active Document.
    ''' </para>
    ''' <para>
    ''' If any of the elements passes to the routine are null (Nothing in
    '''   Visual Basic, nullptr in C++), they do not exist in the resulting
    '''   array of Virtual Segments.
    ''' </para>
    ''' </remarks>
    Public Overloads Shared Function ConvertToVirtualSegments(ByVal ParamArray comSegments() As EspritGeometryBase.IComSegment) As Esprit.Segment()
        ' The whole ParamArray is forwarded as one array, together with the active document.
        Return ConvertToVirtualSegments(DocumentManagerBase.ActiveDocument, comSegments)
    End Function

    ''' <summary>
    ''' Converts a GeoBase graphic object from ComGeoBase to GraphicObject.
    ''' </summary>
    ''' <param name="baseObject">GeoBase graphic object.</param>
    ''' <returns>Graphic Object.</returns>
    ''' <remarks>
    ''' <para>
    ''' This conversion routine requires the Esprit active document.
    ''' </para>
    ''' </remarks>
    Public Overloads Shared Function ConvertToGraphicObject(ByVal baseObject As EspritGeometryBase.ComGeoBase) As Esprit.GraphicObject
        ' The base overload receives the active graphics collection as the place where the new
        ' element is stored.
        Return ConvertToGraphicObject(baseObject, DocumentManager.ActiveGraphicsCollection)
    End Function

    ''' <summary>
    ''' Converts a point, line or arc from ComGeoBase to Virtual GraphicObject.
    ''' </summary>
    ''' <param name="baseObject">GeoBase graphic object.</param>
    ''' <returns>Graphic Object.</returns>
    ''' <remarks>
    ''' To convert a point, line or arc from ComGeoBase to GraphicObject requires an
    '''   opened document.
    ''' </remarks>
    Public Overloads Shared Function ConvertToVirtualGraphicObject(ByVal baseObject As EspritGeometryBase.ComGeoBase) As Esprit.GraphicObject
        ' This forwards to the base overload with the active document.
        Return ConvertToVirtualGraphicObject(baseObject, DocumentManagerBase.ActiveDocument)
    End Function
#End Region

End Class
