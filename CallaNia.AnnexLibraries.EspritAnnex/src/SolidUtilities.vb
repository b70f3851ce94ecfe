#Region " Imports "

Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries.UtilityAnnex

Imports stdole

#End Region

''' <summary>
''' Shared helpers for solids. Throughout, solid identity is decided by comparing solid body Tag
''' values, not object references.
''' </summary>
Public Class SolidUtilities

#Region " BoundingBox "

    ''' <summary>
    ''' Gets the bounding box limit values from the specified solid.
    ''' </summary>
    ''' <param name="solid">The solid.</param>
    ''' <param name="referencePlane">The reference plane (optional); for global coordinates, omit or use null/Nothing.</param>
    Public Shared Function BoundingBoxSolid(solid As Esprit.Solid, _
                                            Optional ByVal referencePlane As Esprit.Plane = Nothing) As Double()

        Dim corners() As EspritGeometry.ComPoint = BoundingBoxCorners(solid, referencePlane)

        ' Indexes 0 to 2 take X, Y, Z of the first corner, and indexes 3 to 5 take X, Y, Z of the
        ' second.
        Dim limits(5) As Double
        corners(0).GetXyz(limits(0), limits(1), limits(2))
        corners(1).GetXyz(limits(3), limits(4), limits(5))

        Return limits

    End Function

    ''' <summary>
    ''' Gets the center point of the solid's bounding box.
    ''' </summary>
    ''' <param name="solid">The solid.</param>
    ''' <param name="referencePlane">The reference plane (optional); for global coordinates, omit or use null/Nothing.</param>
    Public Shared Function BoundingBoxCenter(ByVal solid As Esprit.Solid, _
                                             Optional ByVal referencePlane As Esprit.Plane = Nothing) As EspritGeometry.ComPoint

        Dim corners() As EspritGeometry.ComPoint = BoundingBoxCorners(solid, referencePlane)

        ' Both corners come from the same plane matrix, so the center is in the same coordinates
        ' as the corners.
        Return ComGeometryUtilities.GetMidPoint(corners(0), corners(1))

    End Function

    ''' <summary>
    ''' Gets the bounding box points (corners) from the specified solid.
    ''' </summary>
    ''' <param name="solid">The source solid.</param>
    ''' <param name="referencePlane">The reference plane (optional); for global coordinates, omit or use null/Nothing.</param>
    Public Shared Function BoundingBoxCorners(ByVal solid As Esprit.Solid, _
                                              Optional ByVal referencePlane As Esprit.Plane = Nothing) As EspritGeometry.ComPoint()

        Dim solidBody As EspritSolids.ISolidBody = GetSolidBody(solid)
        Dim pnt1 As EspritGeometryBase.IComPoint = New EspritGeometry.ComPoint
        Dim pnt2 As EspritGeometryBase.IComPoint = New EspritGeometry.ComPoint
        ' Box writes into the two points passed in, so they must exist before the call. A Nothing
        ' plane yields global coordinates.
        solidBody.Box(PlaneUtilities.GetPlaneMatrix(referencePlane), pnt1, pnt2)

        Return {CType(pnt1, EspritGeometry.ComPoint), _
                CType(pnt2, EspritGeometry.ComPoint)}

    End Function

    ''' <summary>
    ''' Gets the corner points from the bound box of the specified solid.
    ''' </summary>
    ''' <param name="solid">The solid.</param>
    ''' <param name="referencePlane">The reference plane (optional); omit or use null/Nothing for global coordinates.</param>
    ''' <param name="createVirtual">When set to <c>true</c> [create virtual]; default is <c>false</c> and not virtual.</param>
    ''' <returns>Esprit.Point[].</returns>
    Public Shared Function BoundingBoxCornerPoints(ByVal solid As Esprit.Solid, _
                                                   Optional ByVal referencePlane As Esprit.Plane = Nothing, _
                                                   Optional ByVal createVirtual As Boolean = False) As Esprit.Point()

        Dim corners() As EspritGeometry.ComPoint = BoundingBoxCorners(solid, referencePlane)
        Dim points(1) As Esprit.Point
        ' createVirtual only picks which conversion is used, and both corners always take the same
        ' one.
        If createVirtual Then
            points(0) = ComConversionUtilities.ConvertToVirtualPoint(corners(0))
            points(1) = ComConversionUtilities.ConvertToVirtualPoint(corners(1))
        Else
            points(0) = ComConversionUtilities.ConvertToPoint(corners(0))
            points(1) = ComConversionUtilities.ConvertToPoint(corners(1))
        End If

        Return points

    End Function

