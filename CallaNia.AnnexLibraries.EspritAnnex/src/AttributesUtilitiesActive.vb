' Applies configured default display attributes (color, line type, line weight) to Esprit graphic
' objects, reading each group of defaults from ApplicationManager.ActiveConfiguration. The
' CheckAttributes overloads act only when the configuration's UseDefaultAttributes flag is set.
' The SetDefaultAttributes overloads apply the defaults regardless of that flag. Typed overloads
' pick a configuration group from the parameter type, while the generic overload picks it at run
' time from GraphicObjectType. The array and SelectionSet overloads loop over their items and
' route each one through that generic overload. Every method returns either the object it was
' given or the result of SetAttributes, so calls can be chained around object creation.
Imports Esprit
Imports EspritConstants

''' <summary>
''' Holds only shared members. Most overloads hand SetAttributes the object plus one configuration
''' group's Color, LineType and LineWeight; this class only decides which group supplies those three
''' values.
''' </summary>
Public Class AttributesUtilitiesActive
    Inherits AttributesUtilitiesBase

    ''' <summary>
    ''' Conditional entry point for any IGraphicObject. When UseDefaultAttributes is False the
    ''' object is returned untouched; otherwise the run-time type switch in the generic
    ''' SetDefaultAttributes does the work. An argument whose static type matches one of the typed
    ''' overloads below binds to that overload instead, because Visual Basic overload resolution
    ''' prefers the non-generic candidate.
    ''' </summary>
    Public Shared Function CheckAttributes(Of T As {IGraphicObject})(ByVal graphicObject As T) As T
        ' ActiveConfiguration is read at call time, so switching configurations changes the
        ' defaults applied by later calls; nothing is cached here.
        If ApplicationManager.ActiveConfiguration.UseDefaultAttributes Then
            SetDefaultAttributes(graphicObject)
        End If
        Return graphicObject
    End Function

    ''' <summary>
    ''' The flag is read once before the loop, so the whole array is either updated or left alone.
    ''' An empty array has upper bound -1, so the loop body never runs and the same array is
    ''' returned.
    ''' </summary>
    Public Shared Function CheckAttributes(Of T As {IGraphicObject})(ByVal graphicObjects As T()) As T()
        Dim i As Integer

        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                ' The returned array is the same instance the caller passed; no copy is made, and
                ' each element goes through the generic run-time switch individually.
                For i = 0 To graphicObjects.GetUpperBound(0)
                    SetDefaultAttributes(Of T)(graphicObjects(i))
                Next i
            End If
        End With
        Return graphicObjects
    End Function

    ''' <summary>
    ''' Uses the same gate as the array overload, but walks a SelectionSet. Items that are not
    ''' graphic objects are skipped. For example, in a set of three where only items 1 and 3 are
    ''' graphic objects, two objects receive defaults and the set itself is returned.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal selectionSet As SelectionSet) As SelectionSet
        If ApplicationManager.ActiveConfiguration.UseDefaultAttributes Then
            With selectionSet
                ' SelectionSet items are indexed from 1 to Count, not from 0; an empty set (Count
                ' 0) runs no iterations.
                For i As Integer = 1 To .Count
                    Dim graphicObject As GraphicObject = Nothing
                    ' IsGraphicObject is handed the variable, which is used as the typed object
                    ' only when the call returns True. The Dim with an initializer resets it to
                    ' Nothing on every pass, so an earlier item can never carry over into a later
                    ' iteration.
                    If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) Then
                        SetDefaultAttributes(Of GraphicObject)(graphicObject)
                    End If
                Next
            End With
        End If
        Return selectionSet
    End Function

    ''' <summary>
    ''' Annotations are split by AnnotationType rather than GraphicObjectType. Notes take only the
    ''' notes Color; every other annotation kind takes the three dimension defaults.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal annotation As Annotation) As Annotation
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                Select Case annotation.AnnotationType
                    Case espAnnotationType.espNote
                        annotation.Color = .ConfigurationNotes.Color
                    Case Else
                        With .ConfigurationDimensions
                            ' This branch returns SetAttributes' result directly. The note branch
                            ' instead falls through to the final Return with the same annotation
                            ' it modified.
                            Return SetAttributes(annotation, .Color, .LineType, .LineWeight)
                        End With
                End Select
            End If
        End With
        Return annotation
    End Function

    Public Shared Function CheckAttributes(ByVal arc As Arc) As Arc
        With ApplicationManager.ActiveConfiguration
            ' The typed overloads from here down follow one pattern. They check the flag, pass one
            ' configuration group's Color, LineType and LineWeight to SetAttributes, then return
            ' the original argument, ignoring SetAttributes' result.
            If .UseDefaultAttributes Then
                With .ConfigurationArcs
                    SetAttributes(arc, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return arc
    End Function

    Public Shared Function CheckAttributes(ByVal circle As Circle) As Circle
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationCircles
                    SetAttributes(circle, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return circle
    End Function

    Public Shared Function CheckAttributes(ByVal curve As Curve) As Curve
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationCurves
                    SetAttributes(curve, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return curve
    End Function

    Public Shared Function CheckAttributes(ByVal dimension As Dimension) As Dimension
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationDimensions
                    SetAttributes(dimension, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return dimension
    End Function

    Public Shared Function CheckAttributes(ByVal featureChain As FeatureChain) As FeatureChain
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationFeatureChains
                    SetAttributes(featureChain, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return featureChain
    End Function

    Public Shared Function CheckAttributes(ByVal featurePtop As FeaturePtop) As FeaturePtop
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationFeaturePtops
                    SetAttributes(featurePtop, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return featurePtop
    End Function

    ''' <summary>
    ''' Hatches have no group of their own and use the dimension defaults, matching the espHatch
    ''' case in the generic overload.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal hatch As Hatch) As Hatch
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationDimensions
                    SetAttributes(hatch, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return hatch
    End Function

    ''' <summary>
    ''' Leaders also use the dimension defaults, as in the espLeader case of the generic overload.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal leader As Leader) As Leader
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationDimensions
                    SetAttributes(leader, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return leader
    End Function

    Public Shared Function CheckAttributes(ByVal line As Line) As Line
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationLines
                    SetAttributes(line, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return line
    End Function

    ''' <summary>
    ''' Notes receive only Color; their line type and line weight are not touched.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal notes As Notes) As Notes
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                notes.Color = .ConfigurationNotes.Color
            End If
        End With
        Return notes
    End Function

    Public Shared Function CheckAttributes(ByVal operation As PartOperation) As PartOperation
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationOperations
                    SetAttributes(operation, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return operation
    End Function

    ''' <summary>
    ''' Points receive Color and LineWeight but no LineType, so both are assigned directly rather
    ''' than through SetAttributes.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal point As Point) As Point
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationPoints
                    point.Color = .Color
                    point.LineWeight = .LineWeight
                End With
            End If
        End With
        Return point
    End Function

    Public Shared Function CheckAttributes(ByVal segment As Segment) As Segment
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationSegments
                    SetAttributes(segment, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return segment
    End Function

    ''' <summary>
    ''' Solids receive only the solid model Color.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal solid As Solid) As Solid
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                solid.Color = .ConfigurationSolidModel.Color
            End If
        End With
        Return solid
    End Function

    Public Shared Function CheckAttributes(ByVal stl_Model As STL_Model) As STL_Model
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationSTL_Model
                    SetAttributes(stl_Model, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return stl_Model
    End Function

    ''' <summary>
    ''' Takes a plain GraphicObject, so the caller chooses the surface group by calling this method;
    ''' the object's own type is not inspected.
    ''' </summary>
    Public Shared Function CheckAttributesSurface(ByVal surface As GraphicObject) As GraphicObject
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationSurfaces
                    SetAttributes(surface, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return surface
    End Function

    ''' <summary>
    ''' Works like CheckAttributesSurface but draws on ConfigurationSurfaceGeometry. Which of the
    ''' two is right depends on what the caller passes, not on a type check here.
    ''' </summary>
    Public Shared Function CheckAttributesSurfaceCurve(ByVal surfaceCurve As GraphicObject) As GraphicObject
        With ApplicationManager.ActiveConfiguration
            If .UseDefaultAttributes Then
                With .ConfigurationSurfaceGeometry
                    SetAttributes(surfaceCurve, .Color, .LineType, .LineWeight)
                End With
            End If
        End With
        Return surfaceCurve
    End Function

    ''' <summary>
    ''' Work coordinates have no configuration group and are returned unchanged whatever the flag
    ''' is.
    ''' </summary>
    Public Shared Function CheckAttributes(ByVal workCoordinate As WorkCoordinate) As WorkCoordinate
        Return workCoordinate
    End Function

    ''' <summary>
    ''' Unconditional run-time dispatch, used by both generic CheckAttributes overloads and by the
    ''' array and SelectionSet overloads. It never reads UseDefaultAttributes, so callers that must
    ''' respect the flag should go through CheckAttributes.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(Of T As {IGraphicObject})(ByVal graphicObject As T) As T
        With ApplicationManager.ActiveConfiguration
            ' There is no Case Else, so any GraphicObjectType not listed here passes through
            ' unchanged. Supporting a new type means adding a Case here and, if wanted, a matching
            ' typed overload.
            Select Case graphicObject.GraphicObjectType
                Case espGraphicObjectType.espArc
                    With .ConfigurationArcs
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                Case espGraphicObjectType.espCircle
                    With .ConfigurationCircles
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                Case espGraphicObjectType.espCurve
                    With .ConfigurationCurves
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                ' Dimensions, hatches and leaders share one group, so changing
                ' ConfigurationDimensions affects all three kinds at once.
                Case espGraphicObjectType.espDimension, espGraphicObjectType.espHatch, espGraphicObjectType.espLeader
                    With .ConfigurationDimensions
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                Case espGraphicObjectType.espFeatureChain
                    With .ConfigurationFeatureChains
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                Case espGraphicObjectType.espFeaturePtop
                    With .ConfigurationFeaturePtops
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                Case espGraphicObjectType.espLine
                    With .ConfigurationLines
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                ' Uses espNotes here, while the annotation overload tests espNote; both paths set
                ' only Color from ConfigurationNotes.
                Case espGraphicObjectType.espNotes
                    graphicObject.Color = .ConfigurationNotes.Color
                Case espGraphicObjectType.espOperation
                    With .ConfigurationOperations
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                ' Points get Color and LineWeight assigned through IGraphicObject directly,
                ' leaving LineType as it was.
                Case espGraphicObjectType.espPoint
                    With .ConfigurationPoints
                        graphicObject.Color = .Color
                        graphicObject.LineWeight = .LineWeight
                    End With
                Case espGraphicObjectType.espSegment
                    With .ConfigurationSegments
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                ' Solid models receive Color only, as in the typed Solid overloads.
                Case espGraphicObjectType.espSolid
                    graphicObject.Color = .ConfigurationSolidModel.Color
                Case espGraphicObjectType.espSTL_Model
                    With .ConfigurationSTL_Model
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                ' These two cases mirror the separately named surface methods. Those methods
                ' cannot be told apart by parameter type because both take GraphicObject.
                Case espGraphicObjectType.espSurfaces
                    With .ConfigurationSurfaces
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
                Case espGraphicObjectType.espSurfaceGeometry
                    With .ConfigurationSurfaceGeometry
                        SetAttributes(Of T)(graphicObject, .Color, .LineType, .LineWeight)
                    End With
            End Select
        End With
        Return graphicObject
    End Function

    ''' <summary>
    ''' Unconditional counterpart of the generic array CheckAttributes. An empty array (upper bound
    ''' -1) is returned untouched.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(Of T As {IGraphicObject})(ByVal graphicObjects As T()) As T()
        Dim i As Integer

        For i = 0 To graphicObjects.GetUpperBound(0)
            SetDefaultAttributes(Of T)(graphicObjects(i))
        Next i
        Return graphicObjects
    End Function

    ''' <summary>
    ''' Unconditional counterpart of the SelectionSet CheckAttributes, with the same one-based walk
    ''' and the same skipping of items that are not graphic objects.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal selectionSet As SelectionSet) As SelectionSet
        With selectionSet
            For i As Integer = 1 To .Count
                Dim graphicObject As GraphicObject = Nothing
                If GraphicObjectUtilities.IsGraphicObject(.Item(i), graphicObject) Then
                    SetDefaultAttributes(Of GraphicObject)(graphicObject)
                End If
            Next
        End With
        Return selectionSet
    End Function

    ''' <summary>
    ''' Every path returns. Notes return the modified annotation itself; other annotation kinds
    ''' return SetAttributes' result.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal annotation As Annotation) As Annotation
        With ApplicationManager.ActiveConfiguration
            Select Case annotation.AnnotationType
                Case espAnnotationType.espNote
                    annotation.Color = .ConfigurationNotes.Color
                    Return annotation
                Case Else
                    With .ConfigurationDimensions
                        Return SetAttributes(annotation, .Color, .LineType, .LineWeight)
                    End With
            End Select
        End With
    End Function

    ''' <summary>
    ''' The typed overloads from here down apply their group without reading UseDefaultAttributes
    ''' and return whatever SetAttributes returns, unlike the CheckAttributes overloads, which
    ''' return their argument.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal arc As Arc) As Arc
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationArcs
                Return SetAttributes(arc, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributes(ByVal circle As Circle) As Circle
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationCircles
                Return SetAttributes(circle, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributes(ByVal curve As Curve) As Curve
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationCurves
                Return SetAttributes(curve, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributes(ByVal dimension As Dimension) As Dimension
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationDimensions
                Return SetAttributes(dimension, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributes(ByVal featureChain As FeatureChain) As FeatureChain
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationFeatureChains
                Return SetAttributes(featureChain, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributes(ByVal featurePtop As FeaturePtop) As FeaturePtop
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationFeaturePtops
                Return SetAttributes(featurePtop, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    ''' <summary>
    ''' Hatch and Leader use ConfigurationDimensions here too, consistent with the CheckAttributes
    ''' overloads and the generic switch.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal hatch As Hatch) As Hatch
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationDimensions
                Return SetAttributes(hatch, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributes(ByVal leader As Leader) As Leader
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationDimensions
                Return SetAttributes(leader, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributes(ByVal line As Line) As Line
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationLines
                Return SetAttributes(line, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    ''' <summary>
    ''' Only Color is copied, as in the conditional notes overload.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal notes As Notes) As Notes
        notes.Color = ApplicationManager.ActiveConfiguration.ConfigurationNotes.Color
        Return notes
    End Function

    Public Shared Function SetDefaultAttributes(ByVal operation As PartOperation) As PartOperation
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationOperations
                Return SetAttributes(operation, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    ''' <summary>
    ''' Reads ConfigurationPoints once through With and copies Color and LineWeight; LineType is
    ''' left as it was.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal point As Point) As Point
        With ApplicationManager.ActiveConfiguration.ConfigurationPoints
            point.Color = .Color
            point.LineWeight = .LineWeight
        End With
        Return point
    End Function

    Public Shared Function SetDefaultAttributes(ByVal segment As Segment) As Segment
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationSegments
                Return SetAttributes(segment, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    ''' <summary>
    ''' Sets solid color only; the solid itself is returned, since SetAttributes is not involved.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal solid As Solid) As Solid
        With ApplicationManager.ActiveConfiguration
            solid.Color = .ConfigurationSolidModel.Color
        End With
        Return solid
    End Function

    Public Shared Function SetDefaultAttributes(ByVal stl_Model As STL_Model) As STL_Model
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationSTL_Model
                Return SetAttributes(stl_Model, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    ''' <summary>
    ''' Applies surface defaults regardless of the flag; the caller decides that the object is a
    ''' surface.
    ''' </summary>
    Public Shared Function SetDefaultAttributesSurface(ByVal surface As GraphicObject) As GraphicObject
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationSurfaces
                Return SetAttributes(surface, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    Public Shared Function SetDefaultAttributesSurfaceCurve(ByVal surfaceCurve As GraphicObject) As GraphicObject
        With ApplicationManager.ActiveConfiguration
            With .ConfigurationSurfaceGeometry
                Return SetAttributes(surfaceCurve, .Color, .LineType, .LineWeight)
            End With
        End With
    End Function

    ''' <summary>
    ''' No defaults exist for work coordinates; the object is returned as given.
    ''' </summary>
    Public Shared Function SetDefaultAttributes(ByVal workCoordinate As WorkCoordinate) As WorkCoordinate
        Return workCoordinate
    End Function

End Class
