' Turns live geometry objects into their matching data wrappers. GetComGeoBaseData switches on the
' element's Type, casts the element to the interface for that type and builds the wrapper. Arcs
' are routed through GetComArcData, which picks ComArc360Data when SweepIsTwicePi holds for the
' arc's start and end angles.
Option Strict On
Option Explicit On

Imports System.Runtime.CompilerServices
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TypeConverters
Imports CallaNia.AnnexLibraries.MathAnnex.TrigonometryUtilities
Imports EspritGeometryBase


Public Class ComGeometryDataUtilities


    Public Shared Function GetComArcData(ByVal comArc As IComArc) As ComArcData

        ' Check for and handle a possible 360 arc.
        With comArc
            ' Both branches return a ComArcData, since ComArc360Data derives from it; callers
            ' reach the extra DiameterRounded only through the derived type.
            If SweepIsTwicePi(.StartAngle, .EndAngle) Then
                Return New ComArc360Data(comArc)
            Else
                Return New ComArcData(comArc)
            End If
        End With

    End Function


    Public Shared Function GetComGeoBaseData(ByVal comGeoBase As EspritGeometryBase.ComGeoBase) As IExpandableProperty
        ' Each cast assumes the object implements the interface that matches its Type; if it does
        ' not, DirectCast throws InvalidCastException.
        Select Case comGeoBase.Type


            Case geoElementType.geoArc
                ' Goes through GetComArcData rather than a constructor, so arcs that pass
                ' SweepIsTwicePi get ComArc360Data.
                Return GetComArcData(DirectCast(comGeoBase, IComArc))
            Case geoElementType.geoCircle
                Return New ComCircleData(DirectCast(comGeoBase, IComCircle))
            Case geoElementType.geoComplexArc
                Return New ComComplexArcData(DirectCast(comGeoBase, IComComplexArc))
            Case geoElementType.geoCurve
                Return New ComCurveData(DirectCast(comGeoBase, IComCurve))
            Case geoElementType.geoEllipse
                Return New ComEllipseData(DirectCast(comGeoBase, IComEllipse))
            Case geoElementType.geoEllipseArc
                Return New ComEllipseArcData(DirectCast(comGeoBase, IComEllipseArc))
            ' Features, feature elements and unknown types have no wrapper and raise
            ' NotImplementedException, as does any value not listed.
            Case geoElementType.geoFeature
                Throw New NotImplementedException("ComGeoBase.Type geoFeature not supported")
            Case geoElementType.geoFeatureElement
                Throw New NotImplementedException("ComGeoBase.Type geoFeatureElement not supported")
            Case geoElementType.geoLine
                Return New ComLineData(DirectCast(comGeoBase, IComLine))
            Case geoElementType.geoPoint
                Return New ComPointData(DirectCast(comGeoBase, IComPoint))
            Case geoElementType.geoSegment
                Return New ComSegmentData(DirectCast(comGeoBase, IComSegment))
            Case geoElementType.geoUnknown
                Throw New NotImplementedException("ComGeoBase.Type geoUnknown not supported")
            Case geoElementType.geoVector
                Return New ComVectorData(DirectCast(comGeoBase, IComVector))
            Case Else
                ' Should never reach here.
                Throw New NotImplementedException
        End Select
    End Function

End Class