#End Region 'BoundingBox

#Region " GetSolid"

#Region " GetParentSolid "

    ''' <summary>
    ''' Gets parent solid for the <paramref name="solidEntity" />
    ''' (such as a face or edge) that belongs to that solid.
    ''' </summary>
    ''' <param name="solidEntity">The solid entity.</param>
    ''' <returns>The solid parent of the solid entity; null (Nothing) otherwise.</returns>
    Public Shared Function GetParentSolid(ByVal solidEntity As EspritSolids.ISolidEntity) As Esprit.Solid

        Dim solidBody As EspritSolids.SolidBody = Nothing
        ' Returns Nothing when the entity has no solid body parent or when no solid in the
        ' document carries the same Tag.
        Return If(SolidEntityUtilities.HasSolidBodyParent(solidEntity, solidBody), _
                  EspritManager.Document.Solids.Cast(Of Esprit.Solid)().FirstOrDefault(Function(solid) GetSolidBody(solid) IsNot Nothing AndAlso solidBody.Tag = GetSolidBody(solid).Tag), _
                  Nothing)

    End Function

#End Region 'GetParentSolid

#Region " GetSolid(ISolidBody) "

    ''' <summary>
    ''' Gets solid body reference for the specified solid.
    ''' </summary>
    ''' <param name="solid">The solid.</param>
    ''' <returns>The solid body for the specified solid.</returns>
    Public Shared Function GetSolidBody(solid As Esprit.Solid) As EspritSolids.SolidBody
        Return solid.SolidBody
    End Function

    ''' <summary>
    ''' Gets the <paramref name="solid" /> from the <paramref name="solidBody" />.
    ''' </summary>
    ''' <param name="solidBody">The solid body.</param>
    ''' <returns>The solid with the specified <paramref name="solidBody" />.</returns>
    Public Shared Function GetSolid(ByVal solidBody As EspritSolids.ISolidBody) As Esprit.Solid

        ' This is a linear scan of every solid in the document. It returns the first solid whose
        ' body Tag matches, or Nothing if none does.
        For Each solid As Esprit.Solid In EspritManager.Document.Solids
            'Can't get GetHashCode to work for these objects,
            'so use the solid body tag for compare.
            If GetSolidBody(solid) IsNot Nothing AndAlso solidBody.Tag = GetSolidBody(solid).Tag Then
                Return solid
            End If
        Next solid

        Return Nothing

    End Function

    ''' <summary>
    ''' Gets the solids key.
    ''' Key is optional, so the string may be empty if not found.
    ''' </summary>
    ''' <param name="solidBody">The solid body.</param>
    ''' <returns>The solid body key; or an empty string if not found.</returns>
    Public Shared Function GetSolidKey(solidBody As EspritSolids.ISolidBody) As String
        ' GetSolid returns Nothing when solidBody belongs to no solid in the active document.
        Dim solid As Esprit.Solid = GetSolid(solidBody)
        Return If(solid Is Nothing, String.Empty, solid.Key)
    End Function

#End Region ' GetSolid(ISolidBody)

#Region " GetSolid(ISolidEntity) "

    ''' <summary>
    ''' Gets the solids key.
    ''' Key is optional, so the string may be empty if not found.
    ''' </summary>
    ''' <param name="solidEntity">The solid entity.</param>
    ''' <returns>The solid entity key; or an empty string if not found.</returns>
    Public Shared Function GetSolidKey(solidEntity As EspritSolids.ISolidEntity) As String

        Dim solid As Esprit.Solid = Nothing

        If TryGetSolid(solidEntity, solid) Then
            Return solid.Key
        End If

        Return String.Empty

    End Function

    ''' <summary>
    ''' Attempts to get the solid from the solid entity.
    ''' </summary>
    ''' <param name="solidEntity">The solid entity.</param>
    ''' <param name="returnSolid">The returned solid.</param>
    ''' <returns>Returns True if able to get the solid.</returns>
    Public Shared Function TryGetSolid(solidEntity As EspritSolids.ISolidEntity,
                                       ByRef returnSolid As Esprit.Solid) As Boolean

        ' Cleared first so that callers see Nothing whenever the result is False, even if they
        ' passed a solid in.
        returnSolid = Nothing

        Dim returnSolidBody As EspritSolids.SolidBody = Nothing

        If SolidEntityUtilities.HasSolidBodyParent(solidEntity, returnSolidBody) Then

            returnSolid = GetSolid(returnSolidBody)

        End If

        ' True only when a matching solid was found. A parent body with no matching solid in the
        ' document still yields False.
        Return returnSolid IsNot Nothing

    End Function

