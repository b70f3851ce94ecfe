Option Strict Off
Option Explicit On

Imports CallaNia.AnnexLibraries.EspritAnnex.GraphicObjectUtilities

''' <summary>
''' Class to manages attributes to ESPRIT objects such as
''' hatches, dimensions, chains, curves, circles, points, arcs, solids and surface.
''' </summary>
Public Class AttributesUtilities
    Inherits AttributesUtilitiesBase

#Region "Check existing attributes IF UseDefaultAttributes"


    ''' <summary>
    ''' Check attributes for a GraphicObject
    ''' </summary>
    ''' <param name="graphicObject">The graphicObject to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(Of T As Esprit.IGraphicObject)(ByVal graphicObject As T) As T
        ' Objects are styled only when UseDefaultAttributes is on. Otherwise the argument
        ' comes back unchanged, so the call can be used inline either way.
        If EspritManager.Configuration.UseDefaultAttributes Then
            SetDefaultAttributes(graphicObject)
        End If
        ' The same object passed in is returned, styled or not.
        CheckAttributes = graphicObject
    End Function


    ''' <summary>
    ''' Check attributes for a collection of ESPRIT GraphicObject
    ''' </summary>
    ''' <param name="graphicObjects">The graphicObjects to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(Of T As Esprit.IGraphicObject)(ByVal graphicObjects() As T) As T()
        If EspritManager.Configuration.UseDefaultAttributes Then
            ' The array is copied into a list so ForEach can be used. The array itself is
            ' returned, with the same length and order. An empty array does nothing, and a
            ' null array throws ArgumentNullException only when default attributes are on.
            Dim lGraphicObjects As List(Of T) = graphicObjects.Cast(Of T).ToList

            lGraphicObjects.ForEach(Sub(item)
                                        SetDefaultAttributes(item)
                                    End Sub)

        End If
        Return graphicObjects
    End Function


    ''' <summary>
    ''' Check attributes for a IEnumerable of ESPRIT GraphicObject
    ''' </summary>
    ''' <param name="graphicObjects">The graphicObjects to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(Of T As Esprit.IGraphicObject)(ByVal graphicObjects As IEnumerable(Of T)) As IEnumerable(Of T)
        If EspritManager.Configuration.UseDefaultAttributes Then

            ' The sequence is enumerated once into a list, and the original sequence, not the
            ' list, is returned. A deferred query passed in will run again when the caller
            ' enumerates the result. A null argument throws ArgumentNullException only when
            ' default attributes are on.
            Dim lGraphicObjects As List(Of T) = graphicObjects.Cast(Of T).ToList

            lGraphicObjects.ForEach(Sub(item)
                                        SetDefaultAttributes(item)
                                    End Sub)

        End If
        Return graphicObjects
    End Function

    ''' <summary>
    ''' Check attributes for a IEnumerable of ESPRIT GraphicObject
    ''' </summary>
    ''' <param name="graphicObjects">The graphicObjects to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal graphicObjects As IEnumerable(Of Esprit.IGraphicObject)) As IEnumerable(Of Esprit.IGraphicObject)
        ' Non-generic overload for IEnumerable(Of IGraphicObject). Visual Basic prefers it
        ' over the generic IEnumerable(Of T) overload when both fit. It loops directly without
        ' copying the sequence.
        If EspritManager.Configuration.UseDefaultAttributes Then

            For Each item As Esprit.IGraphicObject In graphicObjects
                SetDefaultAttributes(item)
            Next

        End If
        Return graphicObjects
    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT SelectionSet
    ''' </summary>
    ''' <param name="selectionSet">The selectioSet to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal selectionSet As Esprit.SelectionSet) As Esprit.SelectionSet
        If EspritManager.Configuration.UseDefaultAttributes Then
            With selectionSet
                Dim objectIdx As Integer

                ' SelectionSet items are indexed from 1, hence 1 To Count. An empty set runs
                ' no pass, and items for which IsGraphicObject returns False are skipped.
                For objectIdx = 1 To .Count

                    ' Initialised to Nothing on every pass because a Visual Basic local
                    ' declared inside a loop otherwise keeps its value between passes, which
                    ' could carry the previous item's object into this one.
                    Dim graphicObject As Esprit.GraphicObject = Nothing
                    If IsGraphicObject(.Item(objectIdx), graphicObject) Then
                        ' The explicit type argument pins this call to the generic overload,
                        ' which dispatches on GraphicObjectType rather than on the declared
                        ' GraphicObject type.
                        SetDefaultAttributes(Of Esprit.GraphicObject)(graphicObject)
                    End If
                Next


            End With
        End If
        Return selectionSet

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Annotation
    ''' </summary>
    ''' <param name="annotation">The Annotation to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal annotation As Esprit.Annotation) As Esprit.Annotation

        ' The flag and all settings are read from EspritManager.Configuration on every call,
        ' so a change in configuration applies to the next call.
        With EspritManager.Configuration
            If .UseDefaultAttributes Then

                ' Text annotations take only the notes colour. Every other annotation type
                ' takes the dimension colour, line type and line weight.
                Select Case annotation.AnnotationType
                    Case EspritConstants.espAnnotationType.espAnnotationText
                        ' Change color for type text
                        annotation.Color = .ConfigurationNotes.Color
                    Case Else
                        ' Inside this nested With, .Color, .LineType and .LineWeight refer to
                        ' ConfigurationDimensions, not to the outer configuration.
                        With .ConfigurationDimensions
                            ' This branch returns the SetAttributes result directly. The text
                            ' branch falls through to the assignment below and returns the
                            ' annotation passed in.
                            Return SetAttributes(Of Esprit.Annotation)(annotation, .Color, .LineType, .LineWeight)
                        End With
                End Select

            End If

        End With

        CheckAttributes = annotation
    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Arc
    ''' </summary>
    ''' <param name="arc">The Arc to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal arc As Esprit.Arc) As Esprit.Arc

        With EspritManager.Configuration

            If .UseDefaultAttributes Then
                With .ConfigurationArcs
                    ' The SetAttributes result is discarded. The arc passed in is what this
                    ' overload returns.
                    SetAttributes(Of Esprit.Arc)(arc, .Color, .LineType, .LineWeight)
                End With
            End If

        End With


        CheckAttributes = arc

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Circle
    ''' </summary>
    ''' <param name="circle">The Circle to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal circle As Esprit.Circle) As Esprit.Circle

        With EspritManager.Configuration

            If .UseDefaultAttributes Then
                With .ConfigurationCircles
                    SetAttributes(Of Esprit.Circle)(circle, .Color, .LineType, .LineWeight)
                End With
            End If

        End With

        CheckAttributes = circle
    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Curve
    ''' </summary>
    ''' <param name="curve">The Curve to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal curve As Esprit.Curve) As Esprit.Curve

        With EspritManager.Configuration

            If .UseDefaultAttributes Then
                With .ConfigurationCurves
                    SetAttributes(Of Esprit.Curve)(curve, .Color, .LineType, .LineWeight)
                End With
            End If

        End With

        CheckAttributes = curve

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Dimension
    ''' </summary>
    ''' <param name="dimension">The Dimension to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal dimension As Esprit.Dimension) As Esprit.Dimension

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationDimensions
                    SetAttributes(Of Esprit.Dimension)(dimension, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = dimension
    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT FeatureChain
    ''' </summary>
    ''' <param name="featureChain">The FeatureChain to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal featureChain As Esprit.FeatureChain) As Esprit.FeatureChain

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationFeatureChains
                    SetAttributes(Of Esprit.FeatureChain)(featureChain, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = featureChain
    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT FeaturePtop
    ''' </summary>
    ''' <param name="featurePtop">The FeaturePtop to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal featurePtop As Esprit.FeaturePtop) As Esprit.FeaturePtop

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationFeaturePtops
                    SetAttributes(Of Esprit.FeaturePtop)(featurePtop, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = featurePtop
    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Hatch
    ''' </summary>
    ''' <param name="hatch">The Hatch to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal hatch As Esprit.Hatch) As Esprit.Hatch

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                ' Hatches take the dimension settings here. The generic SetDefaultAttributes
                ' leaves hatches untouched, so a hatch passed as IGraphicObject is treated
                ' differently.
                With .ConfigurationDimensions
                    SetAttributes(Of Esprit.Hatch)(hatch, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = hatch

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Leader
    ''' </summary>
    ''' <param name="leader">The Leader to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal leader As Esprit.Leader) As Esprit.Leader

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                ' Leaders share the dimension settings, as they do in the generic dispatch.
                With .ConfigurationDimensions
                    SetAttributes(Of Esprit.Leader)(leader, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = leader

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Line
    ''' </summary>
    ''' <param name="line">The Line to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal line As Esprit.Line) As Esprit.Line

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationLines
                    SetAttributes(Of Esprit.Line)(line, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = line

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Notes
    ''' </summary>
    ''' <param name="notes">The Notes to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal notes As Esprit.Notes) As Esprit.Notes

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                ' Only the colour is set for notes, as in the generic dispatch.
                notes.Color = .ConfigurationNotes.Color
            End If
        End With

        CheckAttributes = notes

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Operation
    ''' </summary>
    ''' <param name="operation">The Operation to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal operation As Esprit.PartOperation) As Esprit.PartOperation

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationOperations
                    SetAttributes(Of Esprit.PartOperation)(operation, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = operation

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Point
    ''' </summary>
    ''' <param name="point">The Point to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal point As Esprit.Point) As Esprit.Point

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationPoints
                    ' Only colour and line weight are set for points, as in the generic
                    ' dispatch. The point's line type is left as it is.
                    point.Color = .Color
                    point.LineWeight = .LineWeight
                End With
            End If
        End With

        CheckAttributes = point

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Segment
    ''' </summary>
    ''' <param name="segment">The Segment to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal segment As Esprit.Segment) As Esprit.Segment

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationSegments
                    SetAttributes(Of Esprit.Segment)(segment, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributes = segment

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT Solid
    ''' </summary>
    ''' <param name="solid">The Solid to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal solid As Esprit.Solid) As Esprit.Solid

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                ' Only the solid model colour is applied, matching the espSolid case of the
                ' generic dispatch.
                solid.Color = .ConfigurationSolidModel.Color
            End If
        End With

        CheckAttributes = solid

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT STL_Model
    ''' </summary>
    ''' <param name="stl_Model">The STL_Model to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal stl_Model As Esprit.STL_Model) As Esprit.STL_Model

        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationSTL_Model
                    SetAttributes(Of Esprit.STL_Model)(stl_Model, .Color, .LineType, .LineWeight)
                End With

            End If
        End With

        CheckAttributes = stl_Model

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT surface
    ''' </summary>
    ''' <param name="surface">The surface to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributesSurface(ByVal surface As Esprit.GraphicObject) As Esprit.GraphicObject

        ' Surfaces and surface curves are both typed as Esprit.GraphicObject, so these two
        ' checks cannot overload each other and carry their own names. The caller picks which
        ' settings apply.
        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationSurfaces
                    SetAttributes(Of Esprit.GraphicObject)(surface, .Color, .LineType, .LineWeight)
                End With

            End If
        End With

        CheckAttributesSurface = surface

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT surface curve
    ''' </summary>
    ''' <param name="surfaceCurve">The surfaceCurve to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributesSurfaceCurve(ByVal surfaceCurve As Esprit.GraphicObject) As Esprit.GraphicObject

        ' Uses the surface geometry settings, the same ones the generic dispatch applies to
        ' espSurfaceGeom.
        With EspritManager.Configuration
            If .UseDefaultAttributes Then
                With .ConfigurationSurfaceGeometry
                    SetAttributes(Of Esprit.GraphicObject)(surfaceCurve, .Color, .LineType, .LineWeight)
                End With
            End If
        End With

        CheckAttributesSurfaceCurve = surfaceCurve

    End Function

    ''' <summary>
    ''' Check attributes for a ESPRIT WorkCoordinate
    ''' </summary>
    ''' <param name="workCoordinate">The WorkCoordinate to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function CheckAttributes(ByVal workCoordinate As Esprit.WorkCoordinate) As Esprit.WorkCoordinate

        ' NOTE: Currently, default work coordinate attributes aren't used

        CheckAttributes = workCoordinate

    End Function

