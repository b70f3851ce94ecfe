''' <summary>
''' Provides functions that convert and filter Esprit graphics arrays.
''' The information about each graphical object is in the form of a .Net object.  For example, an arc is an Esprit.Arc object.
''' </summary>
Public Class GraphicsArrayUtilities

    ''' <summary>
    ''' Convert the object to an Esprit GraphicsArray.
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>GraphicsArray</returns>
    Public Shared Function CGraphicsArray(ByVal graphicsArray) As Esprit.GraphicsArray
        ' The parameter has no declared type, so it is Object and this assignment is a late
        ' conversion. Anything that is not a GraphicsArray throws InvalidCastException here,
        ' while Nothing passes through and the function returns Nothing.
        Dim returnGraphicsArray As Esprit.GraphicsArray
        returnGraphicsArray = graphicsArray
        Return returnGraphicsArray
    End Function

    ''' <summary>
    ''' Convert the Esprit com array to a generically typed IEnumerable.
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>IEnumerable</returns>
    Public Shared Function ConvertToIEnumerable(ByVal graphicsArray) As IEnumerable(Of Esprit.IGraphicObject)
        Dim returnGraphicsArray As Esprit.GraphicsArray
        returnGraphicsArray = graphicsArray
        ' Cast is lazy, so an element that is not an IGraphicObject throws only when the
        ' result is enumerated, not on this call. A Nothing argument gets past the assignment
        ' above but fails here, because Cast rejects a null source with ArgumentNullException.
        Return returnGraphicsArray.Cast(Of Esprit.IGraphicObject)
    End Function


    ''' <summary>
    ''' Gets all the graphics objects of a certain Graphic Object Type.
    ''' 
    ''' GetOfType()  filters from the GraphicsArray only on a specific type of graphics object.
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <param name="matchingObjectTypes">A specific type or types of graphics objects.</param>
    ''' <returns>IGraphicObject</returns>
    Public Shared Function GetOfType(ByVal graphicsArray As Object, ByVal ParamArray matchingObjectTypes() As EspritConstants.espGraphicObjectType) As IEnumerable(Of Esprit.IGraphicObject)

        ' The conversion runs at once, so a wrong argument fails on this call. The filter is
        ' deferred and enumerates the GraphicsArray again every time the result is enumerated.
        ' Each element is tested against the whole code list, so the cost is elements times
        ' codes. With no codes passed, the ParamArray is empty and the result is always empty,
        ' and duplicate codes change nothing.
        Return ConvertToIEnumerable(graphicsArray).Where(Function(item) matchingObjectTypes.Contains(item.GraphicObjectType))

    End Function

    ''' <summary>
    ''' Gets all Annotation objects.
    ''' 
    '''GraphicsArray enumeration
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Annotation[]</returns>
    Public Shared Function GetAnnotations(ByVal graphicsArray) As IEnumerable(Of Esprit.IGraphicObject)
        ' The shared array is handed over as the ParamArray itself, not as a copy. ReadOnly
        ' fixes only the field reference, so a write to one of its elements changes this
        ' filter for every later call. The same four codes are declared again in
        ' GraphicSelectionUtilities, and the two lists have to be kept in step.
        Return GetOfType(graphicsArray, AnnotationGraphicObjectTypes)
    End Function

    ''' <summary>
    ''' Gets all Geometry objects with bounds.
    ''' 
    '''GraphicsArray enumeration
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>IGraphicObject[]</returns>
    Public Shared Function GetBounded(ByVal graphicsArray) As IEnumerable(Of Esprit.IGraphicObject)
        ' Code 9 in this list is the one TryGetCurve prompts with, so curves count as bounded
        ' geometry here.
        Return GetOfType(graphicsArray, BoundedGeometryGraphicObjectTypes)
    End Function

    ''' <summary>
    ''' Gets all Feature objects.
    ''' 
    '''GraphicsArray enumeration
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>IGraphicObject[]</returns>
    Public Shared Function GetFeatures(ByVal graphicsArray) As IEnumerable(Of Esprit.IGraphicObject)
        ' This list holds 1003 where both TryGetFeature overloads in GraphicSelectionUtilities
        ' use 1005, so what counts as a feature when filtering differs from what the operator
        ' may pick as one.
        Return GetOfType(graphicsArray, FeatureGraphicObjectTypes)
    End Function

    ''' <summary>
    ''' GetOfType generic filters the given GraphicsArray by generic type T and returns T[]
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>T[]</returns>
    Private Shared Function GetOfType(Of T As Esprit.IGraphicObject)(ByVal graphicsArray As Object) As IEnumerable(Of T)
        ' Unlike the code-based GetOfType, this one filters by .NET type, and OfType skips
        ' non-matching elements silently instead of throwing. T cannot be inferred from an
        ' Object argument, so it must be given explicitly. A plain GetOfType(x) binds to the
        ' public code overload with an empty code list and yields nothing.
        Return ConvertToIEnumerable(graphicsArray).OfType(Of T)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Arc objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Arc[]</returns>
    Public Shared Function GetArcs(ByVal graphicsArray) As IEnumerable(Of Esprit.Arc)
        ' Every typed getter below is a thin call to the private method above. The result is
        ' lazy, so an empty input or one with no match gives an empty sequence, never Nothing.
        Return GetOfType(Of Esprit.Arc)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Circle objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Circle[]</returns>
    Public Shared Function GetCircles(ByVal graphicsArray) As IEnumerable(Of Esprit.Circle)
        Return GetOfType(Of Esprit.Circle)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Curve objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Curve[]</returns>
    Public Shared Function GetCurves(ByVal graphicsArray) As IEnumerable(Of Esprit.Curve)
        Return GetOfType(Of Esprit.Curve)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Dimension objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Dimension[]</returns>
    Public Shared Function GetDimensions(ByVal graphicsArray) As IEnumerable(Of Esprit.Dimension)
        Return GetOfType(Of Esprit.Dimension)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all DraftConicFeature objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>DraftConicFeature[]</returns>
    Public Shared Function GetDraftConicFeatures(ByVal graphicsArray) As IEnumerable(Of Esprit.DraftConicFeature)
        Return GetOfType(Of Esprit.DraftConicFeature)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all FeatureChain objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>FeatureChain[]</returns>
    Public Shared Function GetFeatureChains(ByVal graphicsArray) As IEnumerable(Of Esprit.FeatureChain)
        Return GetOfType(Of Esprit.FeatureChain)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all FeaturePtop objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>FeaturePtop[]</returns>
    Public Shared Function GetFeaturePtops(ByVal graphicsArray) As IEnumerable(Of Esprit.FeaturePtop)
        Return GetOfType(Of Esprit.FeaturePtop)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all FeatureSet objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>FeatureSet[]</returns>
    Public Shared Function GetFeatureSets(ByVal graphicsArray) As IEnumerable(Of Esprit.FeatureSet)
        Return GetOfType(Of Esprit.FeatureSet)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all FreeFormFeature objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>FreeFormFeature[]</returns>
    Public Shared Function GetFreeFormFeatures(ByVal graphicsArray) As IEnumerable(Of Esprit.FreeFormFeature)
        Return GetOfType(Of Esprit.FreeFormFeature)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Hatch objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Hatch[]</returns>
    Public Shared Function GetHatchs(ByVal graphicsArray) As IEnumerable(Of Esprit.Hatch)
        Return GetOfType(Of Esprit.Hatch)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Leader objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Leader[]</returns>
    Public Shared Function GetLeaders(ByVal graphicsArray) As IEnumerable(Of Esprit.Leader)
        Return GetOfType(Of Esprit.Leader)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Line objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Line[]</returns>
    Public Shared Function GetLines(ByVal graphicsArray) As IEnumerable(Of Esprit.Line)
        Return GetOfType(Of Esprit.Line)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all PartOperation objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>PartOperation[]</returns>
    Public Shared Function GetPartOperations(ByVal graphicsArray) As IEnumerable(Of Esprit.PartOperation)
        Return GetOfType(Of Esprit.PartOperation)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Point objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Point[]</returns>
    Public Shared Function GetPoints(ByVal graphicsArray) As IEnumerable(Of Esprit.Point)
        Return GetOfType(Of Esprit.Point)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all RuledFeature objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>RuledFeature[]</returns>
    Public Shared Function GetRuledFeatures(ByVal graphicsArray) As IEnumerable(Of Esprit.RuledFeature)
        Return GetOfType(Of Esprit.RuledFeature)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Segment objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Segment[]</returns>
    Public Shared Function GetSegments(ByVal graphicsArray) As IEnumerable(Of Esprit.Segment)
        Return GetOfType(Of Esprit.Segment)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Solid objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>Solid[]</returns>
    Public Shared Function GetSolids(ByVal graphicsArray) As IEnumerable(Of Esprit.Solid)
        Return GetOfType(Of Esprit.Solid)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all STL_Model objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>STL_Model[]</returns>
    Public Shared Function GetSTL_Models(ByVal graphicsArray) As IEnumerable(Of Esprit.STL_Model)
        Return GetOfType(Of Esprit.STL_Model)(graphicsArray)
    End Function

    ''' <summary>
    ''' Gets an array filtered to all Surface objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>IGraphicObject[]</returns>
    Public Shared Function GetSurfaces(ByVal graphicsArray) As IEnumerable(Of Esprit.IGraphicObject)
        ' Surfaces and surface curves are filtered by code rather than by a .NET type, so they
        ' come back as IGraphicObject. 19 and 20 are the same codes TryGetSurface and
        ' TryGetSurfaceCurve prompt with.
        Return GetOfType(graphicsArray, CType(19, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Gets an array filtered to all SurfaceCurve objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>IGraphicObject[]</returns>
    Public Shared Function GetSurfaceCurves(ByVal graphicsArray) As IEnumerable(Of Esprit.IGraphicObject)
        Return GetOfType(graphicsArray, CType(20, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Gets an array filtered to all WorkCoordinate objects from the given GraphicsArray
    ''' </summary>
    ''' <param name="graphicsArray">Esprit Array or IDualGraphicsArray</param>
    ''' <returns>WorkCoordinate[]</returns>
    Public Shared Function GetWorkCoordinates(ByVal graphicsArray) As IEnumerable(Of Esprit.WorkCoordinate)
        Return GetOfType(Of Esprit.WorkCoordinate)(graphicsArray)
    End Function

    ''' <summary>
    ''' Graphical objects that have the ability to display annotation/text.
    ''' </summary>
    Public Shared ReadOnly AnnotationGraphicObjectTypes As EspritConstants.espGraphicObjectType() _
        = {CType(12, EspritConstants.espGraphicObjectType),
           CType(13, EspritConstants.espGraphicObjectType),
           CType(15, EspritConstants.espGraphicObjectType),
           CType(14, EspritConstants.espGraphicObjectType)}

    ''' <summary>
    ''' All Geometrical Entities (or simply entities) have surrounding boundaries used for selection or to define the external dimensions 
    ''' of Parts or to define a Stock. All Geometries have either two- or three- dimensional boundaries.
    ''' </summary>
    Public Shared ReadOnly BoundedGeometryGraphicObjectTypes As EspritConstants.espGraphicObjectType() _
        = {CType(5, EspritConstants.espGraphicObjectType),
           CType(9, EspritConstants.espGraphicObjectType),
           CType(4, EspritConstants.espGraphicObjectType)}

    ''' <summary>
    ''' Graphic objects that can serve as a reference to an operation object.  
    ''' 
    ''' When working with NC Commands and the graphic screen if a selected object fits into these categories, then it is automatically used as the feature for the operation
    ''' and the feature dialog does not display.
    ''' </summary>
    Public Shared ReadOnly FeatureGraphicObjectTypes As EspritConstants.espGraphicObjectType() _
        = {CType(1001, EspritConstants.espGraphicObjectType),
           CType(6, EspritConstants.espGraphicObjectType),
           CType(7, EspritConstants.espGraphicObjectType),
           CType(11, EspritConstants.espGraphicObjectType),
           CType(1003, EspritConstants.espGraphicObjectType),
           CType(1002, EspritConstants.espGraphicObjectType)}
End Class