#End Region 'GetSolid(ISolidEntity)

#End Region ' GetSolid

    ''' <summary>
    ''' Determines if the solid bodies are the same by comparing their tags.
    ''' </summary>
    ''' <param name="solidBody1">The first solid body.</param>
    ''' <param name="solidBody2">The second solid body.</param>
    ''' <returns>Returns True if the solid bodies have the same tag.</returns>
    Public Shared Function SameSolidBody(solidBody1 As EspritSolids.ISolidBody,
                                         solidBody2 As EspritSolids.ISolidBody) As Boolean
        ' Two different wrapper objects for the same body compare equal here, because only Tag is
        ' checked.
        Return solidBody1.Tag = solidBody2.Tag
    End Function

#Region " ShadowAbove/ShadowBelow "

    ''' <summary>
    ''' Creates a shadow (silhouette) of the <paramref name="solid" /> viewed from above.
    ''' Use when viewing from the top where CALL_PLANE is View Plane.
    ''' </summary>
    ''' <param name="solid">The solid to create a silhouette.</param>
    ''' <param name="splitPlane">The plane to split the solid; omit or use null/Nothing to use the document active plane.</param>
    ''' <returns>The silhouette of the solid.</returns>
    ''' <seealso cref="ShadowBelow">ShadowBelow()</seealso>
    Public Shared Function ShadowAbove(solid As Esprit.Solid, _
                                       Optional splitPlane As Esprit.Plane = Nothing) As IEnumerable(Of Esprit.GraphicObject)

        ' The default plane and the feature recognition object come from the solid's own document.
        Dim doc As Esprit.Document = solid.Document
        If splitPlane Is Nothing Then
            splitPlane = doc.ActivePlane
        End If

        ' Keeps only the pieces above the plane. SplitSolid cuts a clone, so the source solid is
        ' unchanged.
        Dim aboveSolids() As Esprit.Solid = SplitSolid(solid, True, False, splitPlane)

        With doc.FeatureRecognition
            Dim aboveObjects As IEnumerable(Of Esprit.GraphicObject) = _
                CType(.CreatePartProfileShadow1(aboveSolids.ToArray(), _
                                                splitPlane, _
                                                EspritConstants.espGraphicObjectReturnType.espGraphicObjectReturnParts), IEnumerable).Cast(Of Esprit.GraphicObject)()
            ' The split pieces are only input to the silhouette and are removed once it exists.
            ' The returned objects are the new profile parts.
            GraphicObjectUtilities.RemoveGraphicObjects(aboveSolids)
            doc = Nothing

            Return aboveObjects

        End With

    End Function

    ''' <summary>
    ''' Creates a shadow (silhouette) of the <paramref name="solid" /> viewed from below.
    ''' Use when viewing from the top where CALL_PLANE is View Plane.
    ''' </summary>
    ''' <param name="solid">The solid to create a silhouette.</param>
    ''' <param name="splitPlane">The plane to split the solid; omit or use null/Nothing to use the document active plane.</param>
    ''' <returns>The silhouette of the solid.</returns>
    ''' <seealso cref="ShadowAbove">ShadowAbove()</seealso>
    Public Shared Function ShadowBelow(solid As Esprit.Solid, _
                                       Optional splitPlane As Esprit.Plane = Nothing) As IEnumerable(Of Esprit.GraphicObject)

        Dim doc As Esprit.Document = solid.Document
        If splitPlane Is Nothing Then
            splitPlane = doc.ActivePlane
        End If

        ' This mirrors ShadowAbove, with keepAbove False and keepBelow True.
        Dim belowSolids() As Esprit.Solid = SplitSolid(solid, False, True, splitPlane)

        With doc.FeatureRecognition
            Dim belowObjects As IEnumerable(Of Esprit.GraphicObject) = _
                CType(.CreatePartProfileShadow1(belowSolids.ToArray(), _
                                                splitPlane, _
                                                EspritConstants.espGraphicObjectReturnType.espGraphicObjectReturnParts), IEnumerable).Cast(Of Esprit.GraphicObject)()
            ' Removed after the shadow is built, as in ShadowAbove.
            GraphicObjectUtilities.RemoveGraphicObjects(belowSolids)
            doc = Nothing

            Return belowObjects

        End With

    End Function

