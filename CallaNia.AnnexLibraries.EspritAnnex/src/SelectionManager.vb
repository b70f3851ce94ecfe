Imports System.Runtime.InteropServices
Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Manages creating and retrieving saved selection sets
''' </summary>
''' <remarks>
''' Saved selections are implemented by creating a selection set with same name as the saved selection 
''' and storing a list of each item keys for each item in the selection set as custom strings on a 
''' custom property named after the saved selection. The custom string keys are each item's type 
''' while the values are item keys delimited by commas.
''' </remarks>
Public Class SelectionManager

#Region " Managed Properties "

    ''' <summary>
    ''' Builds a dictionary of Esprit graphic object item types mapped to lists of keys for each 
    ''' graphic object of the respective type.
    ''' </summary>
    ''' <see cref="RecordSelectedItem"/>
    Private Shared SelectedItems As Dictionary(Of Integer, String)

    ''' <summary>
    ''' The name of the custom objects which will maintain the entry for each saved selection
    ''' </summary>
    ''' <see cref="SelectionManagerProperties"/>
    Private Const SelectionManagerPropertiesName As String = "CallaNia_SelectionManager"

    ''' <summary>
    ''' Singleton custom objects which will maintain the entry for each saved selection
    ''' </summary>
    Private Shared mySelectionManagerProperties As EspritProperties.CustomProperties

    ''' <summary>
    ''' Gets Esprit custom objects in the current Esprit document used to maintain saved selection
    ''' entries. The custom objects at the top of the chain will serve as the custom object to maintain
    ''' the saved selections, the last custom object in the chain will be used to store the actual 
    ''' entities which belong to the saved selection
    ''' </summary>
    Private Shared ReadOnly Property SelectionManagerProperties() As EspritProperties.CustomProperties
        Get
            ' The container is looked up or created once and then cached. It stays cached
            ' until NullifyComObjects clears it.
            If mySelectionManagerProperties Is Nothing Then
                Dim documentCustomProperties As EspritProperties.CustomProperties = _
                    CustomPropertyUtilities.GetDocumentCustomProperties(DocumentManagerBase.ActiveDocument)

                ' An existing container is reused. It is created only the first time this
                ' document needs one.
                If Not CustomPropertyUtilities.HasCustomProperties(documentCustomProperties, _
                                                 SelectionManagerPropertiesName, _
                                                 mySelectionManagerProperties) Then
                    mySelectionManagerProperties = _
                        CustomPropertyUtilities.AddCustomProperties(documentCustomProperties, _
                                   SelectionManagerPropertiesName, False, True, Nothing, Nothing)
                End If
            End If

            Return mySelectionManagerProperties
        End Get
    End Property

    ''' <summary>
    ''' Creates or gets Esprit custom objects inside the <see cref="SelectionManagerProperties"/> custom 
    ''' object used to store item keys for each item and item type in the selection set with the selection 
    ''' name
    ''' </summary>
    ''' <param name="selectionName"></param>
    ''' <returns>
    ''' Custom object used to store item keys for each item and item type in the named selection set 
    ''' within the custom object used to store saved selections
    ''' </returns>
    Private Shared Function GetSavedSelectionProperties(selectionName As String) As _
        EspritProperties.CustomProperties
        Dim savedSelectionProperties As EspritProperties.CustomProperties = Nothing

        ' If the named entry is missing, an empty one is created. Recall calls this only after
        ' SavedSelectionExists, so there it normally finds the existing entry.
        If Not CustomPropertyUtilities.HasCustomProperties(SelectionManagerProperties, selectionName, savedSelectionProperties) Then
            savedSelectionProperties = CustomPropertyUtilities.AddCustomProperties(SelectionManagerProperties, selectionName, False, True, Nothing, Nothing)
        End If

        Return savedSelectionProperties
    End Function

#Region " Dictionary of selected items maintenance "

    ''' <summary>
    ''' Records a selected item type and its key into the dictionary of selected items
    ''' </summary>
    ''' <param name="itemType">The selected item type</param>
    ''' <param name="itemKey">The selected item's key</param>
    Private Shared Sub RecordSelectedItem(ByVal itemType As Integer, ByVal itemKey As String)
        With SelectedItems
            If .ContainsKey(itemType) Then
                ' Keys of the same type are appended with a comma. For example, "5" followed
                ' by key "8" becomes "5,8". Keys containing a comma would be split apart on
                ' recall.
                .Item(itemType) = .Item(itemType) + "," + itemKey
            Else
                ' The first key of a type starts a new entry with no leading comma.
                .Add(itemType, itemKey)
            End If
        End With
    End Sub


