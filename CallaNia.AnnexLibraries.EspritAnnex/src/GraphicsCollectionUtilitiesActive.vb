''' <remarks>Active document will be used for all operations</remarks>
Public Class GraphicsCollectionUtilitiesActive

    ''' <summary>
    ''' The active document is read at call time, so every call works on whichever document is
    ''' active at that moment, not on the one that was active when this class was first used.
    ''' </summary>
    Public Shared Function AddRange(ByVal comGeoBase As IEnumerable(Of EspritGeometryBase.ComGeoBase)) As Esprit.GraphicObject()
        Return GraphicsCollectionUtilities.AddRange(DocumentManagerBase.ActiveDocument, comGeoBase)
    End Function

    ''' <summary>
    ''' Same as the overload above, except the undo setting is passed on explicitly rather than
    ''' left to the delegated overload.
    ''' </summary>
    Public Shared Function AddRange(ByVal comGeoBase As IEnumerable(Of EspritGeometryBase.ComGeoBase), ByVal enableUndo As Boolean) As Esprit.GraphicObject()
        Return GraphicsCollectionUtilities.AddRange(DocumentManagerBase.ActiveDocument, comGeoBase, enableUndo)
    End Function

    ''' <summary>
    ''' This uses the active graphics collection rather than the active document. The selection
    ''' set is built from the collection's contents at the time of the call.
    ''' </summary>
    Public Shared Function GraphicsCollectionToSelectionSet() As Esprit.SelectionSet
        Return GraphicsCollectionUtilities.GraphicsCollectionToSelectionSet(DocumentManager.ActiveGraphicsCollection)
    End Function

    ''' <summary>
    ''' The Boolean return reports the outcome. returnGraphicObject is written by the delegated
    ''' call, so check the return value before using it.
    ''' </summary>
    Public Shared Function TryAdd(ByVal obj As Object, ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean
        Return GraphicsCollectionUtilities.TryAdd(DocumentManager.ActiveGraphicsCollection, obj, returnGraphicObject)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnArc">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Arc ReturnGraphicObject);</remarks>
    Public Shared Function ArcExists(ByVal key As String, Optional ByRef returnArc As Esprit.Arc = Nothing) As Boolean
        ' The match comes back through a ByRef parameter. When the caller omits the parameter,
        ' Visual Basic passes a hidden temporary, so the lookup still runs and only the
        ' Boolean result is kept.
        Return GraphicsCollectionUtilities.ArcExists(DocumentManagerBase.ActiveDocument, key, returnArc)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnCircle">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Circle ReturnGraphicObject);</remarks>
    Public Shared Function CircleExists(ByVal key As String, Optional ByRef returnCircle As Esprit.Circle = Nothing) As Boolean
        ' This follows the same pattern as ArcExists. The active document is supplied here and
        ' only the keyed lookup is delegated.
        Return GraphicsCollectionUtilities.CircleExists(DocumentManagerBase.ActiveDocument, key, returnCircle)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnCurve">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Curve ReturnGraphicObject);</remarks>
    Public Shared Function CurveExists(ByVal key As String, Optional ByRef returnCurve As Esprit.Curve = Nothing) As Boolean
        ' The key is looked up within the active document. returnCurve is typed as
        ' Esprit.Curve, so no cast is needed on the caller's side.
        Return GraphicsCollectionUtilities.CurveExists(DocumentManagerBase.ActiveDocument, key, returnCurve)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnDimension">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Dimension ReturnGraphicObject);</remarks>
    Public Shared Function DimensionExists(ByVal key As String, Optional ByRef returnDimension As Esprit.Dimension = Nothing) As Boolean
        ' The active document is resolved on every call. Holding the returned dimension across
        ' a document switch keeps a reference into the earlier document.
        Return GraphicsCollectionUtilities.DimensionExists(DocumentManagerBase.ActiveDocument, key, returnDimension)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnDraftConicFeature">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.DraftConicFeature ReturnGraphicObject);</remarks>
    Public Shared Function DraftConicFeatureExists(ByVal key As String, Optional ByRef returnDraftConicFeature As Esprit.DraftConicFeature = Nothing) As Boolean
        ' The result is typed as Esprit.DraftConicFeature and is filled only through the ByRef
        ' parameter.
        Return GraphicsCollectionUtilities.DraftConicFeatureExists(DocumentManagerBase.ActiveDocument, key, returnDraftConicFeature)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnFeatureChain">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.FeatureChain ReturnGraphicObject);</remarks>
    Public Shared Function FeatureChainExists(ByVal key As String, Optional ByRef returnFeatureChain As Esprit.FeatureChain = Nothing) As Boolean
        ' The key is looked up in the active document. Omitting returnFeatureChain turns this
        ' into a plain existence test.
        Return GraphicsCollectionUtilities.FeatureChainExists(DocumentManagerBase.ActiveDocument, key, returnFeatureChain)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnFeaturePtop">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.FeaturePtop ReturnGraphicObject);</remarks>
    Public Shared Function FeaturePtopExists(ByVal key As String, Optional ByRef returnFeaturePtop As Esprit.FeaturePtop = Nothing) As Boolean
        ' The result is typed as Esprit.FeaturePtop. The name is used as it stands in the
        ' object model.
        Return GraphicsCollectionUtilities.FeaturePtopExists(DocumentManagerBase.ActiveDocument, key, returnFeaturePtop)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnFeatureSet">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.FeatureSet ReturnGraphicObject);</remarks>
    Public Shared Function FeatureSetExists(ByVal key As String, Optional ByRef returnFeatureSet As Esprit.FeatureSet = Nothing) As Boolean
        ' This works the same way as the other Exists wrappers. The active document is read at
        ' call time.
        Return GraphicsCollectionUtilities.FeatureSetExists(DocumentManagerBase.ActiveDocument, key, returnFeatureSet)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnFreeFormFeature">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.FreeFormFeature ReturnGraphicObject);</remarks>
    Public Shared Function FreeFormFeatureExists(ByVal key As String, Optional ByRef returnFreeFormFeature As Esprit.FreeFormFeature = Nothing) As Boolean
        ' The result is typed as Esprit.FreeFormFeature and comes back only through the ByRef
        ' parameter.
        Return GraphicsCollectionUtilities.FreeFormFeatureExists(DocumentManagerBase.ActiveDocument, key, returnFreeFormFeature)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnHatch">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Hatch ReturnGraphicObject);</remarks>
    Public Shared Function HatchExists(ByVal key As String, Optional ByRef returnHatch As Esprit.Hatch = Nothing) As Boolean
        ' The key is looked up in the active document. Omitting returnHatch gives an
        ' existence-only check.
        Return GraphicsCollectionUtilities.HatchExists(DocumentManagerBase.ActiveDocument, key, returnHatch)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnLeader">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Leader ReturnGraphicObject);</remarks>
    Public Shared Function LeaderExists(ByVal key As String, Optional ByRef returnLeader As Esprit.Leader = Nothing) As Boolean
        ' The result is typed as Esprit.Leader. The active document is resolved on each call.
        Return GraphicsCollectionUtilities.LeaderExists(DocumentManagerBase.ActiveDocument, key, returnLeader)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnLine">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Line ReturnGraphicObject);</remarks>
    Public Shared Function LineExists(ByVal key As String, Optional ByRef returnLine As Esprit.Line = Nothing) As Boolean
        ' The key is looked up in the active document. returnLine receives the match, typed as
        ' Esprit.Line.
        Return GraphicsCollectionUtilities.LineExists(DocumentManagerBase.ActiveDocument, key, returnLine)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnNotes">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Notes ReturnGraphicObject);</remarks>
    Public Shared Function NotesExists(ByVal key As String, Optional ByRef returnNotes As Esprit.Notes = Nothing) As Boolean
        ' The result is typed as Esprit.Notes. The active document is resolved on each call.
        Return GraphicsCollectionUtilities.NotesExists(DocumentManagerBase.ActiveDocument, key, returnNotes)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnMachineOperation">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.MachineOperation ReturnGraphicObject);</remarks>
    Public Shared Function MachineOperationExists(ByVal key As String, Optional ByRef returnMachineOperation As Esprit.MachineOperation = Nothing) As Boolean
        ' The lookup targets Esprit.MachineOperation objects in the active document by key.
        Return GraphicsCollectionUtilities.MachineOperationExists(DocumentManagerBase.ActiveDocument, key, returnMachineOperation)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnPartOperation">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.PartOperation ReturnGraphicObject);</remarks>
    Public Shared Function PartOperationExists(ByVal key As String, Optional ByRef returnPartOperation As Esprit.PartOperation = Nothing) As Boolean
        ' The lookup targets Esprit.PartOperation objects in the active document by key.
        Return GraphicsCollectionUtilities.PartOperationExists(DocumentManagerBase.ActiveDocument, key, returnPartOperation)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnPoint">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Point ReturnGraphicObject);</remarks>
    Public Shared Function PointExists(ByVal key As String, Optional ByRef returnPoint As Esprit.Point = Nothing) As Boolean
        ' The result is typed as Esprit.Point. Omitting returnPoint gives an existence-only
        ' check.
        Return GraphicsCollectionUtilities.PointExists(DocumentManagerBase.ActiveDocument, key, returnPoint)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnRuledFeature">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.RuledFeature ReturnGraphicObject);</remarks>
    Public Shared Function RuledFeatureExists(ByVal key As String, Optional ByRef returnRuledFeature As Esprit.RuledFeature = Nothing) As Boolean
        ' The result is typed as Esprit.RuledFeature. The active document is resolved on each
        ' call.
        Return GraphicsCollectionUtilities.RuledFeatureExists(DocumentManagerBase.ActiveDocument, key, returnRuledFeature)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnSegment">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Segment ReturnGraphicObject);</remarks>
    Public Shared Function SegmentExists(ByVal key As String, Optional ByRef returnSegment As Esprit.Segment = Nothing) As Boolean
        ' The result is typed as Esprit.Segment. The active document is resolved on each call.
        Return GraphicsCollectionUtilities.SegmentExists(DocumentManagerBase.ActiveDocument, key, returnSegment)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnSolid">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.Solid ReturnGraphicObject);</remarks>
    Public Shared Function SolidExists(ByVal key As String, Optional ByRef returnSolid As Esprit.Solid = Nothing) As Boolean
        ' A call that passes only a key, or a key and an Esprit.Solid variable, binds to this
        ' overload. It is the only SolidExists overload whose second parameter is optional.
        Return GraphicsCollectionUtilities.SolidExists(DocumentManagerBase.ActiveDocument, key, returnSolid)
    End Function

    ''' <param name="key">Key of the solid body.</param>
    ''' <param name="returnSolidBody">Solid body, if exists.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref EspritSolids.SolidBody ReturnSolidBody);</remarks>
    Public Shared Function SolidExists(ByVal key As String, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        ' This overload is chosen when the second argument is an EspritSolids.SolidBody
        ' variable. That argument is required here, so a call with only a key never reaches
        ' this overload.
        Return GraphicsCollectionUtilities.SolidExists(DocumentManagerBase.ActiveDocument, key, returnSolidBody)
    End Function

    ''' <param name="key">Key of the solid model.</param>
    ''' <param name="returnSolid">Solid model, if exists.</param>
    ''' <param name="returnSolidBody">Solid body for specified solid model, if exists.</param>
    ''' <returns>True if the specified solid model and solid body exist, otherwise false.</returns>
    Public Shared Function SolidExists(ByVal key As String, ByRef returnSolid As Esprit.Solid, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
        ' Both outputs are filled in one call. As documented, True means the solid model and
        ' its body were both found.
        Return GraphicsCollectionUtilities.SolidExists(DocumentManagerBase.ActiveDocument, key, returnSolid, returnSolidBody)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnSTL_Model">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.STL_Model ReturnGraphicObject);</remarks>
    Public Shared Function STL_ModelExists(ByVal key As String, Optional ByRef returnSTL_Model As Esprit.STL_Model = Nothing) As Boolean
        ' The result is typed as Esprit.STL_Model, using the name as it stands in the object
        ' model.
        Return GraphicsCollectionUtilities.STL_ModelExists(DocumentManagerBase.ActiveDocument, key, returnSTL_Model)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnSurface">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.GraphicObject ReturnGraphicObject);</remarks>
    Public Shared Function SurfaceExists(ByVal key As String, Optional ByRef returnSurface As Esprit.GraphicObject = Nothing) As Boolean
        ' The result is typed only as Esprit.GraphicObject. Callers that need surface-specific
        ' members must cast it themselves.
        Return GraphicsCollectionUtilities.SurfaceExists(DocumentManagerBase.ActiveDocument, key, returnSurface)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnSurfaceCurve">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.GraphicObject ReturnGraphicObject);</remarks>
    Public Shared Function SurfaceCurveExists(ByVal key As String, Optional ByRef returnSurfaceCurve As Esprit.GraphicObject = Nothing) As Boolean
        ' As with SurfaceExists, the match is typed only as Esprit.GraphicObject and must be
        ' cast before surface-curve members are used.
        Return GraphicsCollectionUtilities.SurfaceCurveExists(DocumentManagerBase.ActiveDocument, key, returnSurfaceCurve)
    End Function

    ''' <param name="key">Key of the graphic object.</param>
    ''' <param name="returnWorkCoordinate">Item in the specified graphics collectionn whose key matches the specified value.</param>
    ''' <returns>True if the key matches an item in the specified graphics collection, otherwise false.</returns>
    ''' <remarks>Inline C# function: GraphicObjectExtensions.Exists(esp.GraphicsCollection GraphicsCollection, string Key, ref esp.WorkCoordinate ReturnGraphicObject);</remarks>
    Public Shared Function WorkCoordinateExists(ByVal key As String, Optional ByRef returnWorkCoordinate As Esprit.WorkCoordinate = Nothing) As Boolean
        ' The result is typed as Esprit.WorkCoordinate. The active document is resolved on
        ' each call.
        Return GraphicsCollectionUtilities.WorkCoordinateExists(DocumentManagerBase.ActiveDocument, key, returnWorkCoordinate)
    End Function

End Class