#End Region ' ShadowAbove/ShadowBelow

#Region " SplitSolid "

    ''' <summary>
    ''' Splits the specified <paramref name="solid" /> and returns the portion of model
    ''' above and/or below the <paramref name="splitPlane" />
    ''' as specified with the <paramref name="keepAbove" />/<paramref name="keepBelow" /> options.
    ''' </summary>
    ''' <param name="solid">The solid to split.</param>
    ''' <param name="splitPlane">The plane to split the solid.</param>
    ''' <param name="keepAbove">Set to <c>true</c> to keep the model solid above the split plane.</param>
    ''' <param name="keepBelow">Set to <c>true</c> to keep the model solid below the split plane.</param>
    ''' <returns>The solid or solids that were kept based on the specified <paramref name="keepAbove" />/<paramref name="keepBelow" /> options.</returns>
    Public Shared Function SplitSolid(ByVal solid As Esprit.Solid, _
                                      Optional ByVal keepAbove As Boolean = True, _
                                      Optional ByVal keepBelow As Boolean = True, _
                                      Optional ByVal splitPlane As Esprit.Plane = Nothing) As Esprit.Solid()

        If splitPlane Is Nothing Then

            splitPlane = EspritManager.Document.ActivePlane

        End If

        Dim allSolids = EspritManager.Document.Solids
        ' The count is taken before the split so that every solid the split adds sits at index
        ' solidCount + 1 or higher. Example: with 3 solids before and 2 pieces added, the new
        ' pieces are at indexes 4 and 5.
        Dim solidCount = allSolids.Count
        ' The clone is what gets cut, so the original solid stays whole in the document.
        Dim anotherSolid = GraphicObjectUtilities.Clone(Of Esprit.Solid)(solid)

        With EspritManager.FeatureRecognition
            ' The cross section also returns profile parts that are not wanted here, so they are
            ' removed at once. Only the solids the split leaves in the document are used below.
            Dim removeObjects = .CreatePartProfileCrossSection1(New Object() {anotherSolid}, _
                                                                splitPlane, _
                                                                EspritConstants.espGraphicObjectReturnType.espGraphicObjectReturnParts, _
                                                                True)
            GraphicObjectUtilities.RemoveGraphicObjects(CType(removeObjects, IEnumerable).Cast(Of Esprit.GraphicObject)().ToArray())
        End With

        Dim solids As New List(Of Esprit.Solid)

        ' With both flags set, every new piece is returned. With both cleared, the result is empty
        ' and the split pieces are left in the document.
        If keepAbove AndAlso keepBelow Then
            For index = solidCount + 1 To allSolids.Count
                solids.Add(allSolids(index))
            Next index
        ElseIf Not keepAbove AndAlso Not keepBelow Then
            'Keeping neither.
        Else
            Dim centerZ As Double
            'Check solids above the plane.
            For index = allSolids.Count To solidCount + 1 Step -1
                Dim returnSolid = allSolids(index)
                ' The side test uses the local Z of each piece's bounding box center in
                ' splitPlane: positive means above and negative means below. A piece whose center
                ' lies exactly on the plane (Z = 0.0) is removed in this branch.
                centerZ = PlaneUtilities.LocalZ(BoundingBoxCenter(returnSolid), splitPlane)
                If (keepAbove AndAlso centerZ > 0.0) OrElse _
                   (keepBelow AndAlso centerZ < 0.0) Then
                    solids.Add(returnSolid)
                Else
                    ' Unwanted pieces are deleted from the document, so in this branch the only
                    ' leftovers of the split are the returned solids.
                    allSolids.Remove(index)
                End If
            Next index
        End If

        Return solids.ToArray()

    End Function

#End Region 'Split Solid

End Class

#Region " STLModels "