#End Region

#End Region

#Region " Public methods "

    ''' <summary>
    ''' Activates the saved selection with the name passed to the method
    ''' </summary>
    ''' <param name="selectionName"></param>
    ''' <param name="clearCurrentGroup">
    ''' Optional: True to clear any entities currently on the current group. Default False
    ''' </param>
    Public Shared Sub ActivateSavedSelection(ByVal selectionName As String,
                                             Optional ByVal clearCurrentGroup As Boolean = False)
        Dim validRecall As Boolean
        Dim selectionSet As Esprit.SelectionSet = RecallSavedSelection(selectionName, validRecall)
        ' This count must be taken before the group call, because the comparison below
        ' measures what the group call removed.
        Dim previousCount As Integer = selectionSet.Count
        ' validRecall tells the group call whether the set was just checked against the stored
        ' keys.
        GroupUtilitiesActive.AddSelectionSetToGroup(selectionSet, clearCurrentGroup, validRecall)
        ' previousCount is read before the set goes to the group. If the set holds fewer items
        ' afterwards, it is saved again so the stored keys match what is now in it.
        If selectionSet.Count < previousCount Then
            SaveSelection(selectionSet)
        End If
    End Sub

    ''' <summary>
    ''' Deletes a saved selection
    ''' </summary>
    ''' <param name="selectionName">The name of the saved selection to delete</param>
    Public Shared Sub DeleteSavedSelection(ByVal selectionName As String)
        ' Deleting a name that is not a saved selection does nothing.
        If SavedSelectionExists(selectionName) Then
            Dim selectionSet As Esprit.SelectionSet = Nothing
            If SelectionSetUtilities.SelectionSetExists(DocumentManagerBase.ActiveDocument, selectionName,
                                                        selectionSet) Then
                ' Unlike RemoveSavedSelection, this calls DeleteAll on the live set before the
                ' set is removed from the document.
                selectionSet.DeleteAll()
                SelectionSetUtilities.RemoveSelectionSet(DocumentManagerBase.ActiveDocument, selectionName)
            End If
            ' The stored entry is removed even when no live selection set with this name
            ' exists.
            CustomPropertyUtilities.RemoveCustomProperty(SelectionManagerProperties, selectionName)
        End If
    End Sub

    ''' <summary>
    ''' Gets all saved selections in the current document
    ''' </summary>
    ''' <returns>A generic list of the names of all saved selections in the current document</returns>
    ''' <remarks>
    ''' Saved selections are maintained in a custom object. This method collects those
    ''' saved selection names from that custom object.
    ''' </remarks>
    Public Shared Function GetSavedSelectionNames() As List(Of String)
        Dim savedSelections As New List(Of String)

        With SelectionManagerProperties
            Dim count As Integer = .Count
            Dim index As Integer
            ' The custom property collection is indexed from 1, not 0.
            For index = 1 To count
                Dim savedSelectionProperty As EspritProperties.CustomProperty = .Item(index)
                With savedSelectionProperty
                    ' Only custom-type entries count as saved selections. Entries of any other
                    ' property type in the container are ignored.
                    If .VariableType = EspritConstants.espPropertyType.espPropertyCustom Then
                        savedSelections.Add(.Name)
                    End If
                End With
            Next
        End With

        Return savedSelections
    End Function

    ''' <summary>
    ''' Gets a unique selection name given a possible repetitive short name by substituting a number if 
    ''' necessary
    ''' </summary>
    ''' <param name="baseName">The initial name</param>
    ''' <returns>
    ''' <paramref name="baseName"/> if another selection with that name does not exist, 
    ''' otherwise <paramref name="baseName"/> appended with the lowest possible number
    ''' </returns>
    ''' <remarks>
    ''' An empty selection set is needed to create and develop a selection. Esprit's selection name is 
    ''' created when the selection set is deleted, but a selection set must exist for the duration the user 
    ''' spends selecting. Thus, uniqueness is ensured by checking the name directly against the names of all
    ''' saved selections
    ''' </remarks>
    Public Shared Function GetUniqueSelectionName(ByVal baseName As String) As String
        ' Uniqueness is checked only against saved selection names, not against other
        ' selection sets in the document.
        Dim savedSelectionNames As List(Of String) = GetSavedSelectionNames()

        ' A name that is already free is returned unchanged, with no number added.
        If Not savedSelectionNames.Contains(baseName) Then
            Return baseName
        Else
            Dim count As Integer = 0
            Dim uniqueName As String
            ' Numbers start at 1 and climb until a free name is found. If "Sel" and "Sel1" are
            ' taken, the result is "Sel2". The number is appended directly, with no separator.
            Do
                count += 1
                uniqueName = baseName & count
            Loop While savedSelectionNames.Contains(uniqueName)
            Return uniqueName
        End If
    End Function

    ''' <summary>
    ''' Checks the key for each item in the item key list and adds the item to the selection if the item
    ''' exists. If an item doesn't exist, the key is removed from the list
    ''' </summary>
    ''' <typeparam name="T">
    ''' The type of Esprit IGraphicObject for which the method will check
    ''' </typeparam>
    ''' <param name="selectionSet">The selection set in which to add each found item</param>
    ''' <param name="maxItemIndex">
    ''' The bottommost index of the <paramref name="itemKeys"/> list to deplete
    ''' </param>
    ''' <param name="itemKeys">List of keys to the items being checked</param>
    ''' <param name="existanceDelegate">
    ''' Delegate to determine if the item exists, sending the key and the item object. If the item exists, 
    ''' the delegate should return True. Otherwise, the delegate should return False
    ''' </param>
    Private Shared Sub CheckItemKeys(Of T As Esprit.IGraphicObject) _
        (ByVal selectionSet As Esprit.SelectionSet, _
         ByVal maxItemIndex As Integer, ByRef itemKeys As List(Of String), _
         ByVal existanceDelegate As Func(Of String, T, Boolean))
        Dim item As T = Nothing
        Dim index As Integer
        For index = maxItemIndex To 0 Step -1
            If existanceDelegate.Invoke(itemKeys(index), item) Then
                selectionSet.Add(item)
            Else
                itemKeys.RemoveAt(index)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recalls a saved selection 
    ''' </summary>
    ''' <param name="selectionName">Name of the saved selection to recall</param>
    ''' <param name="WasValidated">
    ''' Return parameter indicating if the items of the recall were checked for existence
    ''' </param>
    ''' <returns>
    ''' A selection set containing the items in the saved selection with <paramref name="selectionName"/>
    ''' </returns>
    Public Shared Function RecallSavedSelection(ByVal selectionName As String,
                                                Optional ByRef WasValidated As Boolean = False) _
                                                As Esprit.SelectionSet
        ' Recall of a name that is not a saved selection throws ArgumentException instead of
        ' returning an empty set.
        If Not SavedSelectionExists(selectionName) Then
            Throw New ArgumentException("Saved Selection with given name does not exist.", "SelectionName")
        End If

        Dim selectionSet As Esprit.SelectionSet = Nothing
        ' If a selection set with this name is already live in the document, it is returned as
        ' it is. Its items are not checked against the stored keys, so WasValidated reports
        ' False.
        If SelectionSetUtilities.SelectionSetExists(DocumentManagerBase.ActiveDocument, selectionName, _
                                                    selectionSet) Then
            WasValidated = False
            Return selectionSet
        End If

        ' The set is built fresh from the stored keys, and items that no longer exist are
        ' dropped along the way.
        selectionSet = SelectionSetUtilities.GetSelectionSet(DocumentManagerBase.ActiveDocument, selectionName)
        With selectionSet
            For Each selectedItemsProperty As EspritProperties.CustomProperty In _
                     GetSavedSelectionProperties(selectionName)
                With selectedItemsProperty
                    ' The property name is the item type number written by SaveSelection. A
                    ' name that is not numeric makes CInt throw here.
                    Dim itemType As Integer = CInt(.Name)
                    ' The value holds all keys of one type joined by commas, matching how
                    ' RecordSelectedItem builds it.
                    Dim itemKeys As List(Of String) =
                        (Split(.Value.ToString, ",").ToList())
                    Dim itemCount As Integer = itemKeys.Count
                    Dim maxItemIndex As Integer = itemCount - 1

                    Select Case itemType
                        Case EspritConstants.espGraphicType.espPoint
                            Dim pointItem As Esprit.Point = Nothing
                            Dim pointIndex As Integer
                            ' The keys are walked from the end so that RemoveAt only shifts
                            ' entries that were already visited. Walking forward would skip
                            ' the key that follows each removed one.
                            For pointIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.PointExists(itemKeys(pointIndex), pointItem) Then
                                    .Add(pointItem)
                                Else
                                    itemKeys.RemoveAt(pointIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espLine
                            Dim lineItem As Esprit.Line = Nothing
                            Dim lineIndex As Integer
                            For lineIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.LineExists(itemKeys(lineIndex), lineItem) Then
                                    .Add(lineItem)
                                Else
                                    itemKeys.RemoveAt(lineIndex)
                                End If
                            Next
                        ' Infinite lines are checked and held the same way as ordinary lines.
                        Case EspritConstants.espGraphicType.espInfinite
                            Dim lineItem As Esprit.Line = Nothing
                            Dim lineIndex As Integer
                            For lineIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.LineExists(itemKeys(lineIndex), lineItem) Then
                                    .Add(lineItem)
                                Else
                                    itemKeys.RemoveAt(lineIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSegment
                            Dim segmentItem As Esprit.Segment = Nothing
                            Dim segmentIndex As Integer
                            For segmentIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.SegmentExists(itemKeys(segmentIndex), segmentItem) Then
                                    .Add(segmentItem)
                                Else
                                    itemKeys.RemoveAt(segmentIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espArc
                            Dim arcItem As Esprit.Arc = Nothing
                            Dim arcIndex As Integer
                            For arcIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.ArcExists(itemKeys(arcIndex), arcItem) Then
                                    .Add(arcItem)
                                Else
                                    itemKeys.RemoveAt(arcIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espFeatureChain
                            Dim featureChainItem As Esprit.FeatureChain = Nothing
                            Dim featureChainIndex As Integer
                            For featureChainIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.FeatureChainExists(itemKeys(featureChainIndex), _
                                     featureChainItem) Then
                                    .Add(featureChainItem)
                                Else
                                    itemKeys.RemoveAt(featureChainIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espFeaturePtop
                            Dim featurePtopItem As Esprit.FeaturePtop = Nothing
                            Dim featurePtopIndex As Integer
                            For featurePtopIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.FeaturePtopExists(itemKeys(featurePtopIndex), _
                                     featurePtopItem) Then
                                    .Add(featurePtopItem)
                                Else
                                    itemKeys.RemoveAt(featurePtopIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espPartCondition
                            Dim partConditionIndex As Integer
                            For partConditionIndex = maxItemIndex To 0 Step -1
                                ' This variable is declared inside the loop, so each check
                                ' starts from Nothing.
                                Dim partConditionItem As Esprit.PartOperation = Nothing
                                If GraphicsCollectionUtilitiesActive.PartOperationExists(itemKeys(partConditionIndex), _
                                     partConditionItem) Then
                                    .Add(partConditionItem)
                                Else
                                    itemKeys.RemoveAt(partConditionIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espCurve
                            Dim curveItem As Esprit.Curve = Nothing
                            Dim curveIndex As Integer
                            For curveIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.CurveExists(itemKeys(curveIndex), curveItem) Then
                                    .Add(curveItem)
                                Else
                                    itemKeys.RemoveAt(curveIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSolid
                            Dim solidItem As Esprit.Solid = Nothing
                            Dim solidIndex As Integer
                            For solidIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.SolidExists(itemKeys(solidIndex), solidItem) Then
                                    .Add(solidItem)
                                Else
                                    itemKeys.RemoveAt(solidIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espFeatureSet
                            Dim featureSetItem As Esprit.FeatureSet = Nothing
                            Dim featureSetIndex As Integer
                            For featureSetIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.FeatureSetExists(itemKeys(featureSetIndex), featureSetItem) Then
                                    .Add(featureSetItem)
                                Else
                                    itemKeys.RemoveAt(featureSetIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espNote
                            Dim noteItem As Esprit.Notes = Nothing
                            Dim noteIndex As Integer
                            For noteIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.NotesExists(itemKeys(noteIndex), noteItem) Then
                                    .Add(noteItem)
                                Else
                                    itemKeys.RemoveAt(noteIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espDimension
                            Dim dimensionItem As Esprit.Dimension = Nothing
                            Dim dimensionIndex As Integer
                            For dimensionIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.DimensionExists(itemKeys(dimensionIndex), dimensionItem) Then
                                    .Add(dimensionItem)
                                Else
                                    itemKeys.RemoveAt(dimensionIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espLeader
                            Dim leaderItem As Esprit.Leader = Nothing
                            Dim leaderIndex As Integer
                            For leaderIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.LeaderExists(itemKeys(leaderIndex), leaderItem) Then
                                    .Add(leaderItem)
                                Else
                                    itemKeys.RemoveAt(leaderIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espHatch
                            Dim hatchItem As Esprit.Hatch = Nothing
                            Dim hatchIndex As Integer
                            For hatchIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.HatchExists(itemKeys(hatchIndex), hatchItem) Then
                                    .Add(hatchItem)
                                Else
                                    itemKeys.RemoveAt(hatchIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espWorkCoordinate
                            Dim workCoordinateItem As Esprit.WorkCoordinate = Nothing
                            Dim workCoordinateIndex As Integer
                            For workCoordinateIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.WorkCoordinateExists(itemKeys(workCoordinateIndex), _
                                     workCoordinateItem) Then
                                    .Add(workCoordinateItem)
                                Else
                                    itemKeys.RemoveAt(workCoordinateIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSTL_Model
                            Dim stlModelItem As Esprit.STL_Model = Nothing
                            Dim stlModelIndex As Integer
                            For stlModelIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.STL_ModelExists(itemKeys(stlModelIndex), _
                                     stlModelItem) Then
                                    .Add(stlModelItem)
                                Else
                                    itemKeys.RemoveAt(stlModelIndex)
                                End If
                            Next
                        ' Bodies are checked through SurfaceExists and held as plain graphic
                        ' objects.
                        Case EspritConstants.espGraphicType.espBody
                            Dim surfaceItem As Esprit.GraphicObject = Nothing
                            Dim surfaceIndex As Integer
                            For surfaceIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.SurfaceExists(itemKeys(surfaceIndex), surfaceItem) Then
                                    .Add(surfaceItem)
                                Else
                                    itemKeys.RemoveAt(surfaceIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSurfaceCurve
                            Dim surfaceCurveItem As Esprit.GraphicObject = Nothing
                            Dim surfaceCurveIndex As Integer
                            For surfaceCurveIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.SurfaceCurveExists(itemKeys(surfaceCurveIndex), _
                                     surfaceCurveItem) Then
                                    .Add(surfaceCurveItem)
                                Else
                                    itemKeys.RemoveAt(surfaceCurveIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espDraftConicFeature
                            Dim draftConicFeatureItem As Esprit.DraftConicFeature = Nothing
                            Dim draftConicFeatureIndex As Integer
                            For draftConicFeatureIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.DraftConicFeatureExists(itemKeys(draftConicFeatureIndex), _
                                     draftConicFeatureItem) Then
                                    .Add(draftConicFeatureItem)
                                Else
                                    itemKeys.RemoveAt(draftConicFeatureIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espRuledFeature
                            Dim ruledFeatureItem As Esprit.RuledFeature = Nothing
                            Dim ruledFeatureIndex As Integer
                            For ruledFeatureIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.RuledFeatureExists(itemKeys(ruledFeatureIndex), _
                                     ruledFeatureItem) Then
                                    .Add(ruledFeatureItem)
                                Else
                                    itemKeys.RemoveAt(ruledFeatureIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espFreeFormFeature
                            Dim freeFormFeatureItem As Esprit.FreeFormFeature = Nothing
                            Dim freeFormFeatureIndex As Integer
                            For freeFormFeatureIndex = maxItemIndex To 0 Step -1
                                If GraphicsCollectionUtilitiesActive.FreeFormFeatureExists(itemKeys(freeFormFeatureIndex), _
                                     freeFormFeatureItem) Then
                                    .Add(freeFormFeatureItem)
                                Else
                                    itemKeys.RemoveAt(freeFormFeatureIndex)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSolidFace
                            Dim solidFaceItem As EspritSolids.SolidFace = Nothing
                            Dim solidFaceIndex As Integer
                            ' Solid entities are stored as pairs of keys: the parent solid's
                            ' key, then the entity's identity. The walk starts at the odd
                            ' index of the last complete pair and steps back by two. With 6
                            ' keys (maxItemIndex 5) it checks (4,5), (2,3) and (0,1). With 7
                            ' keys (maxItemIndex 6) it starts at 5, so the trailing unpaired
                            ' key at 6 is never visited.
                            For solidFaceIndex = If(maxItemIndex Mod 2 = 0, maxItemIndex - 1, maxItemIndex) To 1 Step -2
                                If SolidEntityUtilitiesActive.SolidFaceExists(itemKeys(solidFaceIndex - 1), CInt(itemKeys(solidFaceIndex)), _
                                     solidFaceItem) Then
                                    .Add(solidFaceItem)
                                Else
                                    ' The higher index is removed first so that index - 1
                                    ' still points at the solid key of the same pair. Removing
                                    ' the lower one first would shift the identity down and
                                    ' delete the wrong entry.
                                    itemKeys.RemoveAt(solidFaceIndex)
                                    itemKeys.RemoveAt(solidFaceIndex - 1)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSolidLoop
                            Dim solidLoopItem As EspritSolids.SolidLoop = Nothing
                            Dim solidLoopIndex As Integer
                            For solidLoopIndex = If(maxItemIndex Mod 2 = 0, maxItemIndex - 1, maxItemIndex) To 1 Step -2
                                If SolidEntityUtilitiesActive.SolidLoopExists(itemKeys(solidLoopIndex - 1), CInt(itemKeys(solidLoopIndex)), _
                                     solidLoopItem) Then
                                    .Add(solidLoopItem)
                                Else
                                    itemKeys.RemoveAt(solidLoopIndex)
                                    itemKeys.RemoveAt(solidLoopIndex - 1)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSolidEdge
                            Dim solidEdgeItem As EspritSolids.SolidEdge = Nothing
                            Dim solidEdgeIndex As Integer
                            For solidEdgeIndex = If(maxItemIndex Mod 2 = 0, maxItemIndex - 1, maxItemIndex) To 1 Step -2
                                If SolidEntityUtilitiesActive.SolidEdgeExists(itemKeys(solidEdgeIndex - 1), CInt(itemKeys(solidEdgeIndex)), _
                                     solidEdgeItem) Then
                                    .Add(solidEdgeItem)
                                Else
                                    itemKeys.RemoveAt(solidEdgeIndex)
                                    itemKeys.RemoveAt(solidEdgeIndex - 1)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSolidFin
                            Dim solidFinItem As EspritSolids.SolidFin = Nothing
                            Dim solidFinIndex As Integer
                            For solidFinIndex = If(maxItemIndex Mod 2 = 0, maxItemIndex - 1, maxItemIndex) To 1 Step -2
                                If SolidEntityUtilitiesActive.SolidFinExists(itemKeys(solidFinIndex - 1), CInt(itemKeys(solidFinIndex)), _
                                     solidFinItem) Then
                                    .Add(solidFinItem)
                                Else
                                    itemKeys.RemoveAt(solidFinIndex)
                                    itemKeys.RemoveAt(solidFinIndex - 1)
                                End If
                            Next
                        Case EspritConstants.espGraphicType.espSolidVertex
                            Dim solidVertexItem As EspritSolids.SolidVertex = Nothing
                            Dim solidVertexIndex As Integer
                            For solidVertexIndex = If(maxItemIndex Mod 2 = 0, maxItemIndex - 1, maxItemIndex) To 1 Step -2
                                If SolidEntityUtilitiesActive.SolidVertexExists(itemKeys(solidVertexIndex - 1), CInt(itemKeys(solidVertexIndex)), _
                                     solidVertexItem) Then
                                    .Add(solidVertexItem)
                                Else
                                    itemKeys.RemoveAt(solidVertexIndex)
                                    itemKeys.RemoveAt(solidVertexIndex - 1)
                                End If
                            Next
                        ' For these types nothing is added to the set and their keys are kept
                        ' unchanged.
                        Case EspritConstants.espGraphicType.espCollisionBody
                            ' No object methods exist like *GraphicsCollectionUtilitiesActive.CollisionBodyExists* for Collision 
                            ' Bodies!
                        Case EspritConstants.espGraphicType.espSurfaceMesh
                            ' Pending 
                        Case EspritConstants.espGraphicType.espSurfaceMeshEntity
                            ' Pending 
                        Case EspritConstants.espGraphicType.espSolidShell
                        Case EspritConstants.espGraphicType.espSolidLump
                    End Select

                    ' The stored string is rewritten only when keys were pruned, so a recall
                    ' that finds every item leaves the document unchanged. Types with no
                    ' existence check below keep their keys as they are and never trigger
                    ' this.
                    If itemKeys.Count < itemCount Then
                        .Value = StringUtilities.CommaSeparate(itemKeys.ToArray)
                    End If
                End With
            Next
        End With

        ' WasValidated is True only on this path, where every stored key was checked.
        WasValidated = True
        Return selectionSet
    End Function


    ''' <summary>
    ''' Removes a saved selection from the list of saved selections without deleting the item from the
    ''' userdatabase
    ''' </summary>
    ''' <param name="selectionName">The name of the saved selection to remove</param>
    ''' <remarks>
    ''' A saved selection should no longer be manageable. However, painting the selection will continue
    ''' to occur. Plus, there's no good way to optimize the "displayed" properties control from within
    ''' Esprit. So, while it's taken care of, there is no simple way to tell the user which items
    ''' were displayed when the saved selection was removed
    ''' </remarks>
    Public Shared Sub RemoveSavedSelection(ByVal selectionName As String)
        ' The stored keys and the live selection set are removed, but DeleteAll is not called
        ' on the set.
        CustomPropertyUtilities.RemoveCustomProperty(SelectionManagerProperties, selectionName)
        SelectionSetUtilities.RemoveSelectionSet(DocumentManagerBase.ActiveDocument, selectionName)
    End Sub

    ''' <summary>
    ''' Renames a saved selection
    ''' </summary>
    ''' <param name="oldName">Old name of the saved selection to rename</param>
    ''' <param name="newName">New name of the saved selection being renamed</param>
    Public Shared Sub RenameSavedSelection(ByVal oldName As String, ByVal newName As String)
        Dim selectionSet As Esprit.SelectionSet = Nothing
        ' Renaming does nothing unless a live selection set named oldName exists in the
        ' document.
        If SelectionSetUtilities.SelectionSetExists(DocumentManagerBase.ActiveDocument, oldName, selectionSet) Then
            CustomPropertyUtilities.RemoveCustomProperty(SelectionManagerProperties, oldName)
            ReplaceSavedSelection(newName, selectionSet)
        End If
    End Sub

    ''' <summary>
    ''' Replaces a saved selection with the current selection set sent with name passed to the method if
    ''' a saved selection with the name passed to the method exists
    ''' </summary>
    ''' <param name="selectionName">
    ''' The name for the selection to save. One will be created if this is an existing saved selection
    ''' name
    ''' </param>
    ''' <remarks>
    ''' Uses a group representing saved selection if one exists</remarks>
    Public Shared Function ReplaceSavedSelection(ByVal selectionName As String) As _
        Esprit.SelectionSet

        ' Delete the old saved selection
        CustomPropertyUtilities.RemoveCustomProperty(SelectionManagerProperties, selectionName)
        ' The old entry is removed before the group is read back, so the rebuilt entry starts
        ' without the old type entries.
        SelectionSetUtilities.RemoveSelectionSet(DocumentManagerBase.ActiveDocument, selectionName)

        ' The selection is rebuilt from the group with this exact name. Passing False means no
        ' numbered name is generated.
        Dim updatedSelectionSet As Esprit.SelectionSet = GroupUtilities.GroupToSelectionSet( _
                                                             DocumentManagerBase.ActiveDocument, _
                                                             selectionName, False)
        Return SelectionManager.SaveSelection(updatedSelectionSet)

    End Function

    ''' <summary>
    ''' Replaces a saved selection with the current selection set sent with name passed to the method if
    ''' a saved selection with the name passed to the method exists
    ''' </summary>
    ''' <param name="selectionName">
    ''' The name for the selection to save. One will be created if this is an existing saved selection
    ''' name
    ''' </param>
    ''' <param name="selectionSet">
    ''' The selection to save. This selection set should not be an active document selection set but a
    ''' separate selection set in memory
    ''' </param>
    Public Shared Function ReplaceSavedSelection(ByVal selectionName As String, _
                                                 ByVal selectionSet As Esprit.SelectionSet) As Esprit.SelectionSet

        ' Delete the old saved selection
        CustomPropertyUtilities.RemoveCustomProperty(SelectionManagerProperties, selectionName)
        ' Both the stored entry and any live set with this name are removed before the passed
        ' set takes over the name.
        SelectionSetUtilities.RemoveSelectionSet(DocumentManagerBase.ActiveDocument, selectionName)

        ' Change the name of the selection to be saved to the name of the saved selection to be 
        ' replaced and save the selection
        selectionSet.Name = selectionName
        ' The passed set is renamed in place, so the caller's object now carries the new name.
        Return SelectionManager.SaveSelection(selectionSet)

    End Function

    ''' <summary>
    ''' Checks if a saved selection with the name passed to the method exist
    ''' </summary>
    ''' <param name="selectionName">The name of the selection which is being checked</param>
    ''' <returns>True if the saved selection exists</returns>
    Public Shared Function SavedSelectionExists(ByVal selectionName As String) As Boolean
        Return GetSavedSelectionNames().Contains(selectionName)
    End Function

    ''' <summary>
    ''' Saves the current selection set with a given name. This method is meant to be use to save the 
    ''' current selection set which are selected by item using the Esprit Select object commands
    ''' </summary>
    ''' <param name="baseName">The name for the selection to save</param>
    ''' <returns>The selection set saved</returns>
    ''' <remarks>
    ''' Uses a group representing saved selection if one exists</remarks>
    Public Shared Function SaveSelection(ByVal baseName As String,
                                         Optional ByVal generateUniqueName As Boolean = False) As Esprit.SelectionSet
        ' With generateUniqueName True, the group-to-selection call may produce a different
        ' name. The saved entry takes whatever name the resulting set has.
        Dim selectionSet As Esprit.SelectionSet = _
            GroupUtilities.GroupToSelectionSet(DocumentManagerBase.ActiveDocument, baseName, generateUniqueName)
        Return SaveSelection(selectionSet)
    End Function

    ''' <summary>
    ''' Saves the current selection set with a given name. This method is meant to be use to save the 
    ''' current selection set which are selected by item using the Esprit Select object commands. Or, 
    ''' to save a Group that has been changed to a current selection by using the GroupToSelection 
    ''' method
    ''' </summary>
    ''' <param name="selectionSet">The selection set to saved</param>
    ''' <returns>The selection set saved</returns>
    Public Shared Function SaveSelection(ByVal selectionSet As Esprit.SelectionSet) As Esprit.SelectionSet

        ' SelectedItems is shared, so it is replaced on every save. Otherwise keys from an
        ' earlier save would be merged into this one. One save must finish before another
        ' starts.
        SelectedItems = New Dictionary(Of Integer, String)

        With selectionSet
            Dim selectionItemCount As Integer = .Count
            Dim selectionItemCounter As Integer
            For selectionItemCounter = 1 To selectionItemCount
                ' SelectionSet items are indexed from 1.
                Dim current As Object = .Item(selectionItemCounter)

                Dim graphicObject As Esprit.GraphicObject = Nothing
                Dim solidBody As EspritSolids.SolidBody = Nothing
                Dim solidEntity As EspritSolids.SolidEntity = Nothing

                ' Items that are neither a graphic object nor a solid entity are not recorded,
                ' so they are lost from the saved selection.
                If GraphicObjectUtilities.IsGraphicObject(current, graphicObject) Then
                    With graphicObject
                        RecordSelectedItem(CInt(.GraphicObjectType), .Key)
                    End With
                ElseIf SolidEntityUtilities.IsSolidEntity(current, solidEntity) Then
                    ' Solid entities with no parent solid body are skipped and not saved,
                    ' because they have no solid key to pair with.
                    If SolidEntityUtilities.HasSolidBodyParent(solidEntity, solidBody) Then
                        With solidEntity
                            ' This writes two comma-separated entries for one entity, for
                            ' example solid key "12" and identity 7 give "12,7". Recall
                            ' depends on this exact order and pairing. Changing either side
                            ' breaks the pair walk in RecallSavedSelection.
                            RecordSelectedItem(CInt(.Type), _
                                 SolidUtilities.GetSolid(solidBody, selectionSet.Document).Key + "," + _
                                 CStr(.Identity))
                        End With
                    End If
                End If
            Next
        End With

        ' The entry is named after the selection set's Name, so callers must set the name
        ' before saving. ReplaceSavedSelection does this.
        Dim selectedItemsproperty As EspritProperties.CustomProperties = _
            CustomPropertyUtilities.AddCustomProperties(SelectionManagerProperties, _
                                                        selectionSet.Name, False, True, Nothing, Nothing)
        For Each selectedItemkvp As KeyValuePair(Of Integer, String) In SelectedItems
            ' The entry name is the type number as text, which RecallSavedSelection reads back
            ' with CInt. The value is the comma-joined key list.
            CustomPropertyUtilities.AddCustomString(selectedItemsproperty, selectedItemkvp.Key.ToString, _
                               selectedItemkvp.Value, True, False, Nothing, Nothing)
        Next selectedItemkvp

        Return selectionSet
    End Function


#End Region

#Region " AddIn Handlers "

#Region " COM Handlers "

    ''' <summary>
    ''' Should be called by the AddIn to assist with Final Release of COM objects in the AddIn as far
    ''' as delegating final release of COM object exposed in AnnexLibrary by class
    ''' </summary>
    Friend Shared Sub FinalReleaseComObjects()
        ' The cached container is released here, but the field still holds the reference.
        ' NullifyComObjects must follow so the next access looks it up again.
        If mySelectionManagerProperties IsNot Nothing Then
            Marshal.FinalReleaseComObject(mySelectionManagerProperties)
        End If
    End Sub

    ''' <summary>
    ''' Should be called by the AddIn to assist with releasing COM objects in the AddIn as far
    ''' as delegating setting COM object exposed in AnnexLibrary by class to nothing
    ''' </summary>
    Friend Shared Sub NullifyComObjects()
        ' Clearing the field makes SelectionManagerProperties fetch or create the container
        ' again on its next use.
        mySelectionManagerProperties = Nothing
    End Sub

#End Region

#End Region

End Class
