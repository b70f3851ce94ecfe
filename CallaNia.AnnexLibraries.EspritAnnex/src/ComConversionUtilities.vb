Option Strict On
Option Explicit On
Option Infer Off

Imports CallaNia.AnnexLibraries.EspritAnnex.AttributesUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.ComGeometryUtilities
Imports CallaNia.AnnexLibraries.EspritAnnex.EspritManager
Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicObjectUtilities
Imports EspritComBase
Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase

''' <summary>
''' Shared helpers that move geometry between document objects and Com geometry. ConvertToCom*
''' methods read document objects. ConvertTo* methods add the result to the document.
''' ConvertToVirtual* methods build objects through Document without adding them to
''' GraphicsCollection.
''' </summary>
Public Class ComConversionUtilities
#Region " Methods and Functions"
    ''' <summary> Converts to Com Arc. </summary>
    '''
    ''' <param name="arc"> The Arc. </param>
    '''
    ''' <returns> Com Arc. </returns>
    Public Shared Function ConvertToComArc(
                           ByVal arc As Esprit.IArc) As ComArc
        ' The cast throws InvalidCastException unless the document arc is also a ComArc. The
        ' same rule holds for the other single-object ConvertToCom* methods.
        Return ComGeometryUtilities.Clone(Of ComArc)(CType(arc, ComArc))
    End Function

    ''' <summary> Converts to Com Arc. </summary>
    '''
    ''' <param name="circle"> The Circle. </param>
    '''
    ''' <returns> Com Arc. </returns>
    Public Shared Function ConvertToComArc(
                           ByVal circle As Esprit.ICircle) As ComArc
        Return ConvertToComArc(CType(circle, IComCircle))
    End Function

    ''' <summary> Converts to Com Arc. </summary>
    '''
    ''' <param name="circle"> The Circle. </param>
    '''
    ''' <returns> Com Arc. </returns>
    Public Shared Function ConvertToComArc(
                           ByVal circle As IComCircle) As ComArc
        With circle
            ' A full circle becomes an arc running from 0 to 2π. U and V are passed through so
            ' the angles are measured in the circle's own plane.
            Return GetComArc(.CenterPoint, .Radius, 0.0, 2 * Math.PI, .U, .V)
        End With
    End Function

    ''' <summary> Converts to Com Circle. </summary>
    '''
    ''' <param name="arc"> The Arc. </param>
    '''
    ''' <returns> Com Circle. </returns>
    Public Shared Function ConvertToComCircle(
                           ByVal arc As Esprit.IArc) As ComCircle
        ' Unbound is used instead of Clone so the result is typed as a circle. The cast throws
        ' InvalidCastException unless the arc is also a ComArc.
        Return CType(CType(CType(arc, ComArc), IComArc).Unbound(), ComCircle)
    End Function

    ''' <summary> Converts to Com Circle. </summary>
    '''
    ''' <param name="circle"> The Circle. </param>
    '''
    ''' <returns> Com Circle. </returns>
    Public Shared Function ConvertToComCircle(
                           ByVal circle As Esprit.ICircle) As ComCircle
        Return ComGeometryUtilities.Clone(Of ComCircle)(CType(circle, ComCircle))
    End Function

    ''' <summary> Converts to Com Line. </summary>
    '''
    ''' <param name="line"> The Line. </param>
    '''
    ''' <returns> Com Line. </returns>
    Public Shared Function ConvertToComLine(
                           ByVal line As Esprit.ILine) As ComLine
        Return ComGeometryUtilities.Clone(Of ComLine)(CType(line, ComLine))
    End Function

    ''' <summary> Converts to Com Line. </summary>
    '''
    ''' <param name="segment"> The Segment. </param>
    '''
    ''' <returns> Com Line. </returns>
    Public Shared Function ConvertToComLine(
                           ByVal segment As Esprit.ISegment) As ComLine
        ' Unbound is used instead of Clone so the result can be cast to ComLine. The cast
        ' throws InvalidCastException if the object is not a ComSegment.
        Return CType(CType(CType(segment, ComSegment), IComSegment).Unbound(), ComLine)
    End Function

    ''' <summary> Converts to Com Point. </summary>
    '''
    ''' <param name="point"> The Point. </param>
    '''
    ''' <returns> Com Point. </returns>
    Public Shared Function ConvertToComPoint(
                           ByVal point As Esprit.IPoint) As ComPoint
        Return ComGeometryUtilities.Clone(Of ComPoint)(CType(point, ComPoint))
    End Function

    ''' <summary> Converts to Com Segment. </summary>
    '''
    ''' <param name="segment"> The Segment. </param>
    '''
    ''' <returns> Com Segment. </returns>
    Public Shared Function ConvertToComSegment(
                           ByVal segment As Esprit.ISegment) As ComSegment
        Return ComGeometryUtilities.Clone(Of ComSegment)(CType(segment, ComSegment))
    End Function

    ''' <summary> Converts to Com Geo Base. </summary>
    '''
    ''' <param name="graphicObject"> The Graphic Object. </param>
    '''
    ''' <returns> Com Geo Base. </returns>
    Public Shared Function ConvertToComGeoBase(
                           ByVal graphicObject As Esprit.IGraphicObject) As ComGeoBase
        ' Only arcs, circles, lines, points and segments are handled. Any other type, curves
        ' included, yields Nothing, so callers must check the result.
        Select Case graphicObject.GraphicObjectType
            Case espGraphicObjectType.espArc
                ' The double cast picks the IArc overload explicitly rather than leaving
                ' overload resolution to the object's runtime type.
                Return ConvertToComArc(CType(CType(graphicObject, Esprit.Arc), Esprit.IArc))
            Case espGraphicObjectType.espCircle
                Return ConvertToComCircle(CType(CType(graphicObject, Esprit.Circle), Esprit.ICircle))
            Case espGraphicObjectType.espLine
                Return ConvertToComLine(CType(CType(graphicObject, Esprit.Line), Esprit.ILine))
            Case espGraphicObjectType.espPoint
                ' Points and segments each have a single overload, so one cast is enough.
                Return ConvertToComPoint(CType(graphicObject, Esprit.Point))
            Case espGraphicObjectType.espSegment
                Return ConvertToComSegment(CType(graphicObject, Esprit.Segment))
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary> Converts to Com Points. </summary>
    '''
    ''' <param name="points"> The Points. </param>
    '''
    ''' <returns> Com Points. </returns>
    Public Shared Function ConvertToComPoints(
                           ByVal points As IEnumerable(Of Esprit.Point)) As ComPoint()
        ' ToArray enumerates the sequence once. A Nothing sequence throws
        ' ArgumentNullException.
        Return ConvertToComPoints(points.ToArray)
    End Function

    ''' <summary> Converts to Com Points. </summary>
    '''
    ''' <param name="points"> A variable-length parameters list containing points. </param>
    '''
    ''' <returns> Com Points. </returns>
    Public Shared Function ConvertToComPoints(
                           ByVal ParamArray points() As Esprit.Point) As ComPoint()
        ' Array.ConvertAll keeps length and order, so result i comes from input i. A Nothing
        ' array throws ArgumentNullException.
        Return Array.ConvertAll(Of Esprit.Point, ComPoint)(
               points, Function(arrayItem As Esprit.Point) ConvertToComPoint(arrayItem))
    End Function

    ''' <summary> Converts to Com geo base array. </summary>
    '''
    ''' <param name="graphicObjects"> The Graphic Objects. </param>
    '''
    ''' <returns> Com Geo Bases. </returns>
    Public Shared Function ConvertToComGeoBaseArray(
                           ByVal graphicObjects As IEnumerable(Of Esprit.GraphicObject)) _
                           As ComGeoBase()
        ' ToArray enumerates the sequence once. A Nothing sequence throws
        ' ArgumentNullException.
        Return ConvertToComGeoBaseArray(graphicObjects.ToArray)
    End Function

    ''' <summary> Converts to Com geo base array. </summary>
    '''
    ''' <param name="graphicObjects">
    ''' A variable-length parameters list containing graphic objects.
    ''' </param>
    '''
    ''' <returns> Com Geo Bases. </returns>
    Public Shared Function ConvertToComGeoBaseArray(
                           ByVal ParamArray graphicObjects() As Esprit.GraphicObject) _
                           As ComGeoBase()
        ' Unsupported entries become Nothing in place rather than being dropped, so the
        ' indexes still match the input.
        Return Array.ConvertAll(Of Esprit.GraphicObject, ComGeoBase)(
               graphicObjects, Function(arrayItem As Esprit.GraphicObject) _
                               ConvertToComGeoBase(arrayItem))
    End Function

    ''' <summary> Converts to Arc. </summary>
    '''
    ''' <param name="comArc"> The Com Arc. </param>
    '''
    ''' <returns> Arc. </returns>
    Public Shared Function ConvertToArc(
                           ByVal comArc As IComArc) As Esprit.Arc
        ' Unlike ConvertToVirtualArc, this adds the arc to GraphicsCollection, so the object
        ' becomes part of the document.
        Return CheckAttributes(CArc(GraphicsCollection.Add(comArc)))
    End Function

    ''' <summary> Converts to Virtual Arc. </summary>
    '''
    ''' <param name="comArc"> The Com Arc. </param>
    '''
    ''' <returns> Esprit Arc without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualArc(
                           ByVal comArc As IComArc) As Esprit.Arc
        With comArc
            Dim centerPoint As Esprit.Point
            With .CenterPoint : centerPoint = Document.GetPoint(.X, .Y, .Z) : End With
            Dim arc As Esprit.Arc = Document.GetArc(
                    centerPoint, .Radius, .StartAngle, .EndAngle)
            ' ReSharper disable Expression is always assigned
            With .U : arc.Ux = .X : arc.Uy = .Y : arc.Uz = .Z : End With
            With .V : arc.Vx = .X : arc.Vy = .Y : arc.Vz = .Z : End With
            ' ReSharper restore Expression is always assigned
            Return arc
        End With
    End Function

    ''' <summary> Converts to Circle. </summary>
    '''
    ''' <param name="comCircle"> The Com Circle. </param>
    '''
    ''' <returns> Circle. </returns>
    Public Shared Function ConvertToCircle(
                           ByVal comCircle As IComCircle) As Esprit.Circle
        Return CheckAttributes(CCircle(GraphicsCollection.Add(comCircle)))
    End Function

    ''' <summary> Converts to Virtual Circle. </summary>
    '''
    ''' <param name="comCircle"> The Com Circle. </param>
    '''
    ''' <returns> Esprit Circle without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualCircle(
                           ByVal comCircle As IComCircle) As Esprit.Circle
        With comCircle
            Dim centerPoint As Esprit.Point
            With .CenterPoint : centerPoint = Document.GetPoint(.X, .Y, .Z) : End With
            Dim circle As Esprit.Circle = _
                Document.GetCircle(centerPoint, .Radius)
            ' ReSharper disable Expression is always assigned
            With .U : circle.Ux = .X : circle.Uy = .Y : circle.Uz = .Z : End With
            With .V : circle.Vx = .X : circle.Vy = .Y : circle.Vz = .Z : End With
            ' ReSharper restore Expression is always assigned
            Return circle
        End With
    End Function

    ''' <summary> Converts to Curve. </summary>
    '''
    ''' <param name="comCurve"> The Com Curve. </param>
    '''
    ''' <returns> Curve. </returns>
    Public Shared Function ConvertToCurve(
                           ByVal comCurve As IComCurve) As Esprit.Curve
        ' Curves are added through Document.Curves rather than GraphicsCollection. They have
        ' no virtual variant, so ConvertToVirtualGraphicObject returns Nothing for them.
        Return CheckAttributes(CCurve(Document.Curves.Add(comCurve)))
    End Function

    ''' <summary> Converts to Line. </summary>
    '''
    ''' <param name="comLine"> The Com Line. </param>
    '''
    ''' <returns> Line. </returns>
    Public Shared Function ConvertToLine(
                           ByVal comLine As IComLine) As Esprit.Line
        Return CheckAttributes(CLine(GraphicsCollection.Add(comLine)))
    End Function

    ''' <summary> Converts to Virtual Line. </summary>
    '''
    ''' <param name="comLine"> The Com Line. </param>
    '''
    ''' <returns> Esprit Line without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualLine(
                           ByVal comLine As IComLine) As Esprit.Line
        With comLine
            Dim linePoint As Esprit.Point
            With .Point : linePoint = Document.GetPoint(.X, .Y, .Z) : End With
            With .Vector
                ' The line is built from one point plus the direction components. Vector
                ' values are passed as they stand.
                Return Document.GetLine(linePoint, .X, .Y, .Z)
            End With
        End With
    End Function

    ''' <summary> Converts to Point. </summary>
    '''
    ''' <param name="comPoint"> The Com Point. </param>
    '''
    ''' <returns> Point. </returns>
    Public Shared Function ConvertToPoint(
                           ByVal comPoint As IComPoint) As Esprit.Point
        Return CheckAttributes(CPoint(GraphicsCollection.Add(comPoint)))
    End Function

    ''' <summary> Converts to Virtual Point. </summary>
    '''
    ''' <param name="comPoint"> The Com Point. </param>
    '''
    ''' <returns> Esprit Point without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualPoint(
                           ByVal comPoint As IComPoint) As Esprit.Point
        With comPoint
            Return Document.GetPoint(.X, .Y, .Z)
        End With
    End Function

    ''' <summary> Converts to Virtual Points. </summary>
    '''
    ''' <param name="comPoints"> A variable-length parameters list containing Com Points. </param>
    '''
    ''' <returns> Esprit Points without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualPoints(
                            ByVal ParamArray comPoints() As IComPoint) As Esprit.Point()
        ' An empty array gives an upper bound of -1, which makes an empty result and skips the
        ' loop. A call with no arguments passes an empty array, not Nothing.
        Dim upperBound As Int32 = comPoints.GetUpperBound(0)
        Dim points As Esprit.Point() = New Esprit.Point(upperBound) {}
        For i As Int32 = 0 To upperBound
            points(i) = ConvertToVirtualPoint(comPoints(i))
        Next
        Return points
    End Function

    ''' <summary> Converts to Segment. </summary>
    '''
    ''' <param name="comSegment"> The Com Segment. </param>
    '''
    ''' <returns> Segment. </returns>
    Public Shared Function ConvertToSegment(
                           ByVal comSegment As IComSegment) As Esprit.Segment
        Return CheckAttributes(CSegment(GraphicsCollection.Add(comSegment)))
    End Function

    ''' <summary> Converts to Virtual Segment. </summary>
    '''
    ''' <param name="comSegment"> The Segment Point. </param>
    '''
    ''' <returns> Esprit Segment without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualSegment(
                           ByVal comSegment As IComSegment) As Esprit.Segment
        ' The bound 1 allocates two elements, start at index 0 and end at index 1.
        Dim points As Esprit.Point() = New Esprit.Point(1) {}
        With comSegment
            With .StartPoint : points(0) = Document.GetPoint(.X, .Y, .Z) : End With
            With .EndPoint : points(1) = Document.GetPoint(.X, .Y, .Z) : End With
        End With
        Return Document.GetSegment(points(0), points(1))
    End Function

    ''' <summary> Converts to Virtual Segments. </summary>
    '''
    ''' <param name="comSegments"> A variable-length parameters list containing Com Segments. </param>
    '''
    ''' <returns> Esprit Segments without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualSegments(
                            ByVal ParamArray comSegments() As IComSegment) As Esprit.Segment()
        ' An empty array gives an upper bound of -1, so an empty result is returned.
        Dim upperBound As Int32 = comSegments.GetUpperBound(0)
        Dim segments As Esprit.Segment() = New Esprit.Segment(upperBound) {}
        For i As Int32 = 0 To upperBound
            segments(i) = ConvertToVirtualSegment(comSegments(i))
        Next i
        Return segments
    End Function

    ''' <summary> Converts to Virtual Graphic Object. </summary>
    '''
    ''' <param name="baseObject"> The Com Geo Base. </param>
    '''
    ''' <returns> Esprit Graphic Object without insert to a geometry. </returns>
    Public Shared Function ConvertToVirtualGraphicObject(
                           ByVal baseObject As ComGeoBase) As Esprit.GraphicObject
        ' There is no geoCurve case here, unlike ConvertToGraphicObject, so curves and any
        ' other type yield Nothing.
        Select Case baseObject.Type
            Case geoElementType.geoArc
                Return CGraphicObject(ConvertToVirtualArc(CComArc(baseObject)))
            Case geoElementType.geoCircle
                Return CGraphicObject(ConvertToVirtualCircle(CComCircle(baseObject)))
            Case geoElementType.geoLine
                Return CGraphicObject(ConvertToVirtualLine(CComLine(baseObject)))
            Case geoElementType.geoPoint
                Return CGraphicObject(ConvertToVirtualPoint(CComPoint(baseObject)))
            Case geoElementType.geoSegment
                Return CGraphicObject(ConvertToVirtualSegment(CComSegment(baseObject)))
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary> Converts to Segments. </summary>
    '''
    ''' <param name="comSegments"> A variable-length parameters list containing com segments. </param>
    '''
    ''' <returns> Segments. </returns>
    Public Shared Function ConvertToSegments(
                            ByVal ParamArray comSegments() As IComSegment) As Esprit.Segment()
        ' Segments are added one at a time. If an Add or CheckAttributes call throws, the
        ' segments already added stay in the document.
        With GraphicsCollection
            Dim upperBound As Int32 = comSegments.GetUpperBound(0)
            Dim segments As Esprit.Segment() = New Esprit.Segment(upperBound) {}
            For i As Int32 = 0 To upperBound
                segments(i) = CheckAttributes(CSegment(.Add(comSegments(i))))
            Next
            Return segments
        End With
    End Function

    ''' <summary> Converts the base object <see cref="ComGeoBase">ComGeoBase</see> to Esprit.GraphicObject </summary>
    '''
    ''' <param name="baseObject"> The base object. </param>
    '''
    ''' <Returns> A <see cref="Esprit.GraphicObject">Graphic Object</see>. </Returns>
    Public Shared Function ConvertToGraphicObject(
                           ByVal baseObject As ComGeoBase) As Esprit.GraphicObject
        ' Same type set as ConvertToVirtualGraphicObject plus geoCurve. Anything else yields
        ' Nothing and adds nothing to the document.
        Select Case baseObject.Type
            Case geoElementType.geoArc
                Return CGraphicObject(ConvertToArc(CComArc(baseObject)))
            Case geoElementType.geoCircle
                Return CGraphicObject(ConvertToCircle(CComCircle(baseObject)))
            Case geoElementType.geoCurve
                Return CGraphicObject(ConvertToCurve(CComCurve(baseObject)))
            Case geoElementType.geoLine
                Return CGraphicObject(ConvertToLine(CComLine(baseObject)))
            Case geoElementType.geoPoint
                Return CGraphicObject(ConvertToPoint(CComPoint(baseObject)))
            Case geoElementType.geoSegment
                Return CGraphicObject(ConvertToSegment(CComSegment(baseObject)))
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary> Converts to Com Complex Arc. </summary>
    '''
    ''' <param name="comArc"> The Com Arc. </param>
    '''
    ''' <returns> Com Complex Arc. </returns>
    Public Shared Function ConvertToComComplexArc(
                           ByVal comArc As IComArc) As ComComplexArc
        With comArc
            ' Centre, radius, angles and U and V are taken from the source arc, so the complex
            ' arc covers the same span in the same plane.
            Return GetComComplexArc(.CenterPoint, .Radius, .StartAngle, .EndAngle,
                                    0.0, .Radius, .U, .V)
        End With
    End Function

    ''' <summary> Converts to Com Ellipse Arc. </summary>
    '''
    ''' <param name="comArc"> The Com Arc. </param>
    '''
    ''' <returns> Com Ellipse Arc. </returns>
    Public Shared Function ConvertToComEllipseArc(
                           ByVal comArc As IComArc) As ComEllipseArc
        With comArc
            ' Centre, radius, angles and U and V are taken from the source arc, so the ellipse
            ' arc covers the same span in the same plane.
            Return GetComEllipseArc(.CenterPoint, .Radius, .StartAngle, .EndAngle,
                                    0.0, .Radius, .U, .V)
        End With
    End Function

    ''' <summary> Transforms the Com Matrix to string. </summary>
    '''
    ''' <param name="comMatrix"> The COM Matrix. </param>
    '''
    ''' <returns> A formatted string representation of the com matrix. </returns>
    '''
    ''' <remarks> The string representation contains the point and the vectors U, V and W. </remarks>
    Public Shared Function ToString(
                           ByVal comMatrix As IComMatrix) As String
        With comMatrix
            ' Each part reuses the three-value point or vector format, for example
            ' "P(1.000000, 2.000000, 0.000000), U(1.000000, 0.000000, 0.000000), ...".
            Return String.Format("P{0}, U{1}, V{2}, W{3}",
                                 ToString(.P), ToString(.U), ToString(.V), ToString(.W))
        End With
    End Function

    ''' <summary> Transforms the Com Point to string. </summary>
    '''
    ''' <param name="comPoint"> The Com Point. </param>
    '''
    ''' <returns> A formatted string representation of the com point. </returns>
    Public Shared Function ToString(
                           ByVal comPoint As IComPoint) As String
        With comPoint
            ' F6 rounds to six decimals, so 1.23456789 prints as 1.234568. String.Format uses
            ' the current culture, so under a culture with a decimal comma the separators
            ' become ambiguous.
            Return String.Format("({0:F6}, {1:F6}, {2:F6})", .X, .Y, .Z)
        End With
    End Function

    ''' <summary> Transforms the Com Vector to string. </summary>
    '''
    ''' <param name="comVector"> The Com Vector. </param>
    '''
    ''' <returns> A formatted string representation of the com vector. </returns>
    Public Shared Function ToString(
                           ByVal comVector As IComVector) As String
        With comVector
            ' Same six-decimal, current-culture format as points, so a vector (0, 0, 1) prints
            ' as "(0.000000, 0.000000, 1.000000)".
            Return String.Format("({0:F6}, {1:F6}, {2:F6})", .X, .Y, .Z)
        End With
    End Function
#End Region
End Class
