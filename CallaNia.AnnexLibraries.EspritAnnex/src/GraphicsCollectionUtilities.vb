#Region "Imports"

Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex.EspritManager

#End Region

''' <summary>
''' <para>GraphicsCollectionUtilities extends the functionality of ESPRIT Graphics Collection.</para>
''' </summary>
''' <remarks></remarks>
Public Class GraphicsCollectionUtilities

    ''' <summary>
    '''     <para>Adds the geometry of COM GeometryBase entities into the Graphics Collection</para>
    ''' </summary>
    ''' <param name="comGeoBase">COM GeometryBase Entities to be added to the Graphics Collection.</param>
    ''' <returns>Array of Esprit GraphicObject</returns>
    ''' <remarks>
    '''      ''Add a new LINE into the GraphicsCollection.
    '''     Dim newGeometry As Esprit.Line = GraphicsCollection.AddRange({ComPoint.Create(0, 0, -20),
    '''          ComPoint.Create(180, 0, -20)}).FirstOrDefault()
    '''
    '''     --or--
    '''
    '''     GraphicsCollection.AddRange({ComLine.Create(0, -20, 180, 0, -20)})
    ''' </remarks>
    Public Shared Function AddRange(comGeoBase As IEnumerable(Of EspritGeometryBase.ComGeoBase)) As Esprit.GraphicObject()
        ' Cast raises InvalidCastException if AddElements returns anything that is not a
        ' GraphicObject. A Nothing argument raises from ToArray before anything is added.
        Return EspritManager.GraphicsCollection.AddElements(comGeoBase.ToArray).Cast(Of Esprit.GraphicObject).ToArray.CheckAttributes
    End Function

    ''' <summary>
    '''     <para>Adds the geometry of COM GeometryBase entities into the Graphics Collection</para>
    ''' </summary>
    ''' <param name="comGeoBase">COM GeometryBase Entities to be added to the Graphics Collection.</param>
    ''' <param name="enableUndo">When set 'True' all actions can be undone by a single step using Ctrl+Z.</param>
    ''' <returns>Array of Esprit GraphicObject</returns>
    ''' <remarks>
    '''      ''Add a new LINE into the GraphicsCollection.
    '''     Dim newGeometry As Esprit.Line = GraphicsCollection.AddRange({ComPoint.Create(0, 0, -20),
    '''          ComPoint.Create(180, 0, -20)}).FirstOrDefault()
    ''' </remarks>
    Public Shared Function AddRange(comGeoBase As IEnumerable(Of EspritGeometryBase.ComGeoBase), enableUndo As Boolean) As Esprit.GraphicObject()
        ' Without undo, the other overload does the work, so both paths return the same kind of
        ' array. Elements added there are not grouped into one undo step.
        If Not enableUndo Then
            Return AddRange(comGeoBase)
        End If
        ' The transaction is opened before AddElements, so every element added by this one call is
        ' undone as a single step.
        EspritManager.Document.OpenUndoTransaction()
        Dim geometry As Array = Nothing
        Try
            geometry = EspritManager.GraphicsCollection.AddElements(comGeoBase.ToArray)
        Finally
            ' The transaction is closed before the cast below, so converting the result is not part of
            ' the undo step.
            EspritManager.Document.CloseUndoTransaction(True)
        End Try
        Return AttributesUtilities.CheckAttributes(geometry.Cast(Of Esprit.GraphicObject).ToArray)
    End Function

    ''' <summary>
    ''' Roll up all elements in the Graphics Collection to a Selectionset.
    ''' </summary>
    ''' <returns>Selectionset</returns>
    ''' <remarks></remarks>
    Public Shared Function GraphicsCollectionToSelectionSet() As Esprit.SelectionSet
        ' Only GraphicObject items are kept. Of those, only items with a non-zero
        ' GraphicObjectType and a Key that CInt converts to a value above zero are added. A Key
        ' that CInt cannot convert raises out of this method. ToList is there only for
        ' List.ForEach, and the set is filled in collection order. The set is returned even when
        ' nothing qualified.
        Dim selectionSet As Esprit.SelectionSet = SelectionSetUtilities.GetSelectionSet()
        'Roll up elements to the SelectionSet
        EspritManager.GraphicsCollection. _
            OfType(Of Esprit.GraphicObject). _
            Where(Function(item) CInt(item.GraphicObjectType) <> 0 AndAlso CInt(item.Key) > 0). _
            ToList.ForEach(Sub(item) selectionSet.Add(item))
        Return selectionSet
    End Function

    ''' <summary>
    '''     <para>Tries to add an Esprit object into the Graphics Collection.</para>
    ''' </summary>
    ''' <param name="obj">Esprit object of type Line, Point, Arc, Curve, Hatch, Circle, Leader, Dimension or Notes etc.</param>
    ''' <param name="returnGraphicObject">Returns an added object</param>
    ''' <returns>True if successful, otherwise returns False</returns>
    ''' <remarks></remarks>
    Public Shared Function TryAdd(obj As Object, ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean
        ' The out value is cleared first so a failed Add never leaves a value from an earlier call
        ' in the caller's variable.
        returnGraphicObject = Nothing
        Try
            returnGraphicObject = EspritManager.GraphicsCollection.Add(obj)
            ' Add returning Nothing and Add raising both give False; the exception itself is not
            ' passed on.
            Return returnGraphicObject IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Annotations of every kind are looked up by key in one collection. The annotation type check
    ''' is what keeps, for example, a Hatch stored under the requested key from being reported as a
    ''' Dimension. Any exception from the lookup counts as not found.
    ''' </summary>
    Private Shared Function AnnotationExists(key As String, ofType As EspritConstants.espAnnotationType, Optional ByRef returnAnnotation As Esprit.Annotation = Nothing) As Boolean
        returnAnnotation = Nothing
        Try
            returnAnnotation = EspritManager.Document.Annotations(key)
            ' The annotation is fetched before its type is checked, so on a type mismatch
            ' returnAnnotation still holds that other annotation while False is returned. The
            ' generic overload below clears it. Callers of this overload must go by the return
            ' value alone.
            Return returnAnnotation IsNot Nothing AndAlso returnAnnotation.AnnotationType = ofType
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function AnnotationExists(Of T As Esprit.IGraphicObject)(key As String, ofType As EspritConstants.espAnnotationType, Optional ByRef returnAnnotation As T = Nothing) As Boolean
        Dim exists As Boolean
        Dim annotation As Esprit.Annotation = Nothing
        exists = AnnotationExists(key, ofType, annotation)
        ' Going through Object lets the compiler accept a cast to the type parameter, and the cast
        ' is checked at run time. When the lookup failed, Nothing is returned even if the
        ' non-generic overload left an annotation behind.
        returnAnnotation = If(exists, DirectCast(DirectCast(annotation, Object), T), Nothing)
        Return exists
    End Function

    ''' <summary>
    ''' This is a linear scan of the whole Graphics Collection for the first item that matches both
    ''' type and key. Unlike the keyed lookups it has no Try, so an exception raised while
    ''' enumerating reaches the caller.
    ''' </summary>
    Private Shared Function GraphicObjectExists(key As String, ofType As EspritConstants.espGraphicObjectType, Optional ByRef returnGraphicObject As Esprit.GraphicObject = Nothing) As Boolean
        For Each item In EspritManager.GraphicsCollection
            returnGraphicObject = item
            With returnGraphicObject
                If .GraphicObjectType = ofType AndAlso .Key = key Then Return True
            End With
        Next
        ' The out value is cleared so a miss does not leave the last scanned item in the caller's
        ' variable. The function then returns the default False.
        returnGraphicObject = Nothing
    End Function

    ''' <summary>
    '''     <para>ArcExists function checks the Graphics Collection for an Arc that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Arc to be checked.</param>
    ''' <param name="returnArc">The Arc to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function ArcExists(key As String, Optional ByRef returnArc As Esprit.Arc = Nothing) As Boolean
        returnArc = Nothing
        Try
            ' A Nothing result and an exception from the keyed lookup are both reported as False.
            ' The other keyed Exists functions below follow the same pattern.
            returnArc = EspritManager.Document.Arcs(key)
            Return returnArc IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>CircleExists function checks the Graphics Collection for a Circle that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Circle to be checked.</param>
    ''' <param name="returnCircle">The circle to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function CircleExists(key As String, Optional ByRef returnCircle As Esprit.Circle = Nothing) As Boolean
        returnCircle = Nothing
        Try
            returnCircle = EspritManager.Document.Circles(key)
            Return returnCircle IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>CurveExists function checks the Graphics Collection for a Curve that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Curve to be checked.</param>
    ''' <param name="returnCurve">The Curve to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function CurveExists(key As String, Optional ByRef returnCurve As Esprit.Curve = Nothing) As Boolean
        returnCurve = Nothing
        Try
            returnCurve = EspritManager.Document.Curves(key)
            Return returnCurve IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>DimensionExists function checks the Graphics Collection for a Dimension that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Dimension to be checked.</param>
    ''' <param name="returnDimension">The Dimension to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function DimensionExists(key As String, Optional ByRef returnDimension As Esprit.Dimension = Nothing) As Boolean
        ' Dimensions, Hatches, Leaders and Notes are found through Annotations, so the annotation
        ' type filter decides the match.
        Return AnnotationExists(key, EspritConstants.espAnnotationType.espADimension, returnDimension)
    End Function

    ''' <summary>
    '''     <para>DraftConicFeatureExists function checks the Graphics Collection for a DraftConicFeature that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of DraftConicFeature to be checked.</param>
    ''' <param name="returnDraftConicFeature">The DraftConicFeature to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function DraftConicFeatureExists(key As String, Optional ByRef returnDraftConicFeature As Esprit.DraftConicFeature = Nothing) As Boolean
        returnDraftConicFeature = Nothing
        Try
            returnDraftConicFeature = EspritManager.Document.DraftConicFeatures(key)
            Return returnDraftConicFeature IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>FeatureChainExists function checks the Graphics Collection for a FeatureChain that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of FeatureChain to be checked.</param>
    ''' <param name="returnFeatureChain">The FeatureChain to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function FeatureChainExists(key As String, Optional ByRef returnFeatureChain As Esprit.FeatureChain = Nothing) As Boolean
        returnFeatureChain = Nothing
        Try
            returnFeatureChain = EspritManager.Document.FeatureChains(key)
            Return returnFeatureChain IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>FeaturePtopExists function checks the Graphics Collection for a FeaturePtop that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of FeaturePtop to be checked.</param>
    ''' <param name="returnFeaturePtop">The FeaturePtop to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function FeaturePtopExists(key As String, Optional ByRef returnFeaturePtop As Esprit.FeaturePtop = Nothing) As Boolean
        returnFeaturePtop = Nothing
        Try
            returnFeaturePtop = EspritManager.Document.FeaturePtops(key)
            Return returnFeaturePtop IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>FeatureSetExists function checks the Graphics Collection for a FeatureSet that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of FeatureSet to be checked.</param>
    ''' <param name="returnFeatureSet">The FeatureSet to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function FeatureSetExists(key As String, Optional ByRef returnFeatureSet As Esprit.FeatureSet = Nothing) As Boolean
        returnFeatureSet = Nothing
        Try
            returnFeatureSet = EspritManager.Document.FeatureSets(key)
            Return returnFeatureSet IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>FreeFormFeatureExists function checks the Graphics Collection for a FreeFormFeature that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of FreeFormFeature to be checked.</param>
    ''' <param name="returnFreeFormFeature">The FreeFormFeature to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function FreeFormFeatureExists(key As String, Optional ByRef returnFreeFormFeature As Esprit.FreeFormFeature = Nothing) As Boolean
        returnFreeFormFeature = Nothing
        Try
            returnFreeFormFeature = EspritManager.Document.FreeFormFeatures(key)
            Return returnFreeFormFeature IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>HatchExists function checks the Graphics Collection for a Hatch that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Hatch to be checked.</param>
    ''' <param name="returnHatch">The Hatch to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function HatchExists(key As String, Optional ByRef returnHatch As Esprit.Hatch = Nothing) As Boolean
        Return AnnotationExists(key, EspritConstants.espAnnotationType.espAHatch, returnHatch)
    End Function

    ''' <summary>
    '''     <para>LeaderExists function checks the Graphics Collection for a Leader that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Leader to be checked.</param>
    ''' <param name="returnLeader">The Leader to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function LeaderExists(key As String, Optional ByRef returnLeader As Esprit.Leader = Nothing) As Boolean
        Return AnnotationExists(key, EspritConstants.espAnnotationType.espALeader, returnLeader)
    End Function

    ''' <summary>
    '''     <para>LineExists function checks the Graphics Collection for a Line that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Line to be checked.</param>
    ''' <param name="returnLine">The Line to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function LineExists(key As String, Optional ByRef returnLine As Esprit.Line = Nothing) As Boolean
        returnLine = Nothing
        Try
            returnLine = EspritManager.Document.Lines(key)
            Return returnLine IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>NotesExists function checks the Graphics Collection for a Notes that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Notes to be checked.</param>
    ''' <param name="returnNotes">The Notes to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function NotesExists(key As String, Optional ByRef returnNotes As Esprit.Notes = Nothing) As Boolean
        Return AnnotationExists(key, EspritConstants.espAnnotationType.espNotes, returnNotes)
    End Function

    ''' <summary>
    '''     <para>OperationExists function checks the Graphics Collection for a Operation that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Operation to be checked.</param>
    ''' <param name="returnMachineOperation">The Operation to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function MachineOperationExists(key As String, Optional ByRef returnMachineOperation As Esprit.MachineOperation = Nothing) As Boolean
        returnMachineOperation = Nothing
        Try
            returnMachineOperation = EspritManager.Document.MachineOperations(key)
            Return returnMachineOperation IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>OperationExists function checks the Graphics Collection for a Operation that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Operation to be checked.</param>
    ''' <param name="returnPartOperation">The Operation to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function PartOperationExists(key As String, Optional ByRef returnPartOperation As Esprit.PartOperation = Nothing) As Boolean
        returnPartOperation = Nothing
        Try
            ' This lookup goes through EspritManager.PartOperations, not through the document.
            returnPartOperation = EspritManager.PartOperations(key)
            Return returnPartOperation IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>PointExists function checks the Graphics Collection for a Point that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Point to be checked.</param>
    ''' <param name="returnPoint">The Point to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function PointExists(key As String, Optional ByRef returnPoint As Esprit.Point = Nothing) As Boolean
        returnPoint = Nothing
        Try
            returnPoint = EspritManager.Document.Points(key)
            Return returnPoint IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>RuledFeatureExists function checks the Graphics Collection for a RuledFeature that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of RuledFeature to be checked.</param>
    ''' <param name="returnRuledFeature">The RuledFeature to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function RuledFeatureExists(key As String, Optional ByRef returnRuledFeature As Esprit.RuledFeature = Nothing) As Boolean
        returnRuledFeature = Nothing
        Try
            returnRuledFeature = EspritManager.Document.RuledFeatures(key)
            Return returnRuledFeature IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>SegmentExists function checks the Graphics Collection for a Segment that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Segment to be checked.</param>
    ''' <param name="returnSegment">The Segment to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SegmentExists(key As String, Optional ByRef returnSegment As Esprit.Segment = Nothing) As Boolean
        returnSegment = Nothing
        Try
            returnSegment = EspritManager.Document.Segments(key)
            Return returnSegment IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This is a keyed lookup in Document.Solids. It returns True for any solid found, whether or
    ''' not it has a SolidBody.
    ''' </summary>
    Public Shared Function SolidExists(key As String, Optional ByRef returnSolid As Esprit.Solid = Nothing) As Boolean
        returnSolid = Nothing
        Try
            returnSolid = EspritManager.Document.Solids(key)
            Return returnSolid IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>SolidExists function checks the Graphics Collection Solids for a SolidBody tag matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of SolidBody to be checked.</param>
    ''' <param name="returnSolidBody">The SolidBody to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SolidExists(key As String, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        returnSolidBody = Nothing
        Try
            ' If no solid is found under the key, reading SolidBody raises and the catch turns
            ' that into False.
            returnSolidBody = EspritManager.Document.Solids(key).SolidBody
            Return returnSolidBody IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>SolidExists function checks the Solids that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of both Solid and SolidBody to be checked.</param>
    ''' <param name="returnSolid">The Solid to be returned if exists.</param>
    ''' <param name="returnSolidBody">The SolidBody to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SolidExists(key As String, ByRef returnSolid As Esprit.Solid, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        returnSolid = Nothing
        returnSolidBody = Nothing
        Try
            returnSolid = EspritManager.Document.Solids(key)
            ' If the solid exists but has no body, returnSolid stays set and False is returned.
            returnSolidBody = returnSolid.SolidBody
            Return returnSolidBody IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>SolidExists function checks the Graphics Collection for an Esprit SolidBody that has a given SolidBodytag.</para>
    ''' </summary>
    ''' <param name="solidBodyTag">solidBodyTag to be checked.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SolidExists(solidBodyTag As Integer, Optional ByRef returnSolid As Esprit.Solid = Nothing) As Boolean
        ' An Integer argument selects the tag search and a String the keyed lookup, so a tag
        ' passed as a string is treated as a key.
        Return SolidExists(solidBodyTag, returnSolid, Nothing)
    End Function

    ''' <summary>
    '''     <para>SolidExists function checks the Graphics Collection of SolidBody for an Esprit SolidBody that has
    '''     a given SolidBodytag.</para>
    ''' </summary>
    ''' <param name="solidBodyTag">solidBodyTag to be checked.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SolidExists(solidBodyTag As Integer, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        Return SolidExists(solidBodyTag, Nothing, returnSolidBody)
    End Function

    ''' <summary>
    '''     <para>SolidExists function checks the Graphics Collection for an Esprit SolidBody that has a given SolidBodytag.</para>
    ''' </summary>
    ''' <param name="solidBodyTag">solidBodyTag to be checked.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SolidExists(solidBodyTag As Integer, ByRef returnSolid As Esprit.Solid, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        ' Every solid is searched in turn for a body with this tag, so the cost grows with the
        ' number of solids. During the scan both out values hold the solid being checked. If the
        ' scan ends without a match, only returnSolidBody is cleared; returnSolid keeps the last
        ' solid checked, so callers must rely on the return value. With no solids at all, neither
        ' out value is touched.
        Try
            For Each solid As Esprit.Solid In EspritManager.Document.Solids
                returnSolid = solid
                returnSolidBody = solid.SolidBody
                ' A solid whose SolidBody is Nothing is skipped and the scan goes on.
                If returnSolidBody IsNot Nothing AndAlso returnSolidBody.Tag = solidBodyTag Then Return True
            Next
            ' Leaving the loop without a match returns the Function default of False.
            returnSolidBody = Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     <para>STL_ModelExists function checks the Graphics Collection for a STL_Model that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of STL_Model to be checked.</param>
    ''' <param name="returnSTL_Model">The STL_Model to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function STL_ModelExists(key As String, Optional ByRef returnSTL_Model As Esprit.STL_Model = Nothing) As Boolean
        Dim exists As Boolean
        Dim graphicObject As Esprit.GraphicObject = Nothing
        ' STL models are found by scanning the Graphics Collection for type and key. The cast to
        ' STL_Model is checked at run time.
        exists = GraphicObjectExists(key, EspritConstants.espGraphicObjectType.espSTL_Model, graphicObject)
        returnSTL_Model = If(exists, DirectCast(DirectCast(graphicObject, Object), Esprit.STL_Model), Nothing)
        Return exists
    End Function

    ''' <summary>
    '''     <para>SurfaceExists function checks the Graphics Collection for a Surface that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of Surface to be checked.</param>
    ''' <param name="returnSurface">The Surface to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SurfaceExists(key As String, Optional ByRef returnSurface As Esprit.GraphicObject = Nothing) As Boolean
        ' Surfaces come back as GraphicObject, found by a full scan of the Graphics Collection.
        Return GraphicObjectExists(key, EspritConstants.espGraphicObjectType.espSurface, returnSurface)
    End Function

    ''' <summary>
    '''     <para>SurfaceCurveExists function checks the Graphics Collection for a SurfaceCurve that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of SurfaceCurve to be checked.</param>
    ''' <param name="returnSurfaceCurve">The SurfaceCurve to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function SurfaceCurveExists(key As String, Optional ByRef returnSurfaceCurve As Esprit.GraphicObject = Nothing) As Boolean
        Return GraphicObjectExists(key, EspritConstants.espGraphicObjectType.espSurfaceCurve, returnSurfaceCurve)
    End Function

    ''' <summary>
    '''     <para>WorkCoordinateExists function checks the Graphics Collection for a WorkCoordinate that matches a given key.</para>
    ''' </summary>
    ''' <param name="key">Key of WorkCoordinate to be checked.</param>
    ''' <param name="returnWorkCoordinate">The WorkCoordinate to be returned if exists.</param>
    ''' <returns>True if exists, otherwise False.</returns>
    ''' <remarks></remarks>
    Public Shared Function WorkCoordinateExists(key As String, Optional ByRef returnWorkCoordinate As Esprit.WorkCoordinate = Nothing) As Boolean
        returnWorkCoordinate = Nothing
        Try
            returnWorkCoordinate = EspritManager.Document.WorkCoordinates(key)
            Return returnWorkCoordinate IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