Partial Public Class STLModelUtilities

    ''' <summary>
    ''' When False, the temporary merge layer is hidden during conversion.
    ''' </summary>
    Public Shared ShowSTLModelConversion As Boolean
    ''' <summary>
    ''' Holds the AutoScale value from the last SetSTLFileOptions(False) call. Each set must be
    ''' paired with a restore, because a second set before restoring overwrites the saved value with
    ''' False.
    ''' </summary>
    Private Shared previousAutoScale As Boolean

    Public Shared Function GetSTLModels() As IEnumerable(Of Esprit.STL_Model)
        Return EspritManager.GraphicsCollection.OfType(Of Esprit.STL_Model)()
    End Function

    Public Shared Function GetSTLModels(onLayer As Esprit.Layer) As IEnumerable(Of Esprit.STL_Model)
        Dim layerName = onLayer.Name
        ' Matching is by layer name, so models on any layer with the same name are included.
        Return GetSTLModels().Where(Function(item) item.Layer.Name = layerName)
    End Function

#Region " STL File Conversion "

    ''' <summary>
    ''' Sets the STL file options.
    ''' At this time these are: AutoScale set to False.
    ''' </summary>
    ''' <param name="restorePrevious">Set to true to restore previous settings.</param>
    Public Shared Sub SetSTLFileOptions(Optional restorePrevious As Boolean = False)

        Dim stlFileOptions = EspritManager.Configuration.STLFile

        If restorePrevious Then
            stlFileOptions.AutoScale = previousAutoScale
        Else
            ' The current value is saved before forcing False so that ResetSTLFileOptions can put
            ' it back.
            previousAutoScale = stlFileOptions.AutoScale
            stlFileOptions.AutoScale = False
        End If

    End Sub

    ''' <summary>
    ''' Resets the STL file options.
    ''' At this time these are: AutoScale to preset value.
    ''' </summary>
    Public Shared Sub ResetSTLFileOptions()
        SetSTLFileOptions(True)
    End Sub

    ''' <summary>
    ''' Converts the STL file: Merges the file into a new layer in current document,
    ''' scales the STL model extents (expects system unit state does not change),
    ''' deletes the converted STL model and layer,
    ''' and exports the converted STL file.
    ''' </summary>
    ''' <param name="stlFilePath">The STL file path.</param>
    ''' <param name="conversionFactor">The conversion factor.</param>
    ''' <returns> If successful, the path of the converted file will be returned through the convertedSTLFilePath
    ''' parameter and the Function will return True.
    ''' If parameter convertedSTLFilePath is passed a value that is not String.Empty
    ''' then that value will be used in case the conversion fails. If the conversion
    ''' fails, the function will return False and the value of convertedSTLFilePath
    ''' will not be changed if it was pre-populated.</returns>
    Public Shared Function ConvertSTLFile(stlFilePath As String,
                                          conversionFactor As Double,
                                          ByRef convertedSTLFilePath As String) As Boolean

        Dim worked As Boolean = False

        Dim usePath As String = stlFilePath
        ' A path without .stl is renamed on disk to add it, and the file keeps the new name
        ' afterward. The method returns False without merging if the rename fails.
        If Not PathNameUtilities.HasExtension(stlFilePath, ".stl") Then

            usePath = stlFilePath & ".stl"
            If Not FileUtilities.TryMoveFile(stlFilePath, usePath) Then
                Return False
            End If

        End If

        ' The layer name includes the source path, so the merged model can be picked out by layer
        ' name below.
        Dim layer = LayerUtilities.GetLayer("Merge " & stlFilePath, False, True)
        Dim layerName As String = layer.Name
        layer.Visible = ShowSTLModelConversion

        If DocumentUtilities.TryMerge(usePath) Then

            With EspritManager.Document
                For Each objGO As Esprit.GraphicObject In .GraphicsCollection

                    ' Only the first STL model on the merge layer is converted and exported,
                    ' because Exit For ends the loop after it.
                    If objGO.GraphicObjectType = EspritConstants.espGraphicObjectType.espSTLModel AndAlso _
                       objGO.Layer.Name = layerName Then

                        ConvertSTLModel(objGO, conversionFactor)

                        'Set converted file name from system units, if needed.
                        If String.IsNullOrWhiteSpace(convertedSTLFilePath) Then

                            ' The name is built from the original stlFilePath. Example with INCH
                            ' current: "bracket inch.stl" becomes "bracket Metric.stl", with every
                            ' occurrence replaced without regard to case, and "bracket.stl"
                            ' becomes "bracket (Metric).stl". A non-blank path passed in by the
                            ' caller is used as given.
                            Dim fileName As String = IO.Path.GetFileName(stlFilePath)
                            Dim systemUnits = SystemUnitUtilities.SystemUnitNames
                            Dim index As Integer = fileName.IndexOf(systemUnits(0), StringComparison.OrdinalIgnoreCase)
                            If index < 0 Then
                                'Use Opposite.
                                convertedSTLFilePath = IO.Path.ChangeExtension(stlFilePath, Nothing) & _
                                                       " (" & systemUnits(1) & ").stl"
                            Else
                                Dim decriptiveName As String = IO.Directory.GetParent(stlFilePath).FullName
                                convertedSTLFilePath = IO.Path.Combine(decriptiveName, Replace(fileName, _
                                                                                               systemUnits(0), _
                                                                                               systemUnits(1), _
                                                                                               1, _
                                                                                               -1, _
                                                                                               CompareMethod.Text))
                            End If
                        End If

                        ' worked reflects only the export result. It stays False if the merge
                        ' fails or no STL model is found on the layer.
                        worked = ExportSTLModel(objGO, convertedSTLFilePath)
                        Exit For

                    End If

                Next

            End With

        End If


        ' Runs on every path once the layer exists, including a failed merge.
        LayerUtilities.RemoveLayer(layer.Name)

        Return worked

    End Function

    ''' <summary>
    ''' Converts the STL model by scaling it per the conversion factor.
    ''' </summary>
    ''' <param name="stlModel">The STL model to convert.</param>
    ''' <param name="conversionFactor">The conversion factor. Model will be scaled by this amount.</param>
    Public Shared Sub ConvertSTLModel(stlModel As Esprit.GraphicObject,
                                      conversionFactor As Double)

        'Scale model by conversion factor.
        Dim selectionSet = SelectionSetUtilities.GetSelectionSet()
        ' The selection set only carries this one model into ScaleUniform.
        selectionSet.Add(stlModel)

        With selectionSet
            ' Scaling is about the origin, so the model's position scales too. Example: a factor
            ' of 25.4 moves a vertex at X 2 to X 50.8.
            .ScaleUniform(stlModel.Document.GetPoint(0, 0, 0), _
                          conversionFactor, _
                          False)
        End With

        'Remove the internal selection set.
        stlModel.Document.SelectionSets.Remove(selectionSet.Name)

    End Sub

