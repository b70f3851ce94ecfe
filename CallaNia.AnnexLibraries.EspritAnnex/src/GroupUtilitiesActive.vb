Imports System.Windows.Forms

''' <remarks>Active document will be used for all operations</remarks>
Public Class GroupUtilitiesActive
    Inherits GroupUtilities

    ''' <summary>Adds the objects from the specified selection set to the active group</summary>
    ''' <param name="selectionSet">The selection set to add to the group.</param>
    ''' <param name="clearPreviousGroup">Indicates if any pre-existing objects in the group will be cleared before adding items in the specified selection set.</param>
    ''' <remarks>This is similar to pressing the Edit &gt; Group &gt; Add To Group button on the toolbar.</remarks>
    Public Overloads Shared Sub AddSelectionSetToGroup(ByVal selectionSet As Esprit.SelectionSet, Optional ByVal clearPreviousGroup As Boolean = False, Optional ByVal validateItems As Boolean = False)

        ' Clearing happens before the selection set is read, so with clearPreviousGroup the
        ' group ends up holding only items from this set. Without it, objects already in the
        ' group stay and the new ones are added alongside them.
        If clearPreviousGroup Then DocumentManager.ActiveGroup.Clear()

        ' Selection set indices are 1-based, and both loops below count within 1 to .Count.
        With selectionSet

            ' Only the validating path changes the caller's selection set. Rejected entries
            ' are removed from it, so the set passed in is smaller after the call.
            If validateItems Then

                ' Adds the validated graphic objects from the selection set into the active group, in reverse order, removing any object which is not valid.

                For i = .Count To 1 Step -1

                    ' The explicit = Nothing matters here. A Visual Basic local declared
                    ' inside a loop without an initializer keeps its value from the previous
                    ' pass. The loop runs backwards because .Remove(i) shifts every later
                    ' entry down by one, and counting down keeps the entries still to be
                    ' visited at their indices. For example, with 3 items, removing item 3
                    ' leaves items 1 and 2 where they were.
                    Dim comGraphicObject As Esprit.GraphicObject = Nothing

                    ' Each item is tried as a graphic object first. Only items that fail that
                    ' test are checked as solid entities.
                    If GraphicObjectUtilities.IsGraphicObject(.Item(i), comGraphicObject) Then

                        ' Graphic objects whose type is 0 are taken out of the selection set
                        ' instead of being grouped. GroupAll and SwapGroup skip the same type
                        ' 0.
                        If comGraphicObject.GraphicObjectType <> 0 Then
                            DocumentManager.ActiveGroup.Add(comGraphicObject)
                        Else
                            .Remove(i)
                        End If

                    Else

                        ' This is reset on every pass for the same reason as comGraphicObject
                        ' above.
                        Dim comSolidEntity As EspritSolids.SolidEntity = Nothing

                        ' An item that is neither a graphic object nor a solid entity is
                        ' neither grouped nor removed, so it stays in the selection set.
                        If SolidEntityUtilities.IsSolidEntity(.Item(i), comSolidEntity) Then
                            ' A solid entity is grouped only when HasIdentity(…, 0) holds. Any
                            ' other solid entity is removed from the selection set.
                            If SolidEntityUtilities.HasIdentity(comSolidEntity, 0) Then
                                DocumentManager.ActiveGroup.Add(comSolidEntity)
                            Else
                                .Remove(i)
                            End If
                        End If

                    End If

                Next i

            Else

                ' Adds the graphic objects from the selection set into the active group, in place, without validating units

                For i = 1 To .Count
                    ' Nothing is checked here. Every item, whatever its type, goes to the
                    ' group, and the selection set is left unchanged.
                    DocumentManager.ActiveGroup.Add(.Item(i))
                Next

            End If

        End With

    End Sub

    ''' <summary>Groups all objects in the active graphics collection.</summary>
    ''' <remarks>This is similar to pressing the Edit &gt; Group &gt; Group All button on the toolbar.</remarks>
    Public Overloads Shared Sub GroupAll()

        ' Clearing first means objects grouped earlier that are now on hidden layers, or that
        ' have keys of zero or below, end up ungrouped.
        DocumentManager.ActiveGroup.Clear()

        ' For Each casts every entry to Esprit.GraphicObject, so the collection is expected to
        ' hold only graphic objects.
        For Each comGraphicObject As Esprit.GraphicObject In DocumentManager.ActiveGraphicsCollection

            ' Similar to Esprit, do not add any objects on a layer which is not currently visible.

            ' Do not add objects with a negative key.  Any negatively keyed objects which are grouped will be ignored otherwise by Esprit.

            If ((comGraphicObject.GraphicObjectType <> 0) AndAlso (comGraphicObject.Layer.Visible) AndAlso CInt(comGraphicObject.Key) > 0) Then

                ' This line runs only when all three tests pass. AndAlso stops at the first
                ' false test, so Layer is read only for objects of non-zero type and CInt runs
                ' only for visible ones. CInt throws on a key that is not numeric, and a key
                ' of exactly 0 is skipped along with negative keys. Grouping is done through
                ' the Grouped flag, not through ActiveGroup.Add.
                comGraphicObject.Grouped = True

            End If

        Next

    End Sub

    ''' <summary>Determine if the current group is empty.</summary>
    ''' <param name="errorMessage">Optional message to display if group is empty.</param>
    ''' <returns>True if the current group is empty, otherwise false.</returns>
    ''' <remarks>This is similar to pressing the Edit &gt; Group &gt; Is Group Empty button on the toolbar.</remarks>
    Public Overloads Shared Function GroupIsEmpty(Optional ByVal errorMessage As String = Nothing) As Boolean

        ' return if the current group contains any items

        Dim groupIsEmpty_ = (DocumentManager.ActiveGroup.Count = 0)

        ' display message if requested, if empty an error message is provided

        If groupIsEmpty_ AndAlso (Not (String.IsNullOrWhiteSpace(errorMessage))) Then
            ' The message box is owned by the application window so it opens over it. It
            ' appears only when the group is empty and the message has non-blank text.
            MessageBox.Show(ApplicationManagerBase.ApplicationWindow, errorMessage)
        End If

        ' The result is the same whether or not a message was shown, so passing no message
        ' makes this a silent check.
        Return groupIsEmpty_

    End Function

    ''' <summary>Number of grouped points in active group.</summary>
    ''' <param name="matchingGraphicObjectType">The graphic object type to be counted.</param>
    ''' <returns>Number of grouped points in active group.</returns>
    ''' <remarks>Wrapper fire: public static int espGroup.GroupedGraphicObjectCount(esp.GraphicObjectType MatchingGraphicObjectType)</remarks>
    Public Overloads Shared Function GroupedGraphicObjectCount(ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Integer

        ' The function name doubles as the running total. Starting at 0 makes an empty group
        ' return 0.
        GroupedGraphicObjectCount = 0

        ' This is declared once outside the loop and read only after IsGraphicObject returns
        ' True for the current item.
        Dim comGraphicObject As Esprit.GraphicObject = Nothing

        With DocumentManager.ActiveGroup

            For i = 1 To .Count

                ' Items that are not graphic objects, such as the solid entities grouped by
                ' AddSelectionSetToGroup, are skipped rather than counted.
                If GraphicObjectUtilities.IsGraphicObject(.Item(i), comGraphicObject) Then
                    If comGraphicObject.GraphicObjectType = matchingGraphicObjectType Then GroupedGraphicObjectCount += 1
                End If

            Next

        End With

    End Function

    ''' <summary>Determine if a graphic object type is grouped.</summary>
    ''' <param name="matchingGraphicObjectType">The graphic object type to compare with.</param>
    ''' <returns>True if a grouped graphic object has the same type as the specified graphic object type, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.GraphicObjectIsGrouped(esp.GraphicObjectType MatchingGraphicObjectType)</remarks>
    Public Overloads Shared Function GraphicObjectIsGrouped(ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Boolean

        ' For each comGraphicObject in the active group, determine if any object is the same type as the specified graphic object type

        With DocumentManager.ActiveGroup

            ' The scan returns at the first match, so it may stop early. An empty group gives
            ' False.
            Dim comGraphicObject As Esprit.GraphicObject = Nothing

            For i = 1 To .Count

                If GraphicObjectUtilities.IsGraphicObject(.Item(i), comGraphicObject) Then
                    If comGraphicObject.GraphicObjectType = matchingGraphicObjectType Then Return True
                End If

            Next

        End With

        ' no object which is grouped matches the specified graphic object type

        Return False

    End Function

    ''' <summary>Number of grouped solid sub entity in active group.</summary>
    ''' <param name="matchingSolidEntityType">The solid entity type to be counted.</param>
    ''' <returns>Number of grouped solid sub entity in active group.</returns>
    ''' <remarks>Wrapper fire: public static int espGroup.GroupedSolidEntityCount(esp.SolidEntityType MatchingSolidEntityType)</remarks>
    Public Overloads Shared Function GroupedSolidEntityCount(ByVal matchingSolidEntityType As EspritSolids.SolidEntityType) As Integer

        ' The function name holds the running total, so an empty group returns 0. Graphic
        ' objects in the group are never counted here.
        GroupedSolidEntityCount = 0

        Dim solidEntity As EspritSolids.SolidEntity = Nothing

        With DocumentManager.ActiveGroup

            For i = 1 To .Count

                ' Only items recognised as solid entities have their Type compared.
                If SolidEntityUtilities.IsSolidEntity(.Item(i), solidEntity) Then
                    If solidEntity.Type = matchingSolidEntityType Then GroupedSolidEntityCount += 1
                End If

            Next

        End With

    End Function

#Region " GroupedGraphicObjectCount In A Query "

    ''' <summary>Determine if an annotation is grouped.</summary>
    ''' <returns>True if an annotation is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.AnnotationIsGrouped()</remarks>
    Public Overloads Shared Function AnnotationIsGrouped() As Boolean
        ' Every query in this region goes through GraphicObjectIsGrouped, which stops at the
        ' first match. Each query makes at most one pass over the group.
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espAnnotation)
    End Function

    ''' <summary>Determine if an arc is grouped.</summary>
    ''' <returns>True if an arc is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.ArcIsGrouped()</remarks>
    Public Overloads Shared Function ArcIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espArc)
    End Function

    ''' <summary>Determine if a circle is grouped.</summary>
    ''' <returns>True if a circle is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.CircleIsGrouped()</remarks>
    Public Overloads Shared Function CircleIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espCircle)
    End Function

    ''' <summary>Determine if a curve is grouped.</summary>
    ''' <returns>True if a curve is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.CurveIsGrouped()</remarks>
    Public Overloads Shared Function CurveIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espCurve)
    End Function

    ''' <summary>Determine if a dimension is grouped.</summary>
    ''' <returns>True if a dimension is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.DimensionIsGrouped()</remarks>
    Public Overloads Shared Function DimensionIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espDimension)
    End Function

    ''' <summary>Determine if a draft conic is grouped.</summary>
    ''' <returns>True if a draft conic is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.DraftConicFeatureIsGrouped()</remarks>
    Public Overloads Shared Function DraftConicFeatureIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espDraftConicFeature)
    End Function

    ''' <summary>Determine if a feature chain is grouped.</summary>
    ''' <returns>True if a feature chain is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.FeatureChainIsGrouped()</remarks>
    Public Overloads Shared Function FeatureChainIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espFeatureChain)
    End Function

    ''' <summary>Determine if a feature ptop is grouped.</summary>
    ''' <returns>True if a feature ptop is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.FeaturePtopIsGrouped()</remarks>
    Public Overloads Shared Function FeaturePtopIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espFeaturePtop)
    End Function

    ''' <summary>Determine if a feature set is grouped.</summary>
    ''' <returns>True if a feature set is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.FeatureSetIsGrouped()</remarks>
    Public Overloads Shared Function FeatureSetIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espFeatureSet)
    End Function

    ''' <summary>Determine if a freeform feature is grouped.</summary>
    ''' <returns>True if a freeform feature is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.FreeFormFeatureIsGrouped()</remarks>
    Public Overloads Shared Function FreeFormFeatureIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espFreeFormFeature)
    End Function

    ''' <summary>Determine if a hatch is grouped.</summary>
    ''' <returns>True if a hatch is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.HatchIsGrouped()</remarks>
    Public Overloads Shared Function HatchIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espHatch)
    End Function

    ''' <summary>Determine if a leader is grouped.</summary>
    ''' <returns>True if a leader is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.LeaderIsGrouped()</remarks>
    Public Overloads Shared Function LeaderIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espLeader)
    End Function

    ''' <summary>Determine if a line is grouped.</summary>
    ''' <returns>True if a line is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.LineIsGrouped()</remarks>
    Public Overloads Shared Function LineIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espLine)
    End Function

    ''' <summary>Determine if an operation is grouped.</summary>
    ''' <returns>True if an operation is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.OperationIsGrouped()</remarks>
    Public Overloads Shared Function OperationIsGrouped() As Boolean
        ' This counts any grouped operation, suppressed or not.
        ' OperationIsGroupedAndNotSuppressed leaves suppressed ones out.
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espOperation)
    End Function

    ''' <summary>Determine if a non-suppressed operation is grouped.</summary>
    ''' <returns>True if a non-suppressed operation is grouped, otherwise false.</returns>
    ''' <remarks>Inline C# function: PartOperationExtensions.IsGroupedAndNotSuppressed(esp.PartOperations PartOperations)</remarks>
    Public Overloads Shared Function OperationIsGroupedAndNotSuppressed() As Boolean
        ' This reads the document's PartOperations and each operation's own Grouped flag
        ' instead of scanning the active group. Any stops at the first match and returns False
        ' when there are no operations.
        Return DocumentManagerBase.ActiveDocument.PartOperations.Cast(Of Esprit.PartOperation).Any(Function(op) op.Grouped AndAlso Not op.Suppress)
    End Function

    ''' <summary>Determine if a point is grouped.</summary>
    ''' <returns>True if a point is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.PointIsGrouped()</remarks>
    Public Overloads Shared Function PointIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espPoint)
    End Function

    ''' <summary>Determine if a ruled feature is grouped.</summary>
    ''' <returns>True if a ruled feature is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.RuledFeatureIsGrouped()</remarks>
    Public Overloads Shared Function RuledFeatureIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espRuledFeature)
    End Function

    ''' <summary>Determine if a segment is grouped.</summary>
    ''' <returns>True if a segment is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SegmentIsGrouped()</remarks>
    Public Overloads Shared Function SegmentIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSegment)
    End Function

    ''' <summary>Determine if a solid model is grouped.</summary>
    ''' <returns>True if a solid model is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SolidModelIsGrouped()</remarks>
    Public Overloads Shared Function SolidModelIsGrouped() As Boolean
        ' This asks about whole solid models as graphic objects. Faces, edges, loops and
        ' vertices are covered by the solid entity queries below.
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSolid)
    End Function

    ''' <summary>Determine if a STL model is grouped.</summary>
    ''' <returns>True if a STL model is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.STL_ModelIsGrouped()</remarks>
    Public Overloads Shared Function STL_ModelIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSTL_Model)
    End Function

    ''' <summary>Determine if a surface is grouped.</summary>
    ''' <returns>True if a surface is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SurfaceIsGrouped()</remarks>
    Public Overloads Shared Function SurfaceIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSurface)
    End Function

    ''' <summary>Determine if a work coordinate is grouped.</summary>
    ''' <returns>True if a work coordinate is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.WorkCoordinateIsGrouped()</remarks>
    Public Overloads Shared Function WorkCoordinateIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espWorkCoordinate)
    End Function

#End Region 'GroupedGraphicObjectCount In A Query

#Region " GroupedSolidEntityCount In A Query "

    ''' <summary>Determine if a solid sub entity type is grouped.</summary>
    ''' <param name="matchingSolidEntityType">The solid entity type to compare with.</param>
    ''' <returns>True if a grouped solid sub entity is the same type as the specified sub entity type, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SolidEntityIsGrouped(esp.SolidEntityType MatchingSolidEntityType)</remarks>
    Public Overloads Shared Function SolidEntityIsGrouped(ByVal matchingSolidEntityType As EspritSolids.SolidEntityType) As Boolean

        ' For each solid entity in the active group, determine if any object is the same type as the specified solid entity type

        Dim solidEntity As EspritSolids.SolidEntity = Nothing

        ' Graphic objects in the group never match here, because only solid entities reach the
        ' type comparison. The scan returns at the first match.
        With DocumentManager.ActiveGroup

            For i = 1 To .Count

                If SolidEntityUtilities.IsSolidEntity(.Item(i), solidEntity) Then
                    If solidEntity.Type = matchingSolidEntityType Then Return True
                End If

            Next

        End With

        ' no solid entity which is grouped matches the specified solid entity type

        Return False

    End Function

    ''' <summary>Determine if a solid sub entity type is grouped.</summary>
    ''' <returns>True if a solid edge is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SolidEdgeIsGrouped()</remarks>
    Public Overloads Shared Function SolidEdgeIsGrouped() As Boolean
        ' Edges, faces, loops and vertices all share SolidEntityIsGrouped and differ only in
        ' the entity type passed.
        Return SolidEntityIsGrouped(EspritSolids.SolidEntityType.espSolidEdge)
    End Function

    ''' <summary>Determine if a solid sub entity type is grouped.</summary>
    ''' <returns>True if a solid face is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SolidFaceIsGrouped()</remarks>
    Public Overloads Shared Function SolidFaceIsGrouped() As Boolean
        Return SolidEntityIsGrouped(EspritSolids.SolidEntityType.espSolidFace)
    End Function

    ''' <summary>Determine if a solid sub entity type is grouped.</summary>
    ''' <returns>True if a solid loop is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SolidLoopIsGrouped()</remarks>
    Public Overloads Shared Function SolidLoopIsGrouped() As Boolean
        Return SolidEntityIsGrouped(EspritSolids.SolidEntityType.espSolidLoop)
    End Function

    ''' <summary>Determine if a solid sub entity type is grouped.</summary>
    ''' <returns>True if a solid vertex is grouped, otherwise false.</returns>
    ''' <remarks>Wrapper fire: public static bool espGroup.SolidVertexIsGrouped()</remarks>
    Public Overloads Shared Function SolidVertexIsGrouped() As Boolean
        Return SolidEntityIsGrouped(EspritSolids.SolidEntityType.espSolidVertex)
    End Function

#End Region 'GroupedSolidEntityCount In A Query

    ''' <summary>Resets the active group using the current state of the active graphics collection.</summary>
    ''' <remarks>This is similar to pressing the Edit &gt; Group &gt; Reset Group button on the toolbar.</remarks>
    Public Overloads Shared Sub ResetGroup()

    End Sub

    ''' <summary>Toggles the group status of all objects in the active graphics collection.</summary>
    ''' <remarks>Visible objects which are grouped will be ungrouped.  Visible objects which are not grouped will be grouped.
    ''' This is similar to pressing the Edit &gt; Group &gt; Swap Group button on the toolbar.</remarks>
    Public Overloads Shared Sub SwapGroup()

        ' Unlike GroupAll, nothing is cleared first, so objects that fail the test below keep
        ' their current grouped state. The test and its evaluation order match GroupAll,
        ' including CInt throwing on a key that is not numeric.
        For Each comGraphicObject As Esprit.GraphicObject In DocumentManager.ActiveGraphicsCollection

            ' Similar to Esprit, do not add any objects on a layer which is not currently visible.

            ' Do not add objects with a negative key.  Any negatively keyed objects which are grouped will be ignored otherwise by Esprit.

            If ((comGraphicObject.GraphicObjectType <> 0) AndAlso (comGraphicObject.Layer.Visible) AndAlso CInt(comGraphicObject.Key) > 0) Then

                ' Each eligible object's own flag is flipped. Calling SwapGroup twice restores
                ' every object that passed the test both times.
                comGraphicObject.Grouped = Not comGraphicObject.Grouped

            End If

        Next

    End Sub

End Class