#End Region

#Region "Set default attributes Unconditional"

    ''' <summary>
    ''' Set default attributes for ESPRIT IGraphicObject
    ''' </summary>
    ''' <param name="graphicObject">The graphicObject to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(Of T As Esprit.IGraphicObject)(ByVal graphicObject As T) As T

        With EspritManager.Configuration

            ' Dispatches on GraphicObjectType rather than on T, so any IGraphicObject gets the
            ' settings for its runtime kind. Kinds with no case, and those with an empty case,
            ' come back unchanged.
            Select Case graphicObject.GraphicObjectType

                ' Every espAnnotation takes the dimension settings here, including text
                ' annotations. Only the typed Annotation overloads give text annotations the
                ' notes colour instead.
                Case EspritConstants.espGraphicObjectType.espAnnotation,
                     EspritConstants.espGraphicObjectType.espDimension,
                     EspritConstants.espGraphicObjectType.espLeader

                    With .ConfigurationDimensions
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espNotes

                    ' Notes take only the notes colour. Line type and weight are not set.
                    graphicObject.Color = .ConfigurationNotes.Color

                Case EspritConstants.espGraphicObjectType.espArc

                    With .ConfigurationArcs
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espCircle

                    With .ConfigurationCircles
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espCurve

                    With .ConfigurationCurves
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                ' A hatch reaching this dispatch, including one from a collection or a
                ' selection set, is left as it is. The typed Hatch overloads instead apply the
                ' dimension settings, so the result depends on which overload the caller's
                ' static type selects.
                Case EspritConstants.espGraphicObjectType.espHatch
                ' Do nothing, hatches don't have attributes

                Case EspritConstants.espGraphicObjectType.espFeaturePtop

                    With .ConfigurationFeaturePtops
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espLine

                    With .ConfigurationLines
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espOperation

                    With .ConfigurationOperations
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espPoint

                    ' Points get colour and line weight only. No line type is written.
                    With .ConfigurationPoints
                        graphicObject.Color = .Color
                        graphicObject.LineWeight = .LineWeight
                    End With

                Case EspritConstants.espGraphicObjectType.espSegment

                    With .ConfigurationSegments
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espSolid

                    ' Solids take only the solid model colour. Line type and line weight stay
                    ' as they are.
                    graphicObject.Color = .ConfigurationSolidModel.Color

                Case EspritConstants.espGraphicObjectType.espSTL_Model

                    With .ConfigurationSTL_Model
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espSurface

                    ' espSurface maps to the surface settings and espSurfaceGeom to the
                    ' surface geometry settings, matching SetDefaultAttributesSurface and
                    ' SetDefaultAttributesSurfaceCurve.
                    With .ConfigurationSurfaces
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espSurfaceGeom

                    With .ConfigurationSurfaceGeometry
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espTurningFeature
                    ' Do nothing, turning features are defined in espFeatureChain or in espFeaturePtop

                Case EspritConstants.espGraphicObjectType.espWorkCoordinate
                    ' Do nothing

                Case EspritConstants.espGraphicObjectType.espFeatureChain,
                     EspritConstants.espGraphicObjectType.espFeatureSet,
                     EspritConstants.espGraphicObjectType.espFreeFormFeature

                    ' Feature chains, feature sets and free-form features all share the
                    ' feature chain settings. No separate settings exist for the latter two.
                    With .ConfigurationFeatureChains
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With

                Case EspritConstants.espGraphicObjectType.espTurningFeatureChain

                    ' DirectCast needs the runtime object to be a TurningFeatureChain or it
                    ' throws InvalidCastException. Profile types other than chain profile and
                    ' groove fall through with attributes unchanged.
                    Select Case DirectCast(CObj(graphicObject), Esprit.TurningFeatureChain).ProfileType

                        Case EspritConstants.espTurningFeatureProfileType.espTurningFeatureChainProfile

                            With .ConfigurationTurningFeatureChainProfile
                                SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                            End With

                        Case EspritConstants.espTurningFeatureProfileType.espTurningFeatureChainGroove

                            With .ConfigurationTurningFeatureChainGroove
                                SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                            End With

                    End Select

            End Select

        End With

        ' The object passed in is returned, whether or not its kind matched a case.
        SetDefaultAttributes = graphicObject

    End Function

    ''' <summary>
    ''' Set default attributes for collection of ESPRIT IGraphicObject
    ''' </summary>
    ''' <param name="graphicObjects">The graphicObjects to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(Of T As Esprit.IGraphicObject)(ByVal graphicObjects As IEnumerable(Of T)) As IEnumerable(Of T)

        ' Runs whether or not UseDefaultAttributes is on. ToList enumerates the sequence once,
        ' a null argument throws ArgumentNullException, and the original sequence is returned.
        Dim lGraphicObjects As List(Of T) = graphicObjects.ToList

        lGraphicObjects.ForEach(Sub(item)
                                    SetDefaultAttributes(item)
                                End Sub)

        Return graphicObjects

    End Function

    ''' <summary>
    ''' Set default attributes for collection of ESPRIT IGraphicObject
    ''' </summary>
    ''' <param name="graphicObjects">The graphicObjects to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(Of T As Esprit.IGraphicObject)(ByVal graphicObjects() As T) As T()

        ' Unconditional. The array is copied into a list only to use ForEach, and the array
        ' itself is returned.
        Dim lGraphicObjects As List(Of T) = graphicObjects.ToList

        lGraphicObjects.ForEach(Sub(item)
                                    SetDefaultAttributes(item)
                                End Sub)

        Return graphicObjects

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT SelectionSet
    ''' </summary>
    ''' <param name="selectionSet">The selectioSet to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal selectionSet As Esprit.SelectionSet) As Esprit.SelectionSet
        ' Unconditional counterpart of the selection set check. Every graphic item is styled
        ' regardless of UseDefaultAttributes.
        With selectionSet
            Dim objectIdx As Integer

            ' Indexed from 1 To Count. An empty set does nothing, and items rejected by
            ' IsGraphicObject are skipped.
            For objectIdx = 1 To .Count

                ' Initialised to Nothing on every pass because a Visual Basic local declared
                ' inside a loop otherwise keeps the previous item's object between passes.
                Dim graphicObject As Esprit.GraphicObject = Nothing
                If IsGraphicObject(.Item(objectIdx), graphicObject) Then
                    ' The explicit type argument selects the generic overload, so each item is
                    ' styled by its runtime GraphicObjectType.
                    SetDefaultAttributes(Of Esprit.GraphicObject)(graphicObject)
                End If
            Next

        End With

        SetDefaultAttributes = selectionSet

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Annotation
    ''' </summary>
    ''' <param name="annotation">The Annotation to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal annotation As Esprit.Annotation) As Esprit.Annotation

        With EspritManager.Configuration
            ' Text annotations get the notes colour only. Any other AnnotationType gets the
            ' full dimension settings, and both branches return, so Case Else covers every
            ' remaining type.
            Select Case annotation.AnnotationType
                Case EspritConstants.espAnnotationType.espAnnotationText
                    ' Change color for type text

                    annotation.Color = .ConfigurationNotes.Color
                    Return annotation

                Case Else
                    With .ConfigurationDimensions
                        Return SetAttributes(Of Esprit.Annotation)(annotation, .Color, .LineType, .LineWeight)
                    End With

            End Select

        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Arc
    ''' </summary>
    ''' <param name="arc">The Arc to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal arc As Esprit.Arc) As Esprit.Arc

        ' The typed SetDefaultAttributes overloads ignore UseDefaultAttributes and return
        ' whatever SetAttributes returns.
        With EspritManager.Configuration.ConfigurationArcs
            Return SetAttributes(Of Esprit.Arc)(arc, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Circle
    ''' </summary>
    ''' <param name="circle">The Circle to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal circle As Esprit.Circle) As Esprit.Circle

        With EspritManager.Configuration.ConfigurationCircles
            Return SetAttributes(Of Esprit.Circle)(circle, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Curve
    ''' </summary>
    ''' <param name="curve">The Curve to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal curve As Esprit.Curve) As Esprit.Curve

        With EspritManager.Configuration.ConfigurationCurves
            Return SetAttributes(Of Esprit.Curve)(curve, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Dimension
    ''' </summary>
    ''' <param name="dimension">The Dimension to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal dimension As Esprit.Dimension) As Esprit.Dimension

        With EspritManager.Configuration.ConfigurationDimensions
            Return SetAttributes(Of Esprit.Dimension)(dimension, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT FeatureChain
    ''' </summary>
    ''' <param name="featureChain">The FeatureChain to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal featureChain As Esprit.FeatureChain) As Esprit.FeatureChain

        With EspritManager.Configuration.ConfigurationFeatureChains
            Return SetAttributes(Of Esprit.FeatureChain)(featureChain, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT FeaturePtop
    ''' </summary>
    ''' <param name="featurePtop">The FeaturePtop to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal featurePtop As Esprit.FeaturePtop) As Esprit.FeaturePtop

        With EspritManager.Configuration.ConfigurationFeaturePtops
            Return SetAttributes(Of Esprit.FeaturePtop)(featurePtop, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Hatch
    ''' </summary>
    ''' <param name="hatch">The Hatch to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal hatch As Esprit.Hatch) As Esprit.Hatch

        ' Hatches take the dimension settings. The generic dispatch skips espHatch, so only
        ' this typed overload styles a hatch.
        With EspritManager.Configuration.ConfigurationDimensions
            Return SetAttributes(Of Esprit.Hatch)(hatch, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Leader
    ''' </summary>
    ''' <param name="leader">The Leader to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal leader As Esprit.Leader) As Esprit.Leader
        With EspritManager.Configuration.ConfigurationDimensions
            Return SetAttributes(Of Esprit.Leader)(leader, .Color, .LineType, .LineWeight)
        End With
    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Line
    ''' </summary>
    ''' <param name="line">The Line to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal line As Esprit.Line) As Esprit.Line

        With EspritManager.Configuration.ConfigurationLines
            Return SetAttributes(Of Esprit.Line)(line, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Notes
    ''' </summary>
    ''' <param name="notes">The Notes to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal notes As Esprit.Notes) As Esprit.Notes
        notes.Color = EspritManager.Configuration.ConfigurationNotes.Color
        Return notes
    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Operation
    ''' </summary>
    ''' <param name="operation">The Operation to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal operation As Esprit.PartOperation) As Esprit.PartOperation

        With EspritManager.Configuration.ConfigurationOperations
            Return SetAttributes(Of Esprit.PartOperation)(operation, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Point
    ''' </summary>
    ''' <param name="point">The Point to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal point As Esprit.Point) As Esprit.Point

        With EspritManager.Configuration.ConfigurationPoints
            ' Colour and line weight only. The point's line type is not touched.
            point.Color = .Color
            point.LineWeight = .LineWeight
        End With

        Return point

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Segment
    ''' </summary>
    ''' <param name="segment">The Segment to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal segment As Esprit.Segment) As Esprit.Segment

        With EspritManager.Configuration.ConfigurationSegments
            Return SetAttributes(Of Esprit.Segment)(segment, .Color, .LineType, .LineWeight)
        End With

    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT Solid
    ''' </summary>
    ''' <param name="solid">The Solid to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal solid As Esprit.Solid) As Esprit.Solid
        solid.Color = EspritManager.Configuration.ConfigurationSolidModel.Color
        Return solid
    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT STL_Model
    ''' </summary>
    ''' <param name="stl_Model">The stl_Model to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal stl_Model As Esprit.STL_Model) As Esprit.STL_Model
        With EspritManager.Configuration.ConfigurationSTL_Model
            Return SetAttributes(Of Esprit.STL_Model)(stl_Model, .Color, .LineType, .LineWeight)
        End With
    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT surface
    ''' </summary>
    ''' <param name="surface">The surface to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributesSurface(ByVal surface As Esprit.GraphicObject) As Esprit.GraphicObject
        ' Named apart from SetDefaultAttributes because it shares the Esprit.GraphicObject
        ' parameter type with SetDefaultAttributesSurfaceCurve.
        With EspritManager.Configuration.ConfigurationSurfaces
            Return SetAttributes(Of Esprit.GraphicObject)(surface, .Color, .LineType, .LineWeight)
        End With
    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT surface curve
    ''' </summary>
    ''' <param name="surfaceCurve">The surfaceCurve to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributesSurfaceCurve(ByVal surfaceCurve As Esprit.GraphicObject) As Esprit.GraphicObject
        With EspritManager.Configuration.ConfigurationSurfaceGeometry
            Return SetAttributes(Of Esprit.GraphicObject)(surfaceCurve, .Color, .LineType, .LineWeight)
        End With
    End Function

    ''' <summary>
    ''' Set default attributes for ESPRIT WorkCoordinate
    ''' </summary>
    ''' <param name="workCoordinate">The WorkCoordinate to apply default attributes</param>
    ''' <returns></returns>
    Public Shared Function SetDefaultAttributes(ByVal workCoordinate As Esprit.WorkCoordinate) As Esprit.WorkCoordinate

        ' NOTE: Currently, default work coordinate attributes aren't used

        Return workCoordinate

    End Function

#End Region


End Class
