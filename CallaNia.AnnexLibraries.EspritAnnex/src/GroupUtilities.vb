Imports System.Runtime.InteropServices

Public Class GroupUtilities

    Public Enum EspritSelectableObjectType
        ''' <summary>
        ''' Default value of the enum; GetEspritSelectableObjectType returns it for objects that are
        ''' neither a graphic object nor a solid entity.
        ''' </summary>
        EspritSelectableUnknown

        ''' <summary>
        ''' Means the object is of type GraphicObject
        ''' </summary>
        EspritSelectableGraphicObject

        ''' <summary>
        ''' Means the object is of type SolidEntity
        ''' </summary>
        EspritSelectableSolidEntity
    End Enum

    ''' <summary>
    ''' Attempts to add items in the specified SelectionSet to Esprit Group.
    ''' </summary>
    ''' <param name="selectionSet">Selection set containing items</param>
    ''' <param name="clearPreviousGroup">True clears the Esprit Group before adding the specified SelectionSet items.</param>
    ''' <param name="validateItems">True confirms grouping eligibility of items, and will remove the ineligible items from the SelectionSet.</param>
    Public Shared Sub AddSelectionSetToGroup(ByVal selectionSet As Esprit.SelectionSet, Optional ByVal clearPreviousGroup As Boolean = False, Optional ByVal validateItems As Boolean = False)
        Dim espritGroup As Esprit.Group = EspritManager.Group
        If clearPreviousGroup Then
            espritGroup.Clear()
        End If

        With selectionSet
            Dim index As Integer
            If validateItems Then
                Dim graphicObject As Esprit.GraphicObject
                Dim solidEntity As EspritSolids.SolidEntity
                ' Walks from the last index down to 1 because Remove(index) shifts every later
                ' item one place lower; walking upward would skip the item after each removal and
                ' run past the shrunken Count.
                For index = .Count To 1 Step -1
                    graphicObject = Nothing
                    solidEntity = Nothing
                    If GraphicObjectUtilities.IsGraphicObject(.Item(index), graphicObject) Then
                        ' Graphic objects of type espUnknownObject are removed from the selection
                        ' set instead of grouped. The caller's set therefore shrinks in place, so
                        ' its Count after the call can be lower than before.
                        If graphicObject.GraphicObjectType <> EspritConstants.espGraphicObjectType.espUnknownObject Then
                            espritGroup.Add(graphicObject)
                        Else
                            .Remove(index)
                        End If
                    ElseIf SolidEntityUtilities.IsSolidEntity(.Item(index), solidEntity) Then
                        ' HasIdentity is called with 0, so a solid entity that fails it is dropped
                        ' from the selection set and never grouped.
                        If SolidEntityUtilities.HasIdentity(solidEntity, 0) Then
                            espritGroup.Add(solidEntity)
                        Else
                            .Remove(index)
                        End If
                    End If
                Next index

            Else
                ' Count is read once before the loop. The selection set is not changed on this
                ' path, so every item is passed to Group.Add without any type or eligibility
                ' check.
                Dim itemCount As Integer = .Count
                For index = 1 To itemCount
                    espritGroup.Add(.Item(index))
                Next index
            End If
        End With
    End Sub

    ''' <summary>
    ''' Indicates whether any specified IGraphicObject is grouped.
    ''' </summary>
    ''' <typeparam name="T">IGraphicObject type used to query.</typeparam>
    ''' <param name="items">IEnumerable&lt;T&gt; to query for grouping.</param>
    Public Shared Function AnyGrouped(Of T As Esprit.IGraphicObject)(ByVal items As IEnumerable(Of T)) As Boolean
        ' Stops at the first grouped item; an empty sequence returns False.
        Return items.Any(Function(item) item.Grouped)
    End Function

    ''' <summary>
    ''' Returns the specified object's GuiTypeName and Key for display.
    ''' </summary>
    ''' <param name="forObject">Object to return data.</param>
    ''' <returns>GuiTypeName and Key as String.</returns>
    Public Shared Function GetDescription(ByVal forObject As Object) As String
        Dim result As String
        Dim returnGraphicObject As Esprit.IGraphicObject = Nothing
        Dim returnSolidEntity As EspritSolids.ISolidEntity = Nothing

        Select Case GetEspritSelectableObjectType(forObject, returnGraphicObject, returnSolidEntity)
            Case EspritSelectableObjectType.EspritSelectableGraphicObject
                result = returnGraphicObject.GuiTypeName & " " & returnGraphicObject.Key
            Case EspritSelectableObjectType.EspritSelectableSolidEntity
                ' Drops the first character of the runtime type name before appending the entity's
                ' Identity; the graphic object branch above uses GuiTypeName and Key instead.
                result = TypeName(forObject).Substring(1) & " " & returnSolidEntity.Identity.ToString
            Case Else
                ' Objects of any other kind are described by their type name alone, with no key or
                ' identity.
                result = TypeName(forObject)
        End Select

        Return result
    End Function

    ''' <summary>
    ''' For the test object, tests against the IGraphicObject, SolidEntity types, and output as an EspritSelectableObjectType.
    ''' </summary>
    ''' <param name="testObject">Object for testing.</param>
    ''' <param name="returnGraphicObject">Returns object if it is an IGraphicObject.</param>
    ''' <param name="returnSolidEntity">Returns object if it is a SolidEntity.</param>
    ''' <returns>GroupUtilities.EspritSelectableObjectType</returns>
    Public Shared Function GetEspritSelectableObjectType(ByVal testObject As Object, Optional ByRef returnGraphicObject As Esprit.IGraphicObject = Nothing, Optional ByRef returnSolidEntity As EspritSolids.ISolidEntity = Nothing) As EspritSelectableObjectType
        ' Starts as EspritSelectableUnknown, the enum's first and default member, and stays that
        ' way when neither cast succeeds.
        Dim result As EspritSelectableObjectType

        ' The graphic object test runs first, so an object that casts to both interfaces is
        ' reported as a graphic object. In that case returnSolidEntity is never assigned and keeps
        ' whatever value the caller passed in.
        returnGraphicObject = TryCast(testObject, Esprit.IGraphicObject)
        If Not returnGraphicObject Is Nothing Then
            result = EspritSelectableObjectType.EspritSelectableGraphicObject

        Else
            returnSolidEntity = TryCast(testObject, EspritSolids.ISolidEntity)
            If Not returnSolidEntity Is Nothing Then
                result = EspritSelectableObjectType.EspritSelectableSolidEntity
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns a list of the Esprit.GraphicObject members of the current group
    ''' </summary>
    ''' <returns>System.Collections.Generic.List(Of Esprit.GraphicObject)</returns>
    Public Shared Function GetGroupedGraphicObjects() As List(Of Esprit.GraphicObject)
        Dim graphicObject As Esprit.GraphicObject = Nothing

        Dim result As New List(Of Esprit.GraphicObject)
        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' IsGraphicObject overwrites graphicObject on each call, so one variable is reused
                ' across iterations. Non-graphic group members are skipped.
                If GraphicObjectUtilities.IsGraphicObject(.Item(index), graphicObject) Then result.Add(graphicObject)
            Next index
        End With

        Return result
    End Function

    ''' <summary>
    ''' Returns a list of the EspritSolids.SolidEntity members of the current group
    ''' </summary>
    ''' <returns>System.Collections.Generic.List(Of EspritSolids.SolidEntity)</returns>
    Public Shared Function GetGroupedSolidEntities() As List(Of EspritSolids.SolidEntity)
        Dim solidEntity As EspritSolids.SolidEntity = Nothing

        Dim result As New List(Of EspritSolids.SolidEntity)
        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' Only members that IsSolidEntity accepts are collected; graphic objects in the
                ' group are skipped.
                If SolidEntityUtilities.IsSolidEntity(.Item(index), solidEntity) Then result.Add(solidEntity)
            Next index
        End With

        Return result
    End Function

    ''' <summary>
    ''' Clears the current Esprit Group then adds all visible items to Group.
    ''' </summary>
    Public Shared Sub GroupAll()
        ' The group is cleared first, so items on hidden layers, or items that fail the key test,
        ' lose any grouping they had before the call.
        EspritManager.Group.Clear()

        For Each item As Esprit.GraphicObject In EspritManager.GraphicsCollection
            If item.GraphicObjectType <> EspritConstants.espGraphicObjectType.espUnknownObject _
                AndAlso item.Layer.Visible Then

                ' Only items whose Key converts to an integer above zero are grouped; the
                ' conversion is applied to every visible item of a known type.
                If CInt(item.Key) > 0 Then
                    item.Grouped = True
                End If
            End If
        Next item
    End Sub

    ''' <summary>
    ''' Indicates whether the Esprit group is empty.
    ''' </summary>
    ''' <param name="errorMessage">Optional: Specifies a message to display only when the group is empty.</param>
    ''' <returns>True if the Esprit group does not have any items.</returns>
    Public Overloads Shared Function GroupIsEmpty(Optional ByVal errorMessage As String = Nothing) As Boolean
        Dim result = (EspritManager.Group.Count = 0)

        ' The message box opens only when the group is empty and the text is not null, empty or
        ' whitespace. The return value does not depend on the message.
        If result AndAlso Not String.IsNullOrWhiteSpace(errorMessage) Then
            ' The application window is the owner, so the message stays in front of the host
            ' application.
            MessageBox.Show(EspritManager.ApplicationWindow(), errorMessage)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Indicates whether the Esprit group is empty.
    ''' </summary>
    ''' <param name="errorMessageText">Specifies a message to display only when the group is empty.</param>
    ''' <param name="caption">Specified additional message box title text.</param>
    ''' <returns>True if the Esprit group does not have any items.</returns>
    Public Overloads Shared Function GroupIsEmpty(ByVal errorMessageText As String, ByVal caption As String) As Boolean
        Dim result = (EspritManager.Group.Count = 0)

        If result AndAlso Not String.IsNullOrWhiteSpace(errorMessageText) Then
            MessageBox.Show(EspritManager.ApplicationWindow(), errorMessageText, caption)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Converts an Esprit Group to an Esprit SelectionSet
    ''' </summary>
    ''' <returns>Esprit.SelectionSet (Named)</returns>
    Public Shared Function GroupToSelectionSet() As Esprit.SelectionSet
        ' The returned selection set stays in the document after the call; only the named overload
        ' below controls its name.
        Return SelectionSetUtilities.AddGroupToSelectionSet(SelectionSetUtilities.GetSelectionSet())
    End Function

    ''' <summary>
    ''' Converts an Esprit Group to an Esprit SelectionSet
    ''' </summary>
    ''' <param name="baseName">Specifies the name or base name of the returned SelectionSet.</param>
    ''' <param name="generateUniqueName">True generates a unique name based on the specified baseName plus it sequence.</param>
    ''' <returns>Esprit.SelectionSet (Named)</returns>
    ''' <remarks>
    ''' If Esprit document contains a SelectionSet of the same name as baseName, and generateUniqueName is False, 
    ''' returned SelectionSet will contain all the items from the existing SelectionSet and those in the group.
    ''' </remarks>
    Public Shared Function GroupToSelectionSet(ByVal baseName As String, Optional ByVal generateUniqueName As Boolean = False) As Esprit.SelectionSet
        Return SelectionSetUtilities.AddGroupToSelectionSet(SelectionSetUtilities.GetSelectionSet(baseName, generateUniqueName))
    End Function

#Region " Members..."

    ''' <summary>
    ''' Returns a count of currently grouped items of a specified graphic object type.
    ''' </summary>
    ''' <param name="matchingGraphicObjectType">Indicates type to count.</param>
    Public Shared Function GroupedGraphicObjectCount(ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Integer
        Dim result As Integer = 0
        Dim graphicObject As Esprit.GraphicObject = Nothing

        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' Non-graphic items, such as solid entities, are skipped and never counted. An
                ' empty group returns 0.
                If GraphicObjectUtilities.IsGraphicObject(.Item(index), graphicObject) _
                   AndAlso graphicObject.GraphicObjectType = matchingGraphicObjectType Then

                    result += 1
                End If
            Next index
        End With
        Return result
    End Function

    ''' <summary>
    ''' Tests for existence of the specified EspritConstants.espGraphicObjectType in the current group.
    ''' </summary>
    ''' <returns>True if found</returns>
    Public Shared Function GraphicObjectIsGrouped(ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Boolean
        Dim result As Boolean
        Dim graphicObject As Esprit.GraphicObject = Nothing

        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' AndAlso ensures GraphicObjectType is read only after IsGraphicObject has filled
                ' graphicObject for this index.
                If GraphicObjectUtilities.IsGraphicObject(.Item(index), graphicObject) _
                     AndAlso graphicObject.GraphicObjectType = matchingGraphicObjectType Then

                    ' Stops at the first match; a group with no matching items is scanned in full
                    ' and returns the default False.
                    result = True : Exit For
                End If
            Next index
        End With
        Return result
    End Function

    ''' <summary>
    ''' Indicates the existence of a GraphicObject of the specified GraphicObjectType in the optimized items list. 
    ''' The code assumes the itemCount/items reflect the current number of associated itms and the current data.
    ''' </summary>
    ''' <returns>True if found</returns>
    Public Shared Function GraphicObjectIsGrouped(ByVal itemCount As Integer, _
                                                  ByVal items As IEnumerable, _
                                                  ByVal matchingGraphicObjectType As EspritConstants.espGraphicObjectType) As Boolean

        Dim result As Boolean
        Dim graphicObject As Esprit.GraphicObject = Nothing

        With EspritManager.Group
            ' Scans whichever collection is smaller. With 3 grouped items and 500 document lines,
            ' only the 3 group items are checked. With 400 grouped items and 20 arcs, only the 20
            ' arcs are checked. When the counts are equal, the document collection is used.
            If .Count < itemCount Then
                For index As Integer = 1 To .Count
                    If GraphicObjectUtilities.IsGraphicObject(.Item(index), graphicObject) _
                         AndAlso graphicObject.GraphicObjectType = matchingGraphicObjectType Then

                        result = True : Exit For
                    End If
                Next index

            Else
                ' This branch does not check GraphicObjectType. It relies on the caller passing a
                ' collection that holds only the matching type, as the document collections in the
                ' Has... helpers do. Every item must cast to Esprit.GraphicObject or Cast throws
                ' when it reaches that item.
                result = items.Cast(Of Esprit.GraphicObject).Any(Function(item) item.Grouped)
            End If
        End With
        Return result
    End Function

    ''' <summary>
    ''' Indicates the existence of any of the matching EspritConstants.espGraphicObjectType in the current group.
    ''' </summary>
    ''' <returns>True if found</returns>
    Public Shared Function GraphicObjectIsGrouped(ByVal matchingGraphicObjectTypes As IEnumerable(Of EspritConstants.espGraphicObjectType)) As Boolean
        Dim result As Boolean
        Dim graphicObject As Esprit.GraphicObject = Nothing

        With EspritManager.Group
            For index As Integer = 1 To .Count
                If GraphicObjectUtilities.IsGraphicObject(.Item(index), graphicObject) _
                    AndAlso matchingGraphicObjectTypes.Contains(graphicObject.GraphicObjectType) Then

                    result = True : Exit For
                End If
            Next index
        End With
        Return result
    End Function

    ''' <summary>
    ''' Returns a count of currently grouped items of a specified SolidEntityType
    ''' </summary>
    ''' <param name="matchingSolidEntityType">Indicates the SolidEntityType to find.</param>
    Public Shared Function GroupedSolidEntityCount(ByVal matchingSolidEntityType As EspritSolids.SolidEntityType) As Integer
        Dim result As Integer = 0
        Dim solidEntity As EspritSolids.SolidEntity = Nothing

        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' Counts only items that IsSolidEntity accepts. Graphic objects in the group never
                ' add to the count.
                If SolidEntityUtilities.IsSolidEntity(.Item(index), solidEntity) _
                    AndAlso solidEntity.Type = matchingSolidEntityType Then

                    result += 1
                End If
            Next index
        End With
        Return result
    End Function

    ''' <summary>
    ''' Converts the Esprit Group to defined List(Of T) collections of GraphicsObjects and SolidEntities.
    ''' </summary>
    ''' <param name="groupedGraphicObjects">Returns the grouped graphic objects.</param>
    ''' <param name="groupedSolidEntities">Optional: Returns the grouped solid entities.</param>
    Public Shared Sub SeparateGroup(ByRef groupedGraphicObjects As List(Of Esprit.GraphicObject), Optional ByRef groupedSolidEntities As List(Of EspritSolids.SolidEntity) = Nothing)
        ' Both lists are always replaced with new instances. An omitted groupedSolidEntities is
        ' still filled, and its contents are discarded when the call returns.
        groupedGraphicObjects = New List(Of Esprit.GraphicObject)
        groupedSolidEntities = New List(Of EspritSolids.SolidEntity)

        Dim graphicObject As Esprit.GraphicObject = Nothing
        Dim solidEntity As EspritSolids.SolidEntity = Nothing

        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' The graphic object test runs first, so an item that passes both tests goes only
                ' to the graphic object list. Items that pass neither test are dropped.
                If GraphicObjectUtilities.IsGraphicObject(.Item(index), graphicObject) Then
                    groupedGraphicObjects.Add(graphicObject)

                ElseIf SolidEntityUtilities.IsSolidEntity(.Item(index), solidEntity) Then
                    groupedSolidEntities.Add(solidEntity)
                End If
            Next index
        End With
    End Sub

#Region " Has..."

    ''' <summary>
    ''' Tests for existence of a grouped annotation.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function AnnotationIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espAnnotation)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.Arc in the document's Arcs collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function ArcIsGrouped() As Boolean
        Dim arcs As Esprit.Arcs = EspritManager.Document.Arcs
        ' Passes the document's arc count so the overload can choose between scanning the group or
        ' the arcs, whichever is smaller.
        Return GraphicObjectIsGrouped(arcs.Count, arcs, EspritConstants.espGraphicObjectType.espArc)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.Circle in the document's Circles collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function CircleIsGrouped() As Boolean
        Dim circles As Esprit.Circles = EspritManager.Document.Circles
        Return GraphicObjectIsGrouped(circles.Count, circles, EspritConstants.espGraphicObjectType.espCircle)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.Curve in the document's Curves collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function CurveIsGrouped() As Boolean
        Dim curves As Esprit.Curves = EspritManager.Document.Curves
        Return GraphicObjectIsGrouped(curves.Count, curves, EspritConstants.espGraphicObjectType.espCurve)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped dimensions.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function DimensionIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espDimension)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.DraftConicFeature in the document's DraftConicFeatures collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function DraftConicFeatureIsGrouped() As Boolean
        Dim draftConicFeatures As Esprit.DraftConicFeatures = EspritManager.Document.DraftConicFeatures
        Return GraphicObjectIsGrouped(draftConicFeatures.Count, draftConicFeatures, EspritConstants.espGraphicObjectType.espDraftConicFeature)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.FeatureChain in the document's FeatureChains collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function FeatureChainIsGrouped() As Boolean
        Dim featureChains As Esprit.FeatureChains = EspritManager.Document.FeatureChains
        Return GraphicObjectIsGrouped(featureChains.Count, featureChains, EspritConstants.espGraphicObjectType.espFeatureChain)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.FeaturePtop in the document's FeaturePtops collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function FeaturePtopIsGrouped() As Boolean
        Dim featurePtops As Esprit.FeaturePtops = EspritManager.Document.FeaturePtops
        Return GraphicObjectIsGrouped(featurePtops.Count, featurePtops, EspritConstants.espGraphicObjectType.espFeaturePtop)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped FeatureSet.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function FeatureSetIsGrouped() As Boolean
        Dim featureSets As Esprit.FeatureSets = EspritManager.Document.FeatureSets
        Return GraphicObjectIsGrouped(featureSets.Count, featureSets, EspritConstants.espGraphicObjectType.espFeatureSet)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.FreeFormFeature in the document's FreeFormFeatures collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function FreeFormFeatureIsGrouped() As Boolean
        Dim freeFormFeatures As Esprit.FreeFormFeatures = EspritManager.Document.FreeFormFeatures
        Return GraphicObjectIsGrouped(freeFormFeatures.Count, freeFormFeatures, EspritConstants.espGraphicObjectType.espFreeFormFeature)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped hatch.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function HatchIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espHatch)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped leader.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function LeaderIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espLeader)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.Line in the document's Lines collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function LineIsGrouped() As Boolean
        Dim lines As Esprit.Lines = EspritManager.Document.Lines
        Return GraphicObjectIsGrouped(lines.Count, lines, EspritConstants.espGraphicObjectType.espLine)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.Operation in the document's Operations collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function OperationIsGrouped() As Boolean
        Dim partOperations As Esprit.PartOperations = EspritManager.PartOperations
        ' Uses the part operations collection from EspritManager rather than a Document
        ' collection, since operations are counted there.
        Return GraphicObjectIsGrouped(partOperations.Count, partOperations, EspritConstants.espGraphicObjectType.espOperation)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped operation that is not suppressed.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function OperationIsGroupedAndNotSuppressed() As Boolean
        ' Unlike the other Has... checks, this one reads the Suppress flag, so a group holding
        ' only suppressed operations returns False.
        Return OperationUtilities.GetPartOperations().Any(Function(op) op.Grouped AndAlso Not op.Suppress)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.Point in the document's Points collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function PointIsGrouped() As Boolean
        Dim points As Esprit.Points = EspritManager.Document.Points
        Return GraphicObjectIsGrouped(points.Count, points, EspritConstants.espGraphicObjectType.espPoint)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.RuledFeature in the document's RuledFeatures collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function RuledFeatureIsGrouped() As Boolean
        Dim ruledFeatures As Esprit.RuledFeatures = EspritManager.Document.RuledFeatures
        Return GraphicObjectIsGrouped(ruledFeatures.Count, ruledFeatures, EspritConstants.espGraphicObjectType.espRuledFeature)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.Segment in the document's Segments collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function SegmentIsGrouped() As Boolean
        Dim segments As Esprit.Segments = EspritManager.Document.Segments
        Return GraphicObjectIsGrouped(segments.Count, segments, EspritConstants.espGraphicObjectType.espSegment)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.SolidModel in the document's Solids collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function SolidModelIsGrouped() As Boolean
        Dim solids As Esprit.Solids = EspritManager.Document.Solids
        Return GraphicObjectIsGrouped(solids.Count, solids, EspritConstants.espGraphicObjectType.espSolid)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped STL model.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function STL_ModelIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSTLModel)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Surface.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function SurfaceIsGrouped() As Boolean
        Return GraphicObjectIsGrouped(EspritConstants.espGraphicObjectType.espSurface)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped Esprit.WorkCoordinate in the document's WorkCoordinates collection.
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Optimized method for returning either True or False.</remarks>
    Public Shared Function WorkCoordinateIsGrouped() As Boolean
        Dim workCoordinates As Esprit.WorkCoordinates = EspritManager.Document.WorkCoordinates
        Return GraphicObjectIsGrouped(workCoordinates.Count, workCoordinates, EspritConstants.espGraphicObjectType.espWorkCoordinate)
    End Function

    ''' <summary>
    ''' Indicates whether any solid entity of type specified by matchingSolidEntityType is grouped.
    ''' </summary>
    ''' <param name="matchingSolidEntityType">SolidEntityType to test for.</param>
    ''' <returns>True if any solid entity of type matchingSolidEntityType is grouped.</returns>
    Public Shared Function SolidEntityIsGrouped(ByVal matchingSolidEntityType As EspritSolids.SolidEntityType) As Boolean
        Dim solidEntity As EspritSolids.SolidEntity = Nothing

        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' Returns on the first match; an empty group or one with no entity of the given
                ' type returns False.
                If SolidEntityUtilities.IsSolidEntity(.Item(index), solidEntity) _
                     AndAlso solidEntity.Type = matchingSolidEntityType Then

                    Return True
                End If
            Next index
        End With

        Return False
    End Function

    ''' <summary>
    ''' Indicates whether any EspritSolids.SolidEntity of type T is grouped. Returns the first instance if grouped.
    ''' </summary>
    ''' <typeparam name="T">EspritSolids.SolidEntity type. Used to filter solid entity type for testing.</typeparam>
    ''' <param name="returnFirstGroupedSolidEntity">Returns the first instance collected if any are grouped.</param>
    ''' <returns>If True, at least one grouped solid entity of type T exists.</returns>
    Public Shared Function SolidEntityIsGrouped(Of T As {Class, EspritSolids.ISolidEntity})(ByRef returnFirstGroupedSolidEntity As T) As Boolean
        With EspritManager.Group
            For index As Integer = 1 To .Count
                ' Any group item that casts to T counts, whether or not it is a solid entity. The
                ' Class constraint on T is what lets TryCast be used here.
                returnFirstGroupedSolidEntity = TryCast(.Item(index), T)
                If returnFirstGroupedSolidEntity IsNot Nothing Then
                    Return True
                End If
            Next index
        End With

        ' If the group has items but none cast to T, the ByRef argument ends as Nothing from the
        ' last failed cast. If the group is empty it is left as the caller passed it.
        Return False
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped EspritSolids.SolidEdge.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function SolidEdgeIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidEdge = Nothing) As Boolean
        Return SolidEntityIsGrouped(Of EspritSolids.SolidEdge)(returnFirstGroupedEntity)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped EspritSolids.SolidFace.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function SolidFaceIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidFace = Nothing) As Boolean
        Return SolidEntityIsGrouped(Of EspritSolids.SolidFace)(returnFirstGroupedEntity)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped EspritSolids.SolidLoop.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function SolidLoopIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidLoop = Nothing) As Boolean
        Return SolidEntityIsGrouped(Of EspritSolids.SolidLoop)(returnFirstGroupedEntity)
    End Function

    ''' <summary>
    ''' Tests for existence of a grouped EspritSolids.SolidVertex.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function SolidVertexIsGrouped(Optional ByRef returnFirstGroupedEntity As EspritSolids.SolidVertex = Nothing) As Boolean
        Return SolidEntityIsGrouped(Of EspritSolids.SolidVertex)(returnFirstGroupedEntity)
    End Function