#End Region 'STL File Conversion

    ''' <summary>
    ''' Deletes the STL models.
    ''' </summary>
    Public Shared Sub DeleteSTLModels()

        With EspritManager.Document
            ' Wrapping the removals in one transaction makes them a single undo step.
            .OpenUndoTransaction()

            With .GraphicsCollection
                ' ToList takes a snapshot first, so the lazy query is not re-run against the
                ' collection while items are being removed.
                GetSTLModels.ToList.ForEach(Sub(model) .Remove(model.GraphicsCollectionIndex))
            End With

            .CloseUndoTransaction(True)
        End With

    End Sub

    ''' <summary>
    ''' Deletes the STL models on the specified layer.
    ''' </summary>
    ''' <param name="onLayer">The layer to delete models from.</param>
    Public Shared Sub DeleteSTLModels(onLayer As Esprit.Layer)

        Dim useDoc = onLayer.Document

        With useDoc
            .OpenUndoTransaction()

            With .GraphicsCollection
                ' Only models whose layer name matches onLayer are removed.
                GetSTLModels(onLayer).ToList().ForEach(Sub(model) .Remove(model.GraphicsCollectionIndex))
            End With

            .CloseUndoTransaction(True)
        End With

    End Sub

    <ObsoleteAttribute("Retained for compatibility only; Use GetSTLModels().Count directly instead.")> _
    Public Shared Function STLModelCount(document As Esprit.Document) As Integer
        Return GetSTLModels().Count
    End Function

    <ObsoleteAttribute("Retained for compatibility only; Use GetSTLModels(onLayer).Count instead.")> _
    Public Shared Function STLModelCount(onLayer As Esprit.Layer) As Integer
        Return GetSTLModels(onLayer).Count
    End Function

End Class

#End Region 'STL Models