#End Region

#End Region

#Region " Modifiers..."

    ''' <summary>
    ''' Clears the group and groups its items again.
    ''' </summary>
    Public Shared Sub ResetGroup()
        Dim objList = New System.Collections.Generic.List(Of Object)
        Dim objGroup As Esprit.Group = EspritManager.Group
        For n As Integer = 1 To objGroup.Count
            objList.Add(objGroup.Item(n))
        Next n

        objGroup.Clear()
        objList.ForEach(Sub(item) objGroup.Add(item))
    End Sub

    ''' <summary>
    ''' Toggles grouping of all graphic objects in the current document.
    ''' </summary>
    Public Shared Sub SwapGroup()
        ' The group is not cleared here. Items on hidden layers, items of unknown type and items
        ' whose key is not above zero keep their current Grouped state, so only the eligible
        ' visible items are flipped.
        For Each item As Esprit.GraphicObject In EspritManager.GraphicsCollection
            If item.GraphicObjectType <> EspritConstants.espGraphicObjectType.espUnknownObject _
                AndAlso item.Layer.Visible Then

                If CInt(item.Key) > 0 Then
                    item.Grouped = Not item.Grouped
                End If
            End If
        Next item
    End Sub

#End Region

#Region " Gets..."

    ''' <summary>
    ''' Attempts to return the items of type T in the current group, collected through an Esprit SelectionSet.
    ''' </summary>
    ''' <param name="returnItems">Returns an IEnumerable(Of T) for the group containing the specified, Type T, object.</param>
    ''' <param name="returnSelectionSet">(optional) Specifies a SelectionSet object. If set, remains after the function closes.</param>
    ''' <returns>True if the group contains at least one instance of Type T.</returns>
    Public Shared Function TryGetGroupedItemsOfType(Of T As Class)(ByRef returnItems As IEnumerable(Of T), Optional ByRef returnSelectionSet As Esprit.SelectionSet = Nothing) As Boolean
        ' A caller-supplied selection set is kept after the call. AddGroup appends the group to
        ' whatever the set already held, so returnItems also includes earlier contents of that set
        ' that are of type T.
        Dim isLocalSelectionSet As Boolean = (returnSelectionSet Is Nothing)
        If isLocalSelectionSet Then
            returnSelectionSet = SelectionSetUtilities.GetSelectionSet()
        End If
        returnSelectionSet.AddGroup()

        ' OfType is a deferred query over the selection set, so it reads the set's contents each
        ' time returnItems is enumerated.
        returnItems = returnSelectionSet.OfType(Of T)()

        If isLocalSelectionSet Then
            SelectionSetUtilities.RemoveSelectionSet(returnSelectionSet)
        End If

        Return returnItems.Any()
    End Function

    ''' <summary>
    ''' Attempts to return the items of type T in the current group, collected through an Esprit SelectionSet.
    ''' </summary>
    ''' <param name="groupIsEmptyErrorMessage">Specifies the error message to display if the group is empty.</param>
    ''' <param name="groupHasNoItemsOfTypeErrorMessage">Specifies the error message to display if there are no items of type T in the group.</param>
    ''' <param name="messageBoxCaption">Specifies the Caption of the error message.</param>
    ''' <param name="returnItems">Returns an IEnumerable(Of T) for the group containing the specified, Type T, object.</param>
    ''' <param name="returnSelectionSet">(optional) Specifies a SelectionSet object. If set, remains after the function closes.</param>
    ''' <returns>True if the group contains at least one instance of Type T.</returns>
    Public Shared Function TryGetGroupedItemsOfType(Of T As Class)(ByVal groupIsEmptyErrorMessage As String, ByVal groupHasNoItemsOfTypeErrorMessage As String, ByVal messageBoxCaption As String, ByRef returnItems As IEnumerable(Of T), Optional ByRef returnSelectionSet As Esprit.SelectionSet = Nothing) As Boolean
        ' Returns False at once for an empty group. The empty-group message appears only when it
        ' is not blank, and no selection set is created on this path.
        If GroupIsEmpty(groupIsEmptyErrorMessage, messageBoxCaption) Then Return False

        Dim isLocalSelectionSet As Boolean = (returnSelectionSet Is Nothing)
        If isLocalSelectionSet Then
            returnSelectionSet = SelectionSetUtilities.GetSelectionSet()
        End If
        returnSelectionSet.AddGroup()

        returnItems = returnSelectionSet.OfType(Of T)()

        If isLocalSelectionSet Then
            SelectionSetUtilities.RemoveSelectionSet(returnSelectionSet)
        End If

        If returnItems.Any() Then Return True

        ' This message is shown whenever no item of type T is found, even if the text is blank,
        ' unlike the empty-group check above.
        MessageBox.Show(EspritManager.ApplicationWindow,
                        groupHasNoItemsOfTypeErrorMessage,
                        messageBoxCaption)
        Return False
    End Function

#End Region

End Class
