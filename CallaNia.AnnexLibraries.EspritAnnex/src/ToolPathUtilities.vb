Option Explicit On

Imports EspritConstants
Imports EspritGeometry
Imports EspritGeometryBase
Imports EspritTechnology
Imports System.Linq
Imports System.Runtime.InteropServices

''' <summary> Utility methods used to create and transform tool paths. </summary>
Public Class ToolPathUtilities

    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Fields "

    ''' <summary>
    ''' ReadOnly fixes only the reference and the elements can still be written, which is why
    ''' this array is never handed out directly.
    ''' </summary>
    Private Shared ReadOnly InitializedElementData() As Double = New Double(14) {}  'Fifteen ElementData members, all initialized to
    'value of 0; this array is used as a template for creating new tool path items.

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " New Objects "

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Functions, not returning Boolean "

    ''' <summary> Copies and returns a private array of zero-based elements to initialize a new ToolPathItem.ElementData array,
    '''   UBound() = 14, all members 0.0. </summary>
    ''' <remarks> Useful for initializing a ToolPathItem instance or adding an item to a ToolPathItems collection. </remarks>
    Public Shared Function GetInitializedElementDataArray() As Double()
        ' Clone hands each caller its own array. Returning the field itself would let writes
        ' to one item's ElementData show up in every item created later.
        Return DirectCast(InitializedElementData.Clone, Double())
    End Function

    ''' <summary>
    ''' startIndex and endIndex are one-based and inclusive: 3 and 7 give five items, with item
    ''' 3 at position 0. No range check is made here, so the public overloads check first.
    ''' </summary>
    Private Shared Function GetItemCopyArrayPrivate(ByVal toolPath As Esprit.IToolPath,
                                                    ByVal startIndex As Integer, ByVal endIndex As Integer) As Esprit.ToolPathItem()

        Dim toolPathItems() As Esprit.ToolPathItem

        'Return an array of zero-based ToolPathItem elements from the IToolPath object.

        Dim count As Integer = (endIndex - startIndex) + 1
        ' Cast throws InvalidCastException if any returned element is not a ToolPathItem.
        toolPathItems = toolPath.ItemCopyArray(startIndex, count).Cast(Of Esprit.ToolPathItem).ToArray
        ' The path is closed after reading so the caller can read the same IToolPath again.
        toolPath.Close()

        Return toolPathItems
    End Function  'GetItemCopyArrayPrivate

    ''' <summary> Copies and returns an array of zero-based ToolPathItem elements from the IToolPath. </summary>
    ''' <remarks> Use the individual ToolPathItem(s) to access data. </remarks>
    Public Shared Function GetItemCopyArray(ByVal toolPath As Esprit.IToolPath) As Esprit.ToolPathItem()
        Return GetItemCopyArrayPrivate(toolPath, 1, GetToolPathCount(toolPath))
    End Function


    ''' <summary> Copies and returns an array of zero-based ToolPathItem elements from the IToolPath. </summary>
    ''' <param name="startIndex"> First item in the desired range. </param>
    ''' <param name="endIndex">
    '''   Optional last item in the desired range; if unspecified, defaults to the ToolPath.Count for the object.
    ''' </param>
    ''' <remarks> Use the individual ToolPathItem(s) to access data. </remarks>
    Public Shared Function GetItemCopyArray(ByVal toolPath As Esprit.IToolPath,
                                            ByVal startIndex As Integer,
                                            Optional ByVal endIndex? As Integer = Nothing) As Esprit.ToolPathItem()

        'Return an array of zero-based ToolPathItem elements from the IToolPath object.

        Dim count As Integer = GetToolPathCount(toolPath)

        'Validate arguments:
        If startIndex < 1 OrElse startIndex > count Then _
            Throw New ArgumentOutOfRangeException("startIndex", "Value must be between 1 and the total Count.")
        ' An omitted endIndex means through the last item. An explicit value is checked
        ' against startIndex and Count.
        If Not endIndex.HasValue Then
            endIndex = count
        ElseIf endIndex < startIndex OrElse endIndex > count Then
            Throw New ArgumentOutOfRangeException("endIndex", "Value must be between startIndex and the total Count.")
        End If

        Return GetItemCopyArrayPrivate(toolPath, startIndex, endIndex.Value)

    End Function

    ''' <summary> Copies and returns an array of zero-based ToolPathItem elements from the IToolPath. </summary>
    ''' <param name="endIndex"> Last item in the desired range. </param>
    ''' <remarks> Use the individual ToolPathItem(s) to access data. </remarks>
    Public Shared Function GetItemCopyArrayTo(ByVal toolPath As Esprit.IToolPath,
                                              ByVal endIndex As Integer) As Esprit.ToolPathItem()

        If endIndex < 1 OrElse endIndex > GetToolPathCount(toolPath) Then _
            Throw New ArgumentOutOfRangeException("endIndex", "Value must be between 1 and the total Count.")

        Return GetItemCopyArrayPrivate(toolPath, 1, endIndex)
    End Function

    ''' <summary> Returns a ComArc object useful for Toolpath data. </summary>
    Public Shared Function GetArc(ByVal toolPathItem As Esprit.ToolPathItem) As EspritGeometry.ComArc
        Dim arc As EspritGeometry.ComArc = TryCast(toolPathItem.data, EspritGeometry.ComArc)
        If arc Is Nothing Then
            ' When data is not already a ComArc, the arc is rebuilt from ElementData slots
            ' 0-2, 3, 4-6, 7-9, 10 and 11. GetComplexArc and SmashHelix read the same layout,
            ' so all three must agree on it.
            Dim data() As Double = toolPathItem.ElementData
            arc = ComGeometryUtilities.GetComArc(
                ComGeometryUtilities.GetComPoint(data(0), data(1), data(2)),
                data(3), data(10), data(11),
                ComGeometryUtilities.GetComVector(data(4), data(5), data(6), True),
                ComGeometryUtilities.GetComVector(data(7), data(8), data(9), True))
        End If
        Return arc
    End Function  'GetArc

    ''' <summary> Returns an array of ComPoint objects representing upper and
    '''   lower bounding box limits for the graphic objects. </summary>
    Public Shared Function GetBoundingBox(ByVal operation As Esprit.PartOperation,
                                          Optional ByVal includePointElements As Boolean = False) As IComPoint()

        'Return an array of two ComPoint objects containing the lower and upper extremities of the bounding box necessary to 
        'contain all of the toolpath entities.
        'Optionally includes toolpath point elements.
        'Note: orientation may not be the same for ComPoint lower and ComPoint upper; values for both ComPoint objects in the array
        'must be combined with values for both other ComPoints in order to get maximum x,y,z bounding values and orientation.

        Return GetBoundingBox(operation.ToolPath, includePointElements)
    End Function  'GetBoundingBox

    ''' <summary> Returns an array of ComPoint objects representing upper and
    '''   lower bounding box limits for the graphic objects. </summary>
    Public Shared Function GetBoundingBox(ByVal toolPath As Esprit.ToolPath,
                                          Optional ByVal includePointElements As Boolean = False) As IComPoint()

        'Return an array of two ComPoint objects containing the lower and upper extremities of the bounding box necessary to 
        'contain all of the toolpath entities.
        'Optionally includes toolpath point elements.
        'Note: orientation may not be the same for ComPoint lower and ComPoint upper; values for both ComPoint objects in the array
        'must be combined with values for both other ComPoints in order to get maximum x,y,z bounding values and orientation.

        Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath)

        'Get bounding box from geometric entities:
        Dim geoBoundingBox() As ComPoint = ComGeometryUtilities.GetBoundingBox(GetComGeoBoundedData(toolPathItems))

        ' GetComGeoBoundedData keeps only ComGeoBounded data, so point elements are folded in
        ' only when asked for.
        If Not includePointElements Then Return geoBoundingBox

        'Get point elements:
        Dim pointElements As IEnumerable(Of IComPoint) =
            toolPathItems.Select(Function(item As Esprit.ToolPathItem) item.data).OfType(Of IComPoint)()

        ' Min and Max throw InvalidOperationException on an empty sequence, so a path without
        ' point elements returns the geometry box alone.
        If Not pointElements.Any Then Return geoBoundingBox

        'Add monoBoundingBox to geoBoundingBox and return combined array:
        Dim xValues As IEnumerable(Of Double) = pointElements.Select(Function(p As IComPoint) p.X)
        ' Each Min and Max call enumerates the query again. The source is the copied array, so
        ' all six calls see the same points.
        Dim yValues As IEnumerable(Of Double) = pointElements.Select(Function(p As IComPoint) p.Y)
        Dim zValues As IEnumerable(Of Double) = pointElements.Select(Function(p As IComPoint) p.Z)

        ' Each axis takes its own minimum and maximum, so the corners need not be actual
        ' points: (0, 5, 1) and (3, 2, 4) give (0, 2, 1) and (3, 5, 4).
        Dim monoBoundingBox() As ComPoint = New ComPoint() {
            ComGeometryUtilities.GetComPoint(xValues.Min, yValues.Min, zValues.Min),
            ComGeometryUtilities.GetComPoint(xValues.Max, yValues.Max, zValues.Max)}

        Return ComGeometryUtilities.CombineBoxes({geoBoundingBox, monoBoundingBox})
    End Function  'GetBoundingBox

    ''' <summary> Returns an IEnumerable of base geometric objects useful for Toolpath data. </summary>
    Public Shared Function GetComGeoBaseData(ByVal toolPathItems As IEnumerable(Of Esprit.ToolPathItem)) As IEnumerable(Of ComGeoBase)
        ' OfType drops items whose data is Nothing or of another type. The query is lazy and
        ' runs again each time it is enumerated.
        Return toolPathItems.Select(Function(item As Esprit.ToolPathItem) item.data).OfType(Of ComGeoBase)()
    End Function

    ''' <summary> Returns an IEnumerable of bounded geometric objects useful for Toolpath data. </summary>
    Public Shared Function GetComGeoBoundedData(ByVal toolPathItems As IEnumerable(Of Esprit.ToolPathItem)) As IEnumerable(Of ComGeoBounded)
        Return toolPathItems.Select(Function(item As Esprit.ToolPathItem) item.data).OfType(Of ComGeoBounded)()
    End Function

    ''' <summary> Return a ComComplexArc object useful for Toolpath data. </summary>
    Public Shared Function GetComplexArc(ByVal toolPathItem As Esprit.ToolPathItem) As EspritGeometry.ComComplexArc

        Dim complexArc As EspritGeometry.ComComplexArc = TryCast(toolPathItem.data, EspritGeometry.ComComplexArc)

        If complexArc Is Nothing Then

            ' This is the same slot layout as GetArc, plus slot 12.
            Dim data() As Double = toolPathItem.ElementData

            complexArc = ComGeometryUtilities.GetComComplexArc(ComGeometryUtilities.GetComPoint(data(0), data(1), data(2)),
                                                               data(3),
                                                               data(10),
                                                               data(11),
                                                               data(12),
                                                               0,
                                                               ComGeometryUtilities.GetComVector(data(4), data(5), data(6), True),
                                                               ComGeometryUtilities.GetComVector(data(7), data(8), data(9), True))

        End If

        Return complexArc
    End Function  'GetComplexArc

    ''' <summary> Return a ComSegment object useful for Toolpath data. </summary>
    Public Shared Function GetSegment(ByVal toolPathItem As Esprit.ToolPathItem) As EspritGeometry.ComSegment

        Dim segment As EspritGeometry.ComSegment = TryCast(toolPathItem.data, EspritGeometry.ComSegment)

        If segment Is Nothing Then

            Dim data() As Double = toolPathItem.ElementData

            ' Segments use a different layout from arcs: the start is slots 0-2 and the end
            ' slots 6-8, and slots 3-5 are not read.
            segment = ComGeometryUtilities.GetComSegment(ComGeometryUtilities.GetComPoint(data(0), data(1), data(2)),
                                                         ComGeometryUtilities.GetComPoint(data(6), data(7), data(8)))

        End If

        Return segment
    End Function  'GetSegment

    ''' <summary> Returns the end point from the last end point item in the Toolpath for use as the starting point
    '''   for the current operation. </summary>
    ''' <param name="toolPath">     IToolPath object to examine. </param>
    Public Shared Function GetOperationEndPoint(ByVal toolPath As Esprit.IToolPath,
                                                Optional ByRef returnEndPointIndex As Integer = Nothing) As EspritGeometry.ComPoint

        'Return the end point from the last end point item in the ComGeoBase[geoElementPoint] data structure in ToolPathItem.data.

        With toolPath
            ' Searching backward finds the last end point item. The ByRef index is also the
            ' loop variable, so when no end point exists it finishes at 0.
            For returnEndPointIndex = .Count To 1 Step -1
                With .ItemCopy(returnEndPointIndex)
                    If .Type = espToolPathItemType.espEndPoint Then
                        ' Close runs before each Return because returning from here skips the
                        ' Close after the loop.
                        toolPath.Close()
                        ' DirectCast throws InvalidCastException if the end point item's data
                        ' is not a ComPoint.
                        Return DirectCast(.data, EspritGeometry.ComPoint)
                    End If
                End With
            Next
            toolPath.Close()
        End With

        Return Nothing
    End Function  'GetOperationEndPoint

    ''' <summary> Returns the index of end point item in the Toolpath for use as the starting point
    '''   for the current operation. </summary>
    ''' <param name="toolPath">     ToolPath object to examine. </param>
    Public Shared Function GetOperationEndPointIndex(ByVal toolPath As Esprit.ToolPath) As Integer

        'Return the index to the last end point item in the ComGeoBase[geoElementPoint] data structure in ToolPathItem.data.

        With toolPath
            For returnEndPointIndex As Integer = .Count To 1 Step -1
                With .ItemCopy(returnEndPointIndex)
                    If .Type = espToolPathItemType.espEndPoint Then
                        toolPath.Close()
                        Return returnEndPointIndex
                    End If
                End With
            Next
            toolPath.Close()
        End With

        ' Nothing in an Integer function gives 0, which is never a valid one-based index and
        ' marks not found.
        Return Nothing

    End Function  'GetOperationEndPointIndex

    ''' <summary> Returns the start point object from the first start point item in the Toolpath. </summary>
    ''' <param name="toolPath">             IToolPath object to examine. </param>
    ''' <param name="returnStartPointIndex"> Optional Integer to hold the index to the start point item. </param>
    ''' <returns> Retrieved start point. </returns>
    Public Shared Function GetOperationStartPoint(ByVal toolPath As Esprit.IToolPath,
                                                  Optional ByRef returnStartPointIndex As Integer = Nothing) As EspritGeometry.ComPoint

        'Return the start point from the first start point item in the ComGeoBase[geoElementPoint] data structure
        'in ToolPathItem.data.

        With toolPath
            ' Searching forward finds the first start point item. When none exists, the ByRef
            ' index finishes at Count + 1 (6 for a five-item path), whereas
            ' GetOperationEndPoint leaves 0.
            For returnStartPointIndex = 1 To .Count
                With .ItemCopy(returnStartPointIndex)
                    If .Type = espToolPathItemType.espStartPoint Then
                        toolPath.Close()
                        Return DirectCast(.data, EspritGeometry.ComPoint)
                    End If
                End With
            Next
            toolPath.Close()
        End With

        Return Nothing
    End Function  'GetOperationStartPoint

    ''' <summary> Finds the index of the start point item in the Toolpath for use as the starting point for
    '''   the current operation. </summary>
    ''' <param name="toolPath"> ToolPath object to examine. </param>
    Public Shared Function GetOperationStartPointIndex(ByVal toolPath As Esprit.ToolPath) As Integer

        'Return the index to the first start point item in the ComGeoBase[geoElementPoint] data structure in ToolPathItem.data.

        With toolPath
            For startPointIndex As Integer = 1 To .Count
                With .ItemCopy(startPointIndex)
                    If .Type = espToolPathItemType.espStartPoint Then
                        toolPath.Close()
                        Return startPointIndex
                    End If
                End With
            Next
            toolPath.Close()
        End With

        ' 0 means not found, as in GetOperationEndPointIndex.
        Return Nothing
    End Function  'GetOperationStartPointIndex

    ''' <summary> Iterates through geometric objects in the toolpath item collection to find the next point at which the tool moves. </summary>
    ''' <param name="toolPath"> Esprit.Toolpath </param>
    Public Shared Function GetNextToolPathPosition(ByVal toolPath As Esprit.IToolPath,
                                                   ByVal fromIndex As Integer) As ComPoint

        'Return the next point at which the toolpath moves (start point of the first geometric entity encountered).
        'Search from the fromIndex item.

        With toolPath
            ' fromIndex itself is examined. The start extremity of the first bounded element
            ' at or after it is returned, or Nothing if there is none.
            For i As Integer = fromIndex To .Count
                'find first toolpath entity and get its start point:
                Dim geoBounded As ComGeoBounded = TryCast(.ItemCopy(i).data, ComGeoBounded)
                If Not geoBounded Is Nothing Then
                    toolPath.Close()
                    Return DirectCast(geoBounded.ExtremityPoint(geoExtremityType.geoStartPoint), ComPoint)
                End If
            Next
            toolPath.Close()
        End With

        Return Nothing
    End Function  'GetNextToolPathPosition

    ''' <summary> Iterates through geometric objects in the toolpath item collection to find the most recent point at which the tool moved. </summary>
    ''' <param name="toolPath">    IToolPath object to examine. </param>
    Public Shared Function GetPreviousToolPathPosition(ByVal toolPath As Esprit.IToolPath,
                                                         ByVal fromIndex As Integer) As EspritGeometry.ComPoint

        'Return the previous point at which the toolPath moves (end point of the first geometric entity encountered).
        'Search backward from the item before the fromIndex item.

        With toolPath
            ' The search starts before fromIndex, so the item at fromIndex is never examined.
            ' The end extremity of the nearest earlier bounded element is returned.
            For index As Integer = fromIndex - 1 To 1 Step -1
                'Find the end point of the first toolpath entity found:
                Dim geoBounded As ComGeoBounded = TryCast(.ItemCopy(index).data, ComGeoBounded)
                If Not geoBounded Is Nothing Then
                    toolPath.Close()
                    Return DirectCast(geoBounded.ExtremityPoint(geoExtremityType.geoEndPoint), EspritGeometry.ComPoint)
                End If
            Next
            toolPath.Close()
        End With

        Return Nothing
    End Function  'GetPreviousToolPathPosition

    ''' <summary> Returns the tool path item count, closing the IToolPath when finished. </summary>
    Public Shared Function GetToolPathCount(ByVal toolPath As Esprit.IToolPath) As Integer
        Dim result As Integer = toolPath.Count
        toolPath.Close()  'supports use of an IToolPath instance more than once in a given sub procedure
        Return result
    End Function

    ''' <summary> Iterates through tool path commands before the first position movement command in the Toolpath item collection
    '''   to find whether a ToolPathItem.Type = 802 (tool assembly) is present. </summary>
    ''' <param name="toolPath">     IToolPath object to examine. </param>
    ''' <param name="firstToolPageIndex"> Optional Integer to hold the ToolPathItem index of the first Type 802 item
    ''' containing a ToolPageObject to be found. </param>
    ''' <returns> True if there is a tool definition item Type = 802 in the tool path before the first geometric entity. </returns>
    ''' <remarks>
    '''   If this method returns True, it does not actually verify that a ToolAssembly.ToolPage exists.
    '''   It verifies whether there is a tool definition item before the first geometric entity.
    ''' </remarks>
    Public Shared Function HasToolPageBeforeStartPoint(ByVal toolPath As Esprit.IToolPath,
                                    Optional ByRef firstToolPageIndex As Integer = Nothing) As Boolean

        'Find whether the tool path contains a tool definition (Type = 802) item before the start point:

        Const toolAssemblyItemType As espToolPathItemType = espToolPathItemType.espToolAssembly
        Const startPointItemType As espToolPathItemType = espToolPathItemType.espStartPoint
        With toolPath
            ' The scan stops at whichever comes first: a tool assembly item (True) or a start
            ' point item (False). On False the ByRef index holds the start point's index, not
            ' a tool page's.
            For firstToolPageIndex = 1 To .Count
                With .ItemCopy(firstToolPageIndex)
                    If .Type = toolAssemblyItemType Then
                        toolPath.Close()
                        Return True
                    ElseIf .Type = startPointItemType Then
                        'No ToolAssembly item found before the start point:
                        toolPath.Close()
                        Return False
                    End If
                End With
                'Next toolpath command
            Next
            toolPath.Close()
        End With
        ' This is reached only when the path has neither item type. Nothing becomes False and
        ' the index is Count + 1.
        Return Nothing
    End Function

    ''' <summary> Returns True if the toolPathItem.Type is a rapid movement type item. </summary>
    Public Shared Function IsRapidType(ByVal toolpathItem As Esprit.ToolPathItem) As Boolean
        Return IsRapidType(toolpathItem.Type)
    End Function

    ''' <summary> Returns True if the espToolPathItemType is a rapid movement type. </summary>
    Public Shared Function IsRapidType(ByVal toolpathItemType As espToolPathItemType) As Boolean
        ' Only these three types count as rapid. ProjectToolpath and the ramp routines use
        ' this test to skip rapid items.
        Select Case toolpathItemType
            Case espToolPathItemType.espRapid, espToolPathItemType.espRapidMoveWithRange,
                 espToolPathItemType.espRapidMove
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary> Returns True if the espToolPathItemType is a wrapped type (from a CLI). </summary>
    Public Shared Function IsWrappedType(ByVal toolpathItemType As espToolPathItemType) As Boolean
        ' The range test relies on the numeric order of the enum: any member whose value lies
        ' between espSmoothNURBS and espSmoothCycloid counts as wrapped.
        Return (toolpathItemType >= espToolPathItemType.espSmoothNURBS AndAlso
                toolpathItemType <= espToolPathItemType.espSmoothCycloid)
    End Function

    ''' <summary> Splits a ToolPath geometry item into two toolpath item at the given distance along the element. </summary>
    ''' <param name="toolPath">                 The ToolPath to split. </param>
    ''' <param name="itemIndex">                ToolPathItem index. </param>
    ''' <param name="distance">                 Double specifying length along the ToolPathItem element at which to split the item. </param>
    ''' <param name="percentDistance">          Optional Boolean specifing whether Distance is a percentage value from 0.0 to 1.0.
    ''' If True Distance must between 0.0 and 1.0, exclusive.
    ''' If False, distance must be greater than 0.0 and less than the element length. </param>
    ''' <param name="returnDistance">           The length along the ToolPathItem element at which the item was split. </param>
    ''' <returns> True if the toolpath count increased by one from the operation (success). </returns>
    ''' <remarks>
    '''   Must be a valid index to a geometric item.
    ''' </remarks>
    Public Shared Function SplitToolPathItem(ByVal toolPath As Esprit.IToolPath,
                                             ByVal itemIndex As Integer, ByVal distance As Double,
                                             Optional ByVal percentDistance As Boolean = False,
                                             Optional ByRef returnDistance As Double = Nothing) As Boolean

        'Can't split on a zero value:
        If distance = 0.0 Then Return False

        Dim itemCount As Integer
        Dim newItemCount As Integer

        With toolPath

            'Return False if ItemIndex > toolpath Count or if it is an unsupported type:
            itemCount = .Count
            If itemIndex > itemCount OrElse itemIndex < 1 Then
                .Close()
                Return False
            End If

            'Get toolpath data values for the item index:
            Dim itemTemp() As Esprit.ToolPathItem = New Esprit.ToolPathItem() {.ItemCopy(itemIndex), .ItemCopy(itemIndex)}
            Dim geoBounded(1) As ComGeoBounded
            geoBounded(0) = TryCast(itemTemp(0).data, ComGeoBounded)
            ' Items whose data is not bounded geometry, including items with no data, cannot
            ' be split. The path is closed before every early return.
            If geoBounded(0) Is Nothing Then
                .Close()
                Return False
            End If
            ' The clone gives the second half its own geometry object, so limiting one half
            ' does not change the other.
            geoBounded(1) = DirectCast(geoBounded(0).Clone, ComGeoBounded)

            With geoBounded(0)

                ' With percentDistance, distance is a fraction of the element length: 0.25 on
                ' a length of 8 gives 2. returnDistance is ByRef, so the caller sees this
                ' value and later the adjusted one.
                returnDistance = If(percentDistance, (distance * .Length), distance)

                'Return False if returnDistance is >= the length of the element:
                If Math.Abs(returnDistance) >= .Length Then
                    toolPath.Close()
                    Return False
                End If

                'NOTE: Distance for the PointAlong method:
                'If distance > 0 then distance is right hand (positive),
                'Otherwise distance is left hand (negative) of the zero reference
                'which is the Start Point for the Arc and the EndPoint for the complex arc.

                'Adjust Distance to support positive and negative (left hand and right hand) numbers consistently
                returnDistance = If(returnDistance > 0.0, returnDistance, .Length + returnDistance)

                'Find split point and apply limits to each toolPathItem:
                Dim splitPoint As ComPoint = CType(.PointAlong(returnDistance), ComPoint)
                ' A negative distance has been turned into a distance from the same zero
                ' reference: -2 on a length of 8 became 6. This copy is cut so it ends at
                ' splitPoint, and the clone is cut so it starts there.
                .Limit(splitPoint, geoExtremityType.geoEndPoint)
                geoBounded(1).Limit(splitPoint, geoExtremityType.geoStartPoint)
            End With

            'Assign geometric entities to toolPathItems:
            itemTemp(0).data = geoBounded(0)
            itemTemp(1).data = geoBounded(1)

            'Replace current toolpath item with the second part of the split item:
            toolPath.Replace(itemIndex, itemTemp(1))

            'Add shortened geometric entity to toolpath item collection:
            toolPath.Insert(itemIndex, itemTemp(0))

            ' Replace followed by Insert at the same index leaves the first half at itemIndex,
            ' the second half at itemIndex + 1, and later items one place further on. Making
            ' the calls the other way round would overwrite the inserted first half.
            newItemCount = .Count

            'Return whether the count was increased:
            toolPath.Close()
        End With

        ' Success is judged only by the count having grown.
        Return (newItemCount > itemCount)

    End Function  'SplitToolPathItem()

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Functions, returning Boolean "
#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Creators, not returning Boolean "

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Creators, returning Boolean "

    ''' <summary> Creates a ToolPathItem for an end point. </summary>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data.
    '''   The ToolPathItem.data is not initialized to a geometric type. </param>
    ''' <param name="auxCode"> Optional field for moves, messages, and point functions. Dummy value necessary for end point. </param>
    ''' <returns> ToolPathItem </returns>
    Public Shared Function CreateEndPointItem(ByVal endPoint As IComPoint, Optional ByVal auxCode As Integer = -2) As Esprit.ToolPathItem
        ' DirectCast throws InvalidCastException if the object behind endPoint is not a
        ' ComGeoBase. A Nothing endPoint fails when CreateToolPathItem calls Clone on it.
        Return CreateToolPathItem(espToolPathItemType.espEndPoint, auxCode, DirectCast(endPoint, ComGeoBase))
    End Function

    Private Shared Function CreateSegmentItem(ByVal startPoint As IComPoint, ByVal endPoint As IComPoint,
                                              ByVal segmentItemType As espToolPathItemType) As Esprit.ToolPathItem
        ' No length check is made here, so equal points give a zero-length segment.
        ' InsertFeedSegment and InsertRapidSegment test IsSame first, and the Try variants
        ' test length against tolerance.
        Return New Esprit.ToolPathItem() With {.ElementData = GetInitializedElementDataArray(),
                                               .data = ComGeometryUtilities.GetComSegment(startPoint, endPoint),
                                               .Type = segmentItemType}
    End Function  'CreateSegmentItem

    ''' <summary> Creates a ToolPathItem for a cutting/dwelling segment. </summary>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data. The ToolPathItem.data object is
    ''' initialized to a ComSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    ''' <returns> ToolPathItem </returns>
    Public Shared Function CreateFeedSegmentItem(ByVal startPoint As IComPoint, ByVal endPoint As IComPoint) As Esprit.ToolPathItem
        Return CreateSegmentItem(startPoint, endPoint, espToolPathItemType.espSegment)
    End Function

    ''' <summary> Creates a ToolPathItem for a moving segment. </summary>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data. The ToolPathItem.data object is
    ''' initialized to a comSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    ''' <returns> ToolPathItem </returns>
    Public Shared Function CreateRapidSegmentItem(ByVal startPoint As IComPoint, ByVal endPoint As IComPoint) As Esprit.ToolPathItem
        ' Items made here have Type espRapidMove, which IsRapidType counts as rapid.
        Return CreateSegmentItem(startPoint, endPoint, espToolPathItemType.espRapidMove)
    End Function

    ''' <summary> Creates a ToolPathItem for a start point. </summary>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data.
    '''   The ToolPathItem.data is not initialized to a geometric type. </param>
    ''' <param name="auxCode"> Optional field for moves, messages, and point functions. Dummy value necessary for start point. </param>
    ''' <returns> ToolPathItem </returns>
    Public Shared Function CreateStartPointItem(ByVal startPoint As IComPoint, Optional ByVal auxCode As Integer = -1) As Esprit.ToolPathItem
        ' The same rules apply as in CreateEndPointItem; only the auxCode default differs (-1
        ' here, -2 there).
        Return CreateToolPathItem(espToolPathItemType.espStartPoint, auxCode, DirectCast(startPoint, ComGeoBase))
    End Function

    ''' <summary> Creates a ToolPathItem for a thread object. </summary>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data. The ToolPathItem.data object is
    ''' initialized to a ComSegment containing a comPtStart created from a new ComPoint(x1, y1, z1)
    ''' and containing a comPtEnd created from a new ComPoint(x2, y2, z2). </param>
    ''' <returns> ToolPathItem </returns>
    Public Shared Function CreateThreadSegmentItem(ByVal startPoint As IComPoint, ByVal endPoint As IComPoint) As Esprit.ToolPathItem
        Return CreateSegmentItem(startPoint, endPoint, espToolPathItemType.espThread)
    End Function

    ''' <summary> Adds a simple ToolPathItem to a List of ToolPathItems. </summary>
    ''' <param name="toolPathItems"> The existing list of ToolPathItems to be added to. </param>
    ''' <param name="itemType">      The type. </param>
    ''' <param name="auxCode">       (Optional) The auxiliary code. </param>
    Public Shared Sub AddToolPathItem(ByVal toolPathItems As IList(Of Esprit.ToolPathItem), ByVal itemType As espToolPathItemType,
                                      Optional ByVal auxCode As Integer = Nothing)
        ' An omitted auxCode is Nothing, which becomes 0.
        toolPathItems.Add(CreateToolPathItem(itemType, auxCode))
    End Sub

    Public Shared Sub AddToolPathItem(ByVal toolPathItems As IList(Of Esprit.ToolPathItem), ByVal itemType As espToolPathItemType,
                                      ByVal auxCode As Integer, ParamArray itemElementData() As Double)
        toolPathItems.Add(CreateToolPathItem(itemType, auxCode, itemElementData))
    End Sub

    Public Shared Sub AddToolPathItem(ByVal toolPathItems As IList(Of Esprit.ToolPathItem), ByVal itemType As espToolPathItemType,
                                      ByVal auxCode As Integer, ByVal dataObject As ComGeoBase)
        toolPathItems.Add(CreateToolPathItem(itemType, auxCode, dataObject))
    End Sub

    Public Shared Function CreateToolPathItem(ByVal itemType As espToolPathItemType, Optional ByVal auxCode As Integer = Nothing) As Esprit.ToolPathItem

        Return New Esprit.ToolPathItem() With {.AuxCode = auxCode, .data = Nothing,
                                               .ElementData = GetInitializedElementDataArray, .Type = itemType}

    End Function

    Public Shared Function CreateToolPathItem(ByVal itemType As espToolPathItemType, ByVal auxCode As Integer,
                                              ParamArray itemElementData() As Double) As Esprit.ToolPathItem

        Dim item As New Esprit.ToolPathItem
        With item
            .AuxCode = auxCode
            .data = Nothing

            'Create new copy of element data array Value (to eliminate pass by reference to
            'following Array.Copy() property.):
            .ElementData = GetInitializedElementDataArray()

            'Copy all input parameters to .ElementData members (use for speed):
            Dim upperBound As Integer = itemElementData.GetUpperBound(0)
            ' At most 15 values are copied. Three arguments fill slots 0 to 2 and leave 3 to
            ' 14 at 0, while twenty arguments fill all 15 and drop the rest. An empty
            ' ParamArray has upper bound -1 and copies nothing.
            System.Array.Copy(itemElementData, .ElementData,
                              If(upperBound < .ElementData.Length, upperBound + 1, .ElementData.Length))

            .Type = itemType
        End With
        Return item
    End Function

    Public Shared Function CreateToolPathItem(ByVal itemType As espToolPathItemType, ByVal auxCode As Integer,
                                              ByVal dataObject As ComGeoBase) As Esprit.ToolPathItem

        ' data receives dataObject.Clone, not dataObject itself. A Nothing dataObject throws
        ' NullReferenceException on the Clone call.
        Return New Esprit.ToolPathItem() With {.AuxCode = auxCode, .ElementData = GetInitializedElementDataArray,
                                               .data = dataObject.Clone,
                                               .Type = itemType}

    End Function

    ''' <summary> Creates a ToolPathItem. </summary>
    ''' <param name="itemType"> Valid type, except for segment, arc, rapid point, start/end point. </param>
    ''' <param name="auxCode"> Auxiliary code. </param>
    ''' <param name="dataObject"> The dataObject to be assigned to the item.Data member. </param>
    ''' <returns>  </returns>
    <Obsolete("Provided for compatibility only; recommend use of CreateToolPathItem(Int32, Int32, EspritGeometryBase.ComGeoBase) with strongly-typed dataObject argument instead.")>
    Public Shared Function CreateToolPathItem(ByVal itemType As espToolPathItemType, ByVal auxCode As Integer,
                                              ByVal dataObject As Object) As Esprit.ToolPathItem

        ' Unlike the ComGeoBase overload, dataObject is stored as passed, without Clone.
        ' Arguments typed ComGeoBase bind to that overload instead, since it is more specific.
        Return New Esprit.ToolPathItem() With {.AuxCode = auxCode, .ElementData = GetInitializedElementDataArray,
                                               .data = dataObject,
                                               .Type = itemType}
    End Function

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Operations "

    ''' <summary> Inserts a feed segment in the toolpath at the ToolPathItem index specified. </summary>
    ''' <param name="toolPath">     Toolpath to be modified. </param>
    ''' <param name="itemIndex">    IToolPath.Item index for inserting the feed segment element. </param>
    ''' <param name="startPoint">   Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint">     Coordinate based on the existing operation toolpath data. The ToolPathItem.data object
    '''                             will be initialized to a ComSegment created from
    '''                             a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). If the StartingPoint
    '''                             has the same values, no change will be made to the Toolpath. </param>
    Public Shared Sub InsertFeedSegment(ByVal toolPath As Esprit.IToolPath, ByVal itemIndex As Integer,
                                        ByVal startPoint As IComPoint, ByVal endPoint As IComPoint)
        ' Equal points add nothing and leave the path unclosed; Close follows only an actual
        ' insert. The new item takes itemIndex and the item there moves up one, the same
        ' Insert behaviour SplitToolPathItem uses.
        If Not startPoint.IsSame(endPoint) Then
            With toolPath
                toolPath.Insert(itemIndex, CreateFeedSegmentItem(startPoint, endPoint))
                toolPath.Close()
            End With
        End If

    End Sub

    ''' <summary> Inserts a rapid segment at the ToolPathItem index specified. </summary>
    ''' <param name="toolPath">       Toolpath to be modified. </param>
    ''' <param name="itemIndex">      IToolPath.Item index for inserting the feed segment element. </param>
    ''' <param name="startPoint">     Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint">       Coordinate based on the existing operation toolpath data. The ToolPathItem.data object
    '''                               will be initialized to a comSegment created from a new ComPoint(x1, y1, z1)
    '''                               to a new ComPoint(x2, y2, z2). If the StartingPoint has the same values,
    '''                               no change will be made to the Toolpath. </param>
    Public Shared Sub InsertRapidSegment(ByVal toolPath As Esprit.IToolPath, ByVal itemIndex As Integer,
                                         ByVal startPoint As IComPoint, ByVal endPoint As IComPoint)

        ' Equal points add nothing, and Close follows only an actual insert.
        If Not startPoint.IsSame(endPoint) Then
            With toolPath
                toolPath.Insert(itemIndex, CreateRapidSegmentItem(startPoint, endPoint))
                toolPath.Close()
            End With
        End If

    End Sub

    ''' <summary> Adds a Cutter Location code change to a created tool path item. </summary>
    ''' <param name="toolPathItems"> The list of ToolPathItems to add to. </param>
    ''' <param name="clCode">        The CL code to be changed. </param>
    ''' <param name="value">         The new CL code value. </param>
    ''' <remarks>
    '''   Notes:
    '''   No espToolPathItemType value exists for this function. Therefore, it is necessary to add it
    '''   into the ToolPath object at the point where the change command should be inserted.
    ''' </remarks>
    Public Shared Sub AddCLCodeChange(ByVal toolPathItems As List(Of Esprit.ToolPathItem),
                                      ByVal CLCode As Integer, ByVal value As Double)
        ' AddRange keeps the Setup, code, Resume order of the created items.
        toolPathItems.AddRange(CreateCLCodeChangeItems(CLCode, value))
    End Sub

    ''' <summary> Adds a type 908, the new CL code and value, and type 909 (Swap Back) tool path items to a List of ToolPathItem. </summary>
    ''' <param name="toolPathItems">    The list of ToolPathItems to add to. </param>
    ''' <param name="CLCodesAndValues">   ParamArray value pairs containing a valid CL code (espccChangeRad, 4230),
    '''                                 and a corresponding valid data type object. </param>
    ''' <example>
    '''   Create a tool path to change the cutter radius to 65.0, and then resume.
    ''' </example>
    ''' <code>
    '''   ToolpathUtilities.AddCLCodeChanges(toolPathItems, espToolPathItemType.espccChangeRad, 65.0)
    ''' </code>
    ''' <remarks>
    '''   No espToolPathItemType value exists for this function. Therefore, it is necessary to add it
    '''   into the ToolPath object at the point where the change commands are to be inserted.
    ''' </remarks>
    Public Shared Sub AddCLCodeChanges(ByVal toolPathItems As List(Of Esprit.ToolPathItem),
                                       ByVal ParamArray CLCodesAndValues() As Object)
        toolPathItems.AddRange(CreateCLCodeChangeItems(CLCodesAndValues))
    End Sub

    ''' <summary> Adds a ToolPathItem representing the beginning of a feed segment to a collection
    '''   of ToolPathItems. </summary>
    ''' <param name="toolPathItems"> The list of ToolPathItems to add to. </param>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data. The ToolPathItem.data object
    ''' initialized to a ComSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    Public Shared Sub AddFeedSegmentItem(ByVal toolPathItems As IList(Of Esprit.ToolPathItem),
                                         ByVal startPoint As IComPoint, ByVal endPoint As IComPoint)
        toolPathItems.Add(CreateFeedSegmentItem(startPoint, endPoint))
    End Sub

    ''' <summary> Adds a ToolPathItem representing the beginning of a moving segment to a collection of ToolPathItems. </summary>
    ''' <param name="toolPathItems"> The list of ToolPathItems to add to. </param>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data. The ToolPathItem.data object
    ''' initialized to a comSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    Public Shared Sub AddRapidSegmentItem(ByVal toolPathItems As IList(Of Esprit.ToolPathItem),
                                          ByVal startPoint As IComPoint, ByVal endPoint As IComPoint)
        toolPathItems.Add(CreateRapidSegmentItem(startPoint, endPoint))
    End Sub

    ''' <summary> Adds a type 908, the new CL code value, and type 909 (Swap Back) tool path items to a List of ToolPathItem. </summary>
    ''' <param name="CLCode">Specifies a valid CL code (espccChangeRad, 4230)</param>
    ''' <param name="value">Specifies the new value for the CL code.</param>
    ''' <returns>An array of ToolPathItems</returns>
    Public Shared Function CreateCLCodeChangeItems(ByVal CLCode As Integer, ByVal value As Double) As Esprit.ToolPathItem()
        ' The Double value binds to the ParamArray form of CreateToolPathItem, so the new
        ' value is stored in ElementData(0) and data stays Nothing. CType does not check that
        ' CLCode is a defined enum member.
        Return New Esprit.ToolPathItem() {CreateToolPathItem(espToolPathItemType.espSetup, 0),
                                          CreateToolPathItem(CType(CLCode, espToolPathItemType), 0, value),
                                          CreateToolPathItem(espToolPathItemType.espResume, 0)}
    End Function

    ''' <summary> Adds a type 908, the new CL code and value, and type 909 (Swap Back) tool path items to a List of ToolPathItem. </summary>
    ''' <param name="CLCodesAndValues">   ParamArray value pairs containing a valid CL code (espccChangeRad, 4230),
    '''                                 and a corresponding valid data type object. </param>
    ''' <returns>A collection of ToolPathItem(s)</returns>
    ''' <example>
    '''   Create a tool path to change the cutter radius to 65.0, and then resume.
    ''' </example>
    ''' <code>
    '''   Dim toolPathItems as List(Of ToolPathItem) = CreateCLCodeChangeItems(espToolPathItemType.espccChangeRad, 65.0)
    ''' </code>
    Public Shared Function CreateCLCodeChangeItems(ByVal ParamArray CLCodesAndValues() As Object) As List(Of Esprit.ToolPathItem)

        Dim toolPathItems As New List(Of Esprit.ToolPathItem)
        Dim upperBound As Integer = CLCodesAndValues.GetUpperBound(0)

        ' Setup comes first and Resume last, wrapping every code item. With no pairs the list
        ' holds just these two items.
        toolPathItems.Add(CreateToolPathItem(espToolPathItemType.espSetup, 0))
        ' Worked example: five arguments give i = 1 and 3, i.e. two pairs; the fifth argument
        ' has no value and is skipped.
        For i As Integer = 1 To upperBound Step 2
            ' DirectCast unboxes the code, so it must be boxed as espToolPathItemType or its
            ' underlying integer type; a boxed Double, for example, throws
            ' InvalidCastException. CDbl accepts any value convertible to Double.
            Dim CLCode As espToolPathItemType = DirectCast(CLCodesAndValues(i - 1), espToolPathItemType)
            Dim value As Double = CDbl(CLCodesAndValues(i))
            toolPathItems.Add(CreateToolPathItem(CLCode, 0, value))
        Next
        toolPathItems.Add(CreateToolPathItem(espToolPathItemType.espResume, 0))

        Return toolPathItems

    End Function

    ''' <summary> Adds a type 908, the new CL code and value, and type 909 (Swap Back) tool path items to a List of ToolPathItem. </summary>
    ''' <param name="CLCodesAndValues">   A list of KeyValuePair(Of Integer, Double) containing
    '''                                   the CLCode and the value to be assigned to it. </param>
    ''' <remarks></remarks>
    Public Shared Function CreateCLCodeChangeItems(ByVal CLCodesAndValues As _
                                                   IEnumerable(Of KeyValuePair(Of Integer, Double))) As List(Of Esprit.ToolPathItem)

        Dim toolPathItems As New List(Of Esprit.ToolPathItem)
        toolPathItems.Add(CreateToolPathItem(espToolPathItemType.espSetup, 0))

        ' Pairs are added in enumeration order, and duplicate codes are kept, each as its own
        ' item.
        For Each CLCodeAndValue As KeyValuePair(Of Integer, Double) In CLCodesAndValues
            Dim CLCode As espToolPathItemType = CType(CLCodeAndValue.Key, espToolPathItemType)
            toolPathItems.Add(CreateToolPathItem(CLCode, 0, CLCodeAndValue.Value))
        Next
        toolPathItems.Add(CreateToolPathItem(espToolPathItemType.espResume, 0))

        Return toolPathItems

    End Function

    ''' <summary> Inserts a Cutter Location code change into a ToolPath object at the ToolPathItem index specified. </summary>
    ''' <param name="toolPath">     The Toolpath to be modified. </param>
    ''' <param name="itemIndex">    The index for inserting the item(s). </param>
    ''' <param name="CLCode">       The CL code to be changed. </param>
    ''' <param name="value">        The new CL code value. </param>
    ''' <remarks>
    '''   Notes:
    '''   No espToolPathItemType value exists for this type of change. Therefore, it is necessary to add it
    '''   into the ToolPath object at the point where the change command should be inserted.
    ''' </remarks>
    Public Shared Sub InsertCLCodeChange(ByVal toolPath As Esprit.IToolPath, ByVal itemIndex As Integer,
                                         ByVal CLCode As Integer, ByVal value As Double)
        With toolPath
            ' Each Insert goes at the same itemIndex and pushes earlier inserts down, so they
            ' are made in reverse. The path then reads Setup, the code item, Resume from
            ' itemIndex on.
            .Insert(itemIndex, CreateToolPathItem(espToolPathItemType.espResume))
            .Insert(itemIndex, CreateToolPathItem(CType(CLCode, espToolPathItemType), 0, value))
            .Insert(itemIndex, CreateToolPathItem(espToolPathItemType.espSetup))
            .Close()
        End With
    End Sub

    ''' <summary> Inserts a type 908, the new CL code and value, and type 909 (Swap Back) tool path items to a List of ToolPathItem. </summary>
    ''' <param name="toolPath"> The existing toolpath to insert the change. </param>
    ''' <param name="itemIndex">    The index for inserting the item(s). </param>
    ''' <param name="CLCodesAndValues">   ParamArray value pairs containing a valid CL code (espccChangeRad, 4230),
    '''                                 and a corresponding valid data type object. </param>
    ''' <example>
    '''   Create a tool path to change the cutter radius to 65.0, and then resume.
    ''' </example>
    ''' <code>
    '''   InsertCLCodeChanges(toolPath, index, espToolPathItemType.espccChangeRad, 65.0)
    ''' </code>
    ''' <remarks>
    '''   No espToolPathItemType value exists for this type of change. Therefore, it is necessary to add it
    '''   into the ToolPath object at the point where the change command should be inserted.
    ''' </remarks>
    Public Shared Sub InsertCLCodeChanges(ByVal toolPath As Esprit.IToolPath, ByVal itemIndex As Integer,
                                          ByVal ParamArray CLCodesAndValues() As Object)

        Dim upperBound As Integer = CLCodesAndValues.GetUpperBound(0)
        With toolPath
            ' Resume is inserted first so it ends up last. Each code item is then inserted at
            ' itemIndex ahead of the ones before it, so pairs come out in reverse argument
            ' order: codes A, B give Setup, B, A, Resume.
            .Insert(itemIndex, CreateToolPathItem(espToolPathItemType.espResume))

            ' Arguments are read as (code, value) at positions (0, 1), (2, 3) and so on, and
            ' an odd trailing argument is ignored.
            For i As Integer = 1 To upperBound Step 2
                Dim CLCode As espToolPathItemType = DirectCast(CLCodesAndValues(i - 1), espToolPathItemType)
                Dim value As Double = CDbl(CLCodesAndValues(i))
                .Insert(itemIndex, CreateToolPathItem(CLCode, 0, value))
            Next

            ' Setup goes in last so it lands at itemIndex, before every code item.
            .Insert(itemIndex, CreateToolPathItem(espToolPathItemType.espSetup))
            .Close()
        End With
    End Sub

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Attributes "

    ''' <summary> Records the tool IDs used by an Esprit.PartOperation to an existing array.
    '''   Returns True if at least one toolID was recorded and also if Except toolIDs were recorded. </summary>
    ''' <param name="operation">       Esprit.PartOperation to be examined. </param>
    ''' <param name="returnToolIDs">  Return array to hold any toolIDs specified for the operation.
    '''                               Except toolIDs are also stored in this array, if any exist. </param>
    Public Shared Function OperationToolPathUsesTools(ByVal operation As Esprit.PartOperation,
                                                      ByRef returnToolIDs() As String) As Boolean

        Dim upperBound As Integer = ToolUtilities.ToolIDCLCodeValues.Length - 1
        Dim usedTools(0 To upperBound) As Boolean
        Dim toolList As New List(Of String)

        With operation
            For Each item As Esprit.ToolPathItem In GetItemCopyArray(.ToolPath).
                Where(Function(toolPathItem As Esprit.ToolPathItem) toolPathItem.Type = espToolPathItemType.espToolAssembly)

                ' AuxCode of a tool assembly item is used directly as a slot index. It must
                ' lie between 0 and the upper bound of ToolUtilities.ToolIDCLCodeValues, or
                ' IndexOutOfRangeException is thrown. A repeated tool sets the same flag
                ' again.
                usedTools(item.AuxCode) = True

            Next

            With DirectCast(.Technology, Technology)
                ' IDs come out in slot order, not tool path order, each at most once.
                ' ToolIDCLCodesStr is read with the bounds taken from ToolIDCLCodeValues.
                For i As Integer = 0 To upperBound
                    If usedTools(i) Then toolList.Add(DirectCast(.Item(ToolUtilities.ToolIDCLCodesStr(i)), IParameter).Value.ToString)
                Next
            End With
        End With

        ' returnToolIDs is replaced even when empty, so a False result comes with a
        ' zero-length array, not Nothing.
        returnToolIDs = toolList.ToArray

        Return toolList.Any         'HINT: Boolean True if list has at least one item

    End Function  'OperationToolPathUsesTools

    ''' <summary> Project the points on operation toolpath onto a parallel plane (XY Plane only). </summary>
    ''' <param name="operation">        PartOperation to be projected. </param>
    ''' <param name="topZLimit">        The plane limit for all values. </param>
    ''' <param name="toPlane">          Project to this Plane, or to the ActivePlane if argument is Nothing. </param>
    ''' <param name="projectRapidMoves">If True, segments and circles from any rapid moves are also projected.
    '''                                 Default value is False. </param>
    Public Shared Function ProjectToolpath(ByVal operation As Esprit.PartOperation,
                                           ByVal topZLimit As Double, Optional ByVal toPlane As Esprit.Plane = Nothing,
                                           Optional ByVal projectRapidMoves As Boolean = False) As List(Of Esprit.IGraphicObject)

        'Project the points on the operation Toolpath onto the specified parallel plane.
        'Set to ActivePlane if ToPlane argument is Nothing.
        'Return a List of IGraphicObject data

        Dim result As New List(Of Esprit.IGraphicObject)
        If toPlane Is Nothing Then toPlane = EspritManager.Document.ActivePlane

        'Create the matrix to project on to the Plane:
        Dim planeMatrix As ComMatrix = PlaneUtilities.GetPlaneMatrix(toPlane)
        Dim toolPathItemCopies() As Esprit.ToolPathItem
        With toPlane
            ' The matrix origin is moved topZLimit along the plane's W vector: origin (0, 0,
            ' 0), W (0, 0, 1) and topZLimit 5 give P = (0, 0, 5).
            planeMatrix.P.SetXyz(.X + (topZLimit * .Wx),
                                 .Y + (topZLimit * .Wy),
                                 .Z + (topZLimit * .Wz))
        End With

        toolPathItemCopies = ToolPathUtilities.GetItemCopyArray(operation.ToolPath)

        ' projectRapidMoves only decides whether rapid items are offered for projection. In
        ' both loops an item is added only when TryProjectW and TryAdd both succeed.
        If projectRapidMoves Then
            For i As Integer = toolPathItemCopies.GetLowerBound(0) To toolPathItemCopies.GetUpperBound(0)
                TryAddProjectedElement(toolPathItemCopies(i).data, planeMatrix, result)
            Next
        Else
            For i As Integer = toolPathItemCopies.GetLowerBound(0) To toolPathItemCopies.GetUpperBound(0)
                If Not IsRapidType(toolPathItemCopies(i).Type) Then _
                    TryAddProjectedElement(toolPathItemCopies(i).data, planeMatrix, result)
            Next
        End If

        Return result
    End Function  'ProjectToolpath

    ''' <summary> Try to project a dataElement along a given ComVector direction of the top
    '''   limit of the operation working envelope onto a specified parallel plane
    '''   (if the dataElement is a point, line, segment, arc, ellipse, complexarc, or
    '''   ellipsearc object). </summary>
    ''' <param name="dataElement">      DataElement to be projected, if geometry type. </param>
    ''' <param name="projectionMatrix"> ComMatrix object specifying the plane to which the dataElement
    '''                                 should be projected. The W vector of the matrix specifies the
    '''                                 direction in which the element should be projected. </param>
    ''' <param name="returnList">       List(Of IGraphicObject) to which to add the element, if projected. </param>
    Private Shared Sub TryAddProjectedElement(ByVal dataElement As Object, ByVal projectionMatrix As ComMatrix,
                                              ByRef returnList As List(Of Esprit.IGraphicObject))

        'Try to project the element and return a graphic object if successful..

        Dim geoBounded As ComGeoBounded = Nothing
        If GeometryManipulation.TryProjectW(dataElement, projectionMatrix, geoBounded) Then
            Dim graphicObject As Esprit.IGraphicObject = Nothing
            If GraphicsCollectionUtilities.TryAdd(geoBounded, graphicObject) Then
                returnList.Add(graphicObject)
            End If
        End If
    End Sub

    ''' <summary> Change any type 32 (tool path item that contains the Esprit technology),
    '''   and all post-process modifiable type 910, 912 and 914 items (if the post-process
    '''   data exists, to match the replacement technology (type 32) and specified post-process-modifiable
    '''   codes (types 910, 912 and 914). </summary>
    ''' <param name="toolPath">             Toolpath to modify. </param>
    ''' <param name="replacementTechnology">New technology whose post code to use to convert the operation. </param>
    Public Shared Sub ReplaceTechnology(ByVal toolPath As Esprit.IToolPath, ByVal replacementTechnology As Technology)

        With toolPath
            ' The loop bound is read once, and Replace keeps the item count, so the bound
            ' stays valid.
            For i As Integer = 1 To .Count
                ' ToolPathItem is a value type and ItemCopy gives a copy, so every change
                ' below must be written back with Replace to reach the tool path.
                Dim toolPathItem As Esprit.ToolPathItem = .ItemCopy(i)
                Select Case toolPathItem.Type
                    ' These two types are left exactly as they are.
                    Case espToolPathItemType.espOkToSmooth, espToolPathItemType.espOkToOptimize
                        'Do nothing

                    Case espToolPathItemType.espOkToNotSmooth, espToolPathItemType.espOkToNotOptimize
                        'No longer synchronizes with the Esprit operation, but set posting flag to post current code:
                        toolPathItem.AuxCode = replacementTechnology.PostCode
                        .Replace(i, toolPathItem)

                    Case espToolPathItemType.espTechnology
                        'Set the technology to the new values and update the toolpath:
                        toolPathItem.data = replacementTechnology
                        .Replace(i, toolPathItem)

                    ' Processing stops at the first threading option item, and everything
                    ' after it is left unchanged.
                    Case espToolPathItemType.espThreadingOption
                        toolPathItem.AuxCode = replacementTechnology.PostCode
                        .Replace(i, toolPathItem)
                        'No more useful data following this type.
                        Exit For

                End Select
            Next
            toolPath.Close()
        End With

    End Sub  'ReplaceTechnology

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Interpreter Methods "

    Public Shared Function SmashToolPath(ByVal operation As Esprit.PartOperation) As IEnumerable(Of Esprit.IGraphicObject)
        Return ComGeometryUtilities.AddGeometry(SmashToolPath(operation.ToolPath))
    End Function

    Private Shared Function SmashHelix(ByVal helicalItem As Esprit.ToolPathItem) As ComGeoBounded

        ' These are the same ElementData slots GetArc and GetComplexArc read: 0-2 centre, 3
        ' radius, 4-6 and 7-9 two vectors, 10-11 start and end angle, 12 deltaZ.
        Dim data() As Double = helicalItem.ElementData
        Dim centerPoint As ComPoint = ComGeometryUtilities.GetComPoint(data(0), data(1), data(2))
        Dim normalVector As ComVector = ComGeometryUtilities.GetComVector(data(4), data(5), data(6), True)
        Dim startPlaneVector As ComVector = ComGeometryUtilities.GetComVector(data(7), data(8), data(9), True)
        ' The axis is the cross product of normalVector and startPlaneVector, and swapping the
        ' two arguments reverses it.
        Dim zVector As IComVector = ComGeometryUtilities.CrossProduct(normalVector, startPlaneVector, True)
        Dim radius As Double = data(3)
        Dim startAngle As Double = data(10)
        Dim endAngle As Double = data(11)
        Dim deltaZ As Double = data(12)
        ' Worked example: startAngle 0 and endAngle 4 * PI give 2. The value is negative when
        ' endAngle is below startAngle.
        Dim arcLength As Double = (endAngle - startAngle) / (2.0 * Math.PI)    'convert radians to arcs in order to include direction
        ' Worked example: deltaZ 10 over 2 gives 5. Equal start and end angles make the
        ' divisor zero, and Double division then gives Infinity or NaN rather than an
        ' exception.
        Dim helixDeltaZ As Double = deltaZ / arcLength

        Dim virtualBasePoint As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoint(centerPoint)
        ' This point lies deltaZ along the axis from the centre.
        Dim virtualStartPoint As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoint(
            ComGeometryUtilities.GetComPoint(centerPoint, zVector, deltaZ))

        Dim startPoint As IManipulation = DirectCast(ComGeometryUtilities.GetComPoint(centerPoint, normalVector, radius), IManipulation)
        Dim axisLine As ComLine = ComGeometryUtilities.GetComLine(centerPoint, zVector)
        ' The point at radius along normalVector is turned by startAngle about the axis
        ' through the centre.
        Dim virtualMidPoint As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoint(
            DirectCast(startPoint.Rotate(axisLine, startAngle, False), ComPoint))

        Return EspritManager.Document.Curves.Helix(
            virtualBasePoint,
            virtualStartPoint,
            virtualMidPoint,
            helixDeltaZ,
            0.0)

    End Function

    ''' <summary> Normalizes a list of usable IToolPathItem members to an IEnumerable list of geometric objects. </summary>
    ''' <param name="toolPath"> Active toolpath of the operation to be smashed. </param>
    ''' <returns> List of normalized ComGeoBase objects. </returns>
    Public Shared Function SmashToolPath(ByVal toolPath As Esprit.ToolPath) As IEnumerable(Of ComGeoBase)
        ' The array is copied once and reused by both Any checks and the loop.
        Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath)
        Dim hasNewRangeCodeItem As Boolean = toolPathItems.Any(
            Function(item As Esprit.ToolPathItem) item.Type = espToolPathItemType.espSegmentWithRange)
        Dim hasNewHelixItem As Boolean = toolPathItems.Any(
            Function(item As Esprit.ToolPathItem) item.Type = espToolPathItemType.espHelix)

        ' Without range or helix items, the data objects are returned as a lazy query over the
        ' copied array. Otherwise a filled List is built, so the two paths return different
        ' enumerable kinds.
        If Not hasNewRangeCodeItem AndAlso Not hasNewHelixItem Then _
            Return toolPathItems.Select(Function(item As Esprit.ToolPathItem) item.data).OfType(Of ComGeoBase)

        ' points(0) is the last range point seen. It is Nothing before the first one and after
        ' any rapid move with range.
        Dim points(0 To 1) As ComPoint
        Dim result As New List(Of ComGeoBase)
        For Each toolPathItem As Esprit.ToolPathItem In toolPathItems
            Select Case toolPathItem.Type
                Case espToolPathItemType.espSegmentWithRange  'Replace RangeCode item with a simple segment
                    ' Worked example: range points A, B, C in a row give segments A-B and B-C.
                    ' A, then a rapid move with range, then B gives no segment into B.
                    points(1) = ComGeometryUtilities.GetComPoint(
                        toolPathItem.ElementData(0), toolPathItem.ElementData(1), toolPathItem.ElementData(2))

                    If points(0) Is Nothing OrElse points(0).IsSame(points(1)) Then
                        'The item.data object will be null in this case:
                        'Esprit allows the RangeCode command to be placed at the front of an APT file. However, it will not produce
                        'a segment if the intended start point coordinates match the first point command coordinates. The end of one
                        'geometric element will be the Start Point of the next item.
                    Else
                        'When an operator types RangeCode at the start of an APT file, no prior point is available, and the CLI will not
                        'extrapolate a start point from the location of the tool upon exit from the machine reset or home point.

                        'When typed within an APT file, Esprit always creates a new toolpath item WITHOUT data, even though
                        'the command arguments clearly define a segment that may be used in a feedrate calculation. As
                        'a workaround, if item.data is Nothing, a segment will be created to complete the required points.
                        Dim segment As ComSegment = ComGeometryUtilities.GetComSegment(points(0), points(1))
                        result.Add(segment)
                    End If
                    ' This is set on every range item, including one that produced no segment,
                    ' so the next range item always joins to this point.
                    points(0) = points(1)
                Case espToolPathItemType.espRapidMoveWithRange
                    ' A rapid range move adds nothing to the result and breaks the chain, so
                    ' the next range item starts fresh.
                    points(0) = Nothing

                Case espToolPathItemType.espHelix
                    'workaround for ELC-37615, unable to list helix-based elements using the toolpath items ListItems() method--
                    'toolpathItem.data fields remain VT_EMPTY in Esprit2016.0.1.1099, even though the helix element is valid
                    'and can be inspected.
                    Dim helix As ComGeoBounded = SmashHelix(toolPathItem)
                    If helix Is Nothing Then Continue For
                    result.Add(helix)

                Case Else
                    'HINT: if the item.data is Nothing (Esprit ELC-37615 workaround), neither the nullable object nor
                    'its value will be added to the list, keeping the list() clean:
                    Dim geoBase As ComGeoBase = TryCast(toolPathItem.data, ComGeoBase)
                    ' Items of any other type pass through when their data is ComGeoBase, and
                    ' they do not change points(0).
                    If Not geoBase Is Nothing Then result.Add(geoBase)

            End Select
        Next
        Return result

    End Function

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Ramp Functions "

    ''' <summary> Ramps the toolpath using data values used to process a range of items
    '''   [from fromItem index, to, but not inclusive of toItem index]. </summary>
    ''' <param name="operation">                    PartOperation to be ramped [from the point where the tool
    '''                                             plunges into the work to the end of the toolpath at the
    '''                                             workplane specified by the output matrix. </param>
    ''' <param name="fromItem">                     Index for the toolpath item index from which to start ramping. </param>
    ''' <param name="toItem">                       Index of the first toolpath item that will not be changed. </param>
    ''' <param name="totalIncrementalRampedDepth">  The total output incremental ramped depth (a negative number,
    '''                                             specifying the total depth of the ramping. </param>
    Public Shared Sub RampToolPathFromTo(ByVal operation As Esprit.PartOperation,
                                         ByVal fromItem As Integer, ByVal toItem As Integer,
                                         ByVal totalIncrementalRampedDepth As Double)

        ' Ramp depth is applied along WorkPlaneMatrix.W of the operation.
        RampToolPathFromTo(operation.ToolPath, fromItem, toItem, totalIncrementalRampedDepth, operation.WorkPlaneMatrix.W)

    End Sub

    ''' <summary> Modifies the toolpath data so that the tool path is ramped
    '''   [from fromItem index, to, but not inclusive of toItem index]. </summary>
    ''' <param name="toolPath">                     IToolPath to be ramped [from the point where the tool
    '''                                             plunges into the work to the end of the toolpath at the
    '''                                             workplane specified by the output matrix. </param>
    ''' <param name="fromItem">                     Index for the toolpath item index from which to start ramping. </param>
    ''' <param name="toItem">                       Index of the first toolpath item that will not be changed. </param>
    ''' <param name="totalIncrementalRampedDepth">  Total output incremental ramped depth (a negative number,
    '''                                             specifying the total depth of the ramping. </param>
    ''' <param name="vector">                       ComVector specifying the direction of ramping. </param>
    ''' <remarks>
    '''   The workplane for the toolpath is specified by the Matrix parameter.
    '''
    '''   Because the sub is working with an IToolPath, toolPath.Close() is called before the method exits to save any
    '''   changes to the toolpath data.
    '''
    '''   The ramplength is the length of the geometric data from the start of the entry move into the work and to
    '''   the end of the toolpath at the specified toolpath index. During the Ramp operation, the tool issues a plunge move
    '''   when it is about 10% of the maximum end of the ramplength and thereafter steps down by 10% of the Engagement Stepdown
    '''   as long as the tool remains within the stepdown area (Engagement threshold, usually 90% of stepdown).
    '''   During the last step before the tool reaches the stepdown area, the ramping stops.
    '''
    '''   If a ramp option is selected (Plunge or ramp), the Esprit development team recommends that the operator use this
    '''   value when calculating ramped values for geometric elements whose ramping does not exceed the ramplength.
    '''
    '''   NOTE: Although recommended by Esprit, Ramping values should be allowed to vary from this (or end at the end of the
    '''         toolpath). Use of the toolpath data may be basis of comparison to find contiguous toolpath entities whose Z
    '''         values combine into a Z range, which is typically done to identify the potential depth range for a countouring
    '''         operation.
    '''
    ''' </remarks>
    Public Shared Sub RampToolPathFromTo(ByVal toolPath As Esprit.IToolPath,
                                         ByVal fromItem As Integer, ByVal toItem As Integer,
                                         ByVal totalIncrementalRampedDepth As Double, ByVal vector As IComVector)

        ' A reversed range is swapped and the depth negated, e.g. (10, 4, -2) is handled as
        ' (4, 10, 2).
        If fromItem > toItem Then
            RampToolPathFromTo(toolPath, toItem, fromItem, (-1 * totalIncrementalRampedDepth), vector)
        Else

            ' rampLength is the summed length of every bounded element from fromItem to toItem
            ' inclusive. A zero result leaves the tool path unchanged and keeps the division
            ' below from running.
            Dim rampLength As Double = ToolPathLengthFromTo(toolPath, fromItem, toItem)
            If Not rampLength = 0 Then

                Dim totalToolPathLength As Double = 0.0
                Dim element As ComGeoBounded = Nothing

                ' The copy runs from fromItem to the end of the path, so one ReplaceArray call
                ' writes back both the ramped range and the translated tail, with positions
                ' lining up from fromItem.
                Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath, fromItem)
                Dim offset As Integer = fromItem - 1  'toolPathItems(0) holds the item at fromItem

                'Process each item from the from index until the toItem - 1
                For i As Integer = fromItem - 1 To toItem - 1
                    ' Array position is i - offset, so this loop covers positions 0 to toItem
                    ' - fromItem. Those are items fromItem through toItem inclusive, the same
                    ' range ToolPathLengthFromTo measured for rampLength, so each bounded
                    ' element's share of the depth is its length over that same total.
                    With toolPathItems(i - offset)
                        ' Only bounded, non-rapid items are ramped. Rapid moves and items
                        ' without geometry keep their coordinates and add nothing to the
                        ' accumulated depth.
                        If ComGeometryUtilities.IsComGeoBounded(.data, element) AndAlso Not IsRapidType(toolPathItems(i - offset)) Then

                            'Create the incremented element before adding it back to the ToolPathItems collection:

                            'incrementalRampedDepth = (increment of depth based on the ratio of the current element.length to the total rampLength)
                            'totalRampedDepth + incrementalRampedDepth = new totalRampedDepth

                            Dim elementIncrementalZ As Double = totalIncrementalRampedDepth * element.Length / rampLength

                            ' Worked example: totalIncrementalRampedDepth -3, rampLength 12
                            ' and an element of length 2 give elementIncrementalZ -0.5. The
                            ' element's start moves by the depth reached so far, and its end
                            ' moves by that plus -0.5.
                            toolPathItems(i - offset).data = RampElement(element, totalToolPathLength, elementIncrementalZ, vector)

                            ' totalToolPathLength accumulates depth, not length. After
                            ' elements of length 2 and 4 in the example above it holds -0.5 +
                            ' -1 = -1.5, and the next element starts from that depth.
                            totalToolPathLength += elementIncrementalZ
                        End If
                    End With
                Next

                'Simply translate remaining entities (which start from the last point of the
                'element in the ToolPathItems collection):

                For i As Integer = toItem To (toolPath.Count - 1)
                    ' These positions run from toItem - fromItem + 1 to Count - fromItem, i.e.
                    ' every item after toItem. Each is shifted by the full depth reached at
                    ' the end of the range so it stays joined to the last ramped element.
                    With toolPathItems(i - offset)
                        If ComGeometryUtilities.IsComGeoBounded(.data, element) AndAlso Not IsRapidType(toolPathItems(i - offset)) Then
                            Dim translateVector As ComVector = ComGeometryUtilities.GetComVector(vector, totalToolPathLength)
                            .data = ManipulationUtilities.Translate(element, translateVector, False)
                        End If
                    End With
                Next

                'update the entire toolpath from startItem-1 to finish
                ReplaceArray(toolPath, toolPathItems, fromItem)
            End If
        End If
    End Sub  'RampToolPathFromTo

    ''' <summary> Returns the length of the toolpath from a given index to, and inclusive of, a second index. </summary>
    ''' <remarks>
    '''   ToolpathLength returns the length of the toolpath whether the current toolpath is ramped or not.
    ''' </remarks>
    Public Shared Function ToolPathLengthFromTo(ByVal toolPath As Esprit.IToolPath, ByVal fromItem As Integer, ByVal toItem As Integer) As Double

        ' The range is inclusive at both ends and is checked by GetItemCopyArray, which throws
        ' ArgumentOutOfRangeException outside 1 to Count. Every item whose data is
        ' ComGeoBounded counts, whatever its Type, so rapid moves inside the range add to the
        ' length.
        If fromItem > toItem Then
            ToolPathLengthFromTo = ToolPathLengthFromTo(toolPath, toItem, fromItem)
        Else

            'return the total length
            Return GetComGeoBoundedData(GetItemCopyArray(toolPath, fromItem, toItem)).
                Select(Function(item As ComGeoBounded) item.Length).Sum
        End If

    End Function  'ToolPathLengthFromTo

    ''' <summary> Returns a ramped geometric entity. Supports segment, arc and ellipse arc and toruis arc types. </summary>
    Private Shared Function RampElement(ByVal element As ComGeoBounded, ByVal currentIncrementalZ As Double,
                                        ByVal elementIncrementalZ As Double, ByVal vector As IComVector) As ComGeoBounded

        ' Segments are shifted point by point. Plain arcs are converted to a complex arc so
        ' they can carry a DeltaZ. Torus complex arcs and ellipse arcs add the increment to
        ' the DeltaZ they already have.
        Select Case element.Type

            Case geoElementType.geoElementSegment
                Dim segment As ComSegment = ComGeometryUtilities.CComSegment(element)
                With segment
                    .StartPoint = ComGeometryUtilities.GetComPoint(.StartPoint, vector, currentIncrementalZ)
                    .EndPoint = ComGeometryUtilities.GetComPoint(.EndPoint, vector, currentIncrementalZ + elementIncrementalZ)
                End With

            Case geoElementType.geoElementArc
                Dim complexArc As ComComplexArc = ComConversionUtilities.ConvertToComComplexArc(ComGeometryUtilities.CComArc(element))
                With complexArc
                    .CenterPoint = ComGeometryUtilities.GetComPoint(.CenterPoint, vector, currentIncrementalZ)
                    ' The converted arc's DeltaZ is set to the increment, not added to it.
                    .DeltaZ = elementIncrementalZ
                End With
                ' Only this case returns a new object; the other cases end at Return element.
                Return complexArc

            Case geoElementType.geoElementToruscomplexarc
                Dim complexArc As ComComplexArc = ComGeometryUtilities.CComComplexArc(element)
                With complexArc
                    .CenterPoint = ComGeometryUtilities.GetComPoint(.CenterPoint, vector, currentIncrementalZ)
                    .DeltaZ = .DeltaZ + elementIncrementalZ
                End With

            Case geoElementType.geoElementEllipseArc
                Dim ellipseArc As ComEllipseArc = ComGeometryUtilities.CComEllipseArc(element)
                With ellipseArc
                    .CenterPoint = ComGeometryUtilities.GetComPoint(.CenterPoint, vector, currentIncrementalZ)
                    .DeltaZ = .DeltaZ + elementIncrementalZ
                End With

        End Select

        ' Element types not listed above, such as points, come back with their coordinates
        ' unchanged.
        Return element

    End Function  'RampElement

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Other Methods "

    ''' <summary> Replaces a single item array in the toolpath. </summary>
    ''' <param name="toolpath">                 ToolPath object to modify. </param>
    ''' <param name="replacementToolPath">      Array of replacement ToolPathItems. </param>
    ''' <param name="startingIndex">            Optional index at which to start the replacement. Defaults to 1. </param>
    Public Shared Sub ReplaceArray(ByVal toolpath As Esprit.IToolPath,
                                   ByVal replacementToolPath As IEnumerable(Of Esprit.ToolPathItem), Optional ByVal startingIndex As Integer = 1)
        With toolpath
            ' ToArray turns any sequence into an array before it is handed to the tool path,
            ' so a lazy sequence is enumerated once here.
            .ReplaceArray(startingIndex, replacementToolPath.ToArray)
            .Close()
        End With
    End Sub

    ''' <summary> Adds a simple feed segment tool path item to a List of ToolPathItems. </summary>
    ''' <param name="toolPathItems">   The existing list of ToolPathItems to be added to.</param>
    ''' <param name="startPoint">   Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint">     Coordinate based on the existing operation toolpath data. The ToolPathItem.data object initialized to a
    '''                             ComSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    Public Shared Function TryAddFeedSegmentItem(ByVal toolPathItems As IList(Of Esprit.ToolPathItem),
                                                 ByVal startPoint As IComPoint, ByVal endPoint As IComPoint) As Boolean

        'Return True if successful, False if prevented.

        Dim returnItem As Esprit.ToolPathItem? = Nothing
        ' returnItem has a value only when the call returned True.
        If TryCreateFeedSegmentItem(startPoint, endPoint, returnItem) Then
            toolPathItems.Add(returnItem.Value)
            Return True
        End If
        Return False
    End Function

    ''' <summary> Adds a simple rapid segment tool path item to a List of ToolPathItems. </summary>
    ''' <param name="toolPathItems"> The existing list of ToolPathItems to be added to.</param>
    ''' <param name="startPoint">   Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint">     Coordinate based on the existing operation toolpath data. The ToolPathItem.data object initialized to a
    '''                             ComSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    Public Shared Function TryAddRapidSegmentItem(ByVal toolPathItems As IList(Of Esprit.ToolPathItem),
                                                  ByVal startPoint As IComPoint, ByVal endPoint As IComPoint) As Boolean

        'Return True if successful, False if prevented.

        Dim returnItem As Esprit.ToolPathItem? = Nothing
        If TryCreateRapidSegmentItem(startPoint, endPoint, returnItem) Then
            toolPathItems.Add(returnItem.Value)
            Return True
        End If
        Return False
    End Function

    Private Shared Function TryCreateSegmentItem(ByVal startPoint As IComPoint, ByVal endPoint As IComPoint,
                                                 ByVal segmentItemType As espToolPathItemType,
                                                 ByRef returnSegmentItem As Esprit.ToolPathItem?) As Boolean
        'Return True if successful, False if prevented.

        Dim segment As ComSegment = ComGeometryUtilities.GetComSegment(startPoint, endPoint)
        ' Segments whose length is within system tolerance are refused. returnSegmentItem is
        ' then left as it was, so callers that start it at Nothing see HasValue False.
        If (SystemToleranceProvider.WithinTolerance(segment.Length)) Then Return False
        ' AuxCode stays at its default of 0.
        returnSegmentItem = New Esprit.ToolPathItem() With {.ElementData = GetInitializedElementDataArray(), .data = segment, .Type = segmentItemType}
        Return True

    End Function  'TryCreateSegmentItem

    ''' <summary> Try to create a simple feed segment tool path item to a List of ToolPathItems. </summary>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data.
    ''' The ToolPathItem.data object initialized to a ComSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    ''' <param name="returnFeedSegmentItem"> Nullable (Of ToolPathItem) to receive the created item, if possible.
    '''   If .HasValue = True, Then the create item is returned to this argument; if .HasValue = False,
    '''   initialized to False. </param>
    ''' <returns>True if the item was created. </returns>
    ''' <remarks>
    '''   The ComSegment is not created if the start and end points are the same as or on the tolerance of
    '''   IDualDocument.Options.No3D (Default is 1E-4).
    '''
    ''' </remarks>
    Public Shared Function TryCreateFeedSegmentItem(ByVal startPoint As IComPoint, ByVal endPoint As IComPoint,
                                                    ByRef returnFeedSegmentItem As Esprit.ToolPathItem?) As Boolean
        'Return True if successful, False if prevented.
        Return TryCreateSegmentItem(startPoint, endPoint, espToolPathItemType.espSegment, returnFeedSegmentItem)
    End Function

    ''' <summary> Try to create a simple rapid segment tool path item to a List of ToolPathItems. </summary>
    ''' <param name="startPoint"> Coordinate based on the existing operation toolpath data. </param>
    ''' <param name="endPoint"> Coordinate based on the existing operation toolpath data.
    ''' The ToolPathItem.data object initialized to a ComSegment created from a new ComPoint(x1, y1, z1) to a new ComPoint(x2, y2, z2). </param>
    ''' <param name="returnRapidSegmentItem"> Nullable (Of ToolPathItem) to receive the created item, if possible.
    '''   If .HasValue = True, Then the create item is returned to this argument; if .HasValue = False,
    '''   initialized to False. </param>
    ''' <returns>True if the item was created. </returns>
    ''' <remarks>
    '''   The ComSegment is not created if the start and end points are the same as or on the tolerance of
    '''   IDualDocument.Options.No3D (Default is 1E-4).
    '''
    ''' </remarks>
    Public Shared Function TryCreateRapidSegmentItem(ByVal startPoint As IComPoint, ByVal endPoint As IComPoint,
                                                     ByRef returnRapidSegmentItem As Esprit.ToolPathItem?) As Boolean
        'Return True if successful, False if prevented.

        Return TryCreateSegmentItem(startPoint, endPoint, espToolPathItemType.espRapidMove, returnRapidSegmentItem)
    End Function

    ''' <summary> Try to return the first toolpath geometry entity that passes along the specified point
    '''   when the tool moves within that entity. </summary>
    ''' <param name="toolpath">                     Toolpath to be examined for an element containing the point. </param>
    ''' <param name="pointOn">                      Point to test. </param>
    ''' <param name="returnElement">                ComGeoBase object to receive the retrieved geometric element, if possible. </param>
    ''' <param name="returnToolPathItemIndex">      Optional (Byref) Integer to receive the index of the ToolPathItem retrieved. </param>
    ''' <param name="returnLengthAlongElement">     Optional (Byref) Double to receive the length along the retrieved element at
    '''                                             which the specified point is located, if possible. </param>
    ''' <param name="returnToolPathItem">           Optional (Byref) ToolPathItem to receive the item containing the requested element, if possible. </param>
    ''' <returns>True if the point is located along the retrieved element. </returns>
    Public Shared Function TryGetElementAlong(ByVal toolpath As Esprit.IToolPath, ByVal pointOn As IComPoint,
                                              ByRef returnElement As ComGeoBase,
                                              Optional ByRef returnToolPathItemIndex As Integer = Nothing,
                                              Optional ByRef returnLengthAlongElement As Double = Nothing,
                                              Optional ByRef returnToolPathItem As Esprit.ToolPathItem = Nothing) As Boolean

        'Return the first ComGeoBase find in the toolpath, starting from 0-based index in the array.

        Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolpath)

        ' The ByRef index walks zero-based array positions and becomes one-based only on
        ' success. After a False return, it and the other ByRef outputs hold whatever the last
        ' examined item left in them.
        For returnToolPathItemIndex = 0 To toolPathItems.Count - 1
            returnToolPathItem = toolPathItems(returnToolPathItemIndex)
            If returnToolPathItem.data IsNot Nothing Then
                returnElement = TryCast(returnToolPathItem.data, ComGeoBase)
                If returnElement Is Nothing Then Continue For
                Dim geoBounded As ComGeoBounded = TryCast(returnElement, ComGeoBounded)
                If Not geoBounded Is Nothing Then
                    ' The first bounded element containing the point wins, even if a later
                    ' element also contains it.
                    If Not ComGeometryUtilities.TryGetLengthAlong(geoBounded, pointOn, returnLengthAlongElement) Then Continue For
                    returnToolPathItemIndex += 1
                    Return True
                End If
                ' A point element matches only if it is the same as pointOn, and
                ' returnLengthAlongElement is left as it was.
                If returnElement.Type <> geoElementType.geoElementPoint OrElse
                   Not pointOn.IsSame(DirectCast(returnElement, IComPoint)) Then Continue For
                'Point does not have an altitude defined
                returnToolPathItemIndex += 1
                Return True
            End If

            ' A range item without data starts a separate scan. Its coordinates start the
            ' first segment, and each later range item ends one, with non-range items in
            ' between passed over. This scan decides the result, so the outer loop does not
            ' resume.
            If returnToolPathItem.Type = espToolPathItemType.espSegmentWithRange OrElse
               returnToolPathItem.Type = espToolPathItemType.espRapidMoveWithRange Then

                Dim tempSegment As ComGeoBounded
                Dim pointList(0 To 1) As IComPoint
                pointList(0) = ComGeometryUtilities.GetComPoint(
                                    returnToolPathItem.ElementData(0), returnToolPathItem.ElementData(1), returnToolPathItem.ElementData(2))

                For i As Integer = returnToolPathItemIndex + 1 To toolPathItems.Count - 1
                    returnToolPathItem = toolPathItems(i)
                    Select Case returnToolPathItem.Type
                        Case espToolPathItemType.espSegmentWithRange, espToolPathItemType.espRapidMoveWithRange
                            pointList(1) = ComGeometryUtilities.GetComPoint(
                                returnToolPathItem.ElementData(0), returnToolPathItem.ElementData(1), returnToolPathItem.ElementData(2))

                            'Starting from 0,0,0 (or initialized data), there is no data point value of an items
                            'if the ToolPathItem.Type is not a geometry type that defines it's end coordinates.

                            'The start point of the next item will be the end point of the current item.
                            tempSegment = ComGeometryUtilities.GetComSegment(pointList(0), pointList(1))

                            If ComGeometryUtilities.TryGetLengthAlong(tempSegment, pointOn, returnLengthAlongElement) Then
                                returnElement = tempSegment
                                ' i is zero-based, so i + 1 is the one-based index of the item
                                ' holding the segment's end point; a segment ending at
                                ' position 5 returns 6.
                                returnToolPathItemIndex = i + 1
                                Return True
                            End If
                            pointList(0) = pointList(1)
                        Case Else
                    End Select
                Next

                Return False  'point was not found on this toolpath
            End If
        Next

        Return False

    End Function

    ''' <summary> Try to return the first toolpath geometry entity that passes along the last specified point
    '''   when the tool moves along the element multiple times between adjacent elements, starting with the
    '''   startIndex value, and then working outwards toward the limits of the toolpath. </summary>
    ''' <param name="toolPath">                     Toolpath to be examined for an element containing the point. </param>
    ''' <param name="pointOn">                      Point to test. </param>
    ''' <param name="startIndex">                   One-based ToolPathItem index from which to start the search. </param>
    ''' <param name="returnElement">                ComGeoBase object to receive the retrieved reference geometric element, if possible. </param>
    ''' <param name="returnToolPathItemIndex">      Optional (Byref) Integer array to receive the index of the ToolPathItems retrieved. </param>
    ''' <param name="returnLengthAlongElement">     Optional (Byref) Double to receive the length along the retrieved element at
    '''                                             which the specified point is located, if possible. </param>
    ''' <param name="returnToolPathItem">            Optional (Byref) ToolPathItem array to receive the item array containing
    '''                                             the element array containing the requested element array, if possible. </param>
    ''' <returns>True if the element is retrieved. </returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function TryGetElementAlong5x(ByVal toolPath As Esprit.IToolPath,
                                                ByVal pointOn As IComPoint, ByVal startIndex As Integer,
                                                ByRef returnElement As ComGeoBase,
                                                Optional ByRef returnToolPathItemIndex() As Integer = Nothing,
                                                Optional ByRef returnLengthAlongElement As Double = Nothing,
                                                Optional ByRef returnToolPathItem() As Esprit.ToolPathItem = Nothing) As Boolean

        Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath)
        ' This is an ascending search from startIndex to the last item.
        Return TryGetElementAlong5x(toolPathItems, pointOn, startIndex, toolPathItems.Count, 1,
                                    returnElement, returnToolPathItemIndex, returnLengthAlongElement, returnToolPathItem)

    End Function

    ''' <summary> Try to return the first toolpath geometry entity that passes along the last specified point
    '''   when the tool moves along the element multiple times between adjacent elements, starting with the
    '''   startIndex value, and then working outwards toward the limits of the toolpath. </summary>
    ''' <param name="toolPath">                     Toolpath to be examined for an element containing the point. </param>
    ''' <param name="pointOn">                      Point to test. </param>
    ''' <param name="startIndex">                   One-based ToolPathItem index from which to start the search. </param>
    ''' <param name="returnElement">                ComGeoBase object to receive the retrieved reference geometric element, if possible. </param>
    ''' <param name="returnToolPathItemIndex">      Optional (Byref) Integer array to receive the index of the ToolPathItems retrieved. </param>
    ''' <param name="returnLengthAlongElement">     Optional (Byref) Double to receive the length along the retrieved element at
    '''                                             which the specified point is located, if possible. </param>
    ''' <param name="returnToolPathItem">           Optional (Byref) ToolPathItem array to receive the item array containing
    '''                                             the element array containing the requested element array, if possible. </param>
    ''' <returns>True if the element is retrieved. </returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function TryGetElementAlong5x(ByVal toolPath As Esprit.IToolPath, ByVal pointOn As IComPoint, ByVal startIndex As Integer,
                                                ByRef returnElement As ComGeoBase, ByVal descendingOrder As Boolean,
                                                Optional ByRef returnToolPathItemIndex() As Integer = Nothing,
                                                Optional ByRef returnLengthAlongElement As Double = Nothing,
                                                Optional ByRef returnToolPathItem() As Esprit.ToolPathItem = Nothing) As Boolean

        Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath)
        If Not descendingOrder Then
            TryGetElementAlong5x = TryGetElementAlong5x(toolPathItems, pointOn, startIndex, toolPathItems.Count, 1,
                                                        returnElement, returnToolPathItemIndex, returnLengthAlongElement, returnToolPathItem)
        Else
            ' A descending search runs from startIndex down to the first item. Both result
            ' arrays are then reversed so they read in path order.
            TryGetElementAlong5x = TryGetElementAlong5x(toolPathItems, pointOn, startIndex, 1, -1,
                                                        returnElement, returnToolPathItemIndex, returnLengthAlongElement, returnToolPathItem)
            'Fix the order of the ToolActionItems. Only required with the descending order option
            If returnToolPathItemIndex IsNot Nothing Then returnToolPathItemIndex = returnToolPathItemIndex.Reverse.ToArray
            returnToolPathItem = returnToolPathItem.Reverse.ToArray
        End If
    End Function

    Private Shared Function TryGetElementAlong5x(ByVal toolPathItems As IEnumerable(Of Esprit.ToolPathItem),
                                                ByVal pointOn As IComPoint, ByVal startIndex As Integer, ByVal endIndex As Integer,
                                                ByVal stepValue As Integer,
                                                ByRef returnElement As ComGeoBase,
                                                Optional ByRef returnToolPathItemIndex() As Integer = Nothing,
                                                Optional ByRef returnLengthAlongElement As Double = Nothing,
                                                Optional ByRef returnToolPathItem() As Esprit.ToolPathItem = Nothing) As Boolean
        Const LowerIndex As Integer = 0
        Const UpperIndex As Integer = 1

        Dim previousPoint(LowerIndex To UpperIndex) As IComPoint
        Dim currentPoint(LowerIndex To UpperIndex) As IComPoint
        Dim index(LowerIndex To UpperIndex) As Integer

        Dim tempSegment As ComGeoBounded

        returnToolPathItem = New Esprit.ToolPathItem() {New Esprit.ToolPathItem(), New Esprit.ToolPathItem()}
        ' startIndex is one-based. index(LowerIndex) holds the zero-based position and
        ' advances by the same step as i, so the two stay equal until Exit For.
        index(LowerIndex) = startIndex - 1
        Dim lastIndex As Integer = endIndex - 1
        For i As Integer = index(LowerIndex) To lastIndex Step stepValue
            returnToolPathItem(LowerIndex) = toolPathItems(index(LowerIndex))
            With returnToolPathItem(LowerIndex)
                Select Case .Type
                    Case espToolPathItemType.espSegmentWithRange, espToolPathItemType.espRapidMoveWithRange
                        previousPoint(LowerIndex) = ComGeometryUtilities.GetComPoint(
                            .ElementData(0), .ElementData(1), .ElementData(2))
                        ' Exit For leaves index(LowerIndex) on the first range item found in
                        ' the search direction.
                        Exit For
                    Case Else
                End Select
                index(LowerIndex) += stepValue
            End With
        Next
        ' No range item from startIndex onward means no segment can be built.
        If previousPoint(LowerIndex) Is Nothing Then Return False  'no useful toolpath data

        ' The second search starts one step past the first range item.
        index(UpperIndex) = index(LowerIndex) + stepValue
        lastIndex = endIndex - 1
        For i As Integer = index(UpperIndex) To lastIndex Step stepValue
            returnToolPathItem(UpperIndex) = toolPathItems(index(UpperIndex))
            With returnToolPathItem(UpperIndex)
                Select Case .Type
                    Case espToolPathItemType.espSegmentWithRange, espToolPathItemType.espRapidMoveWithRange
                        currentPoint(UpperIndex) = ComGeometryUtilities.GetComPoint(
                            .ElementData(0), .ElementData(1), .ElementData(2))
                        ' The segment runs from the earlier point in search order to the later
                        ' one, so in descending order it points toward the start of the path.
                        tempSegment = ComGeometryUtilities.GetComSegment(previousPoint(LowerIndex), currentPoint(UpperIndex))

                        If ComGeometryUtilities.TryGetLengthAlong(tempSegment, pointOn, returnLengthAlongElement) Then
                            'if these are not type segment or rapid move, no point will be snapped:
                            returnElement = tempSegment
                            ' Both indexes are one-based and in search order: positions 2 and
                            ' 4 give {3, 5} when ascending. Descending, positions 4 and 2 give
                            ' {5, 3}, which the public overload reverses.
                            returnToolPathItemIndex = New Integer() {index(LowerIndex) + 1, index(UpperIndex) + 1}
                            Return True
                        Else
                            ' On a miss the window slides forward, and the end point becomes
                            ' the start of the next candidate segment.
                            previousPoint(LowerIndex) = currentPoint(UpperIndex)
                            index(LowerIndex) = index(UpperIndex)
                            returnToolPathItem(LowerIndex) = returnToolPathItem(UpperIndex)
                        End If

                    Case Else
                        'For Each item type other than segment or rapid move, no point is snapped
                End Select
                'next toolpath item
                index(UpperIndex) += stepValue

            End With
        Next
        Return False
    End Function

    ''' <summary> Try to get the next point in an un-limited 5X toolpath starting with
    '''   the item in the array corresponding to the startIndex. </summary>
    ''' <param name="toolPath">                     Toolpath for which to return the next ComPoint. </param>
    ''' <param name="startIndex">                   One-based index of the ToolPathItem from which to begin the search. </param>
    ''' <param name="returnPoint">                  IComPoint to receive the retrieved point object, if possible. </param>
    ''' <param name="returnToolPathItemIndex">      Optional (Byref) Integer to receive the index of the ToolPathItem retrieved, if possible. </param>
    ''' <param name="returnToolPathItem">           Optional (Byref) ToolPathItem to receive the item containing the requested point object on success. </param>
    Public Shared Function TryGetNextPoint5x(ByVal toolPath As Esprit.IToolPath,
                                             ByVal startIndex As Integer, ByRef returnPoint As IComPoint,
                                             Optional ByRef returnToolPathItemIndex As Integer = Nothing,
                                             Optional ByRef returnToolPathItem As Esprit.ToolPathItem = Nothing) As Boolean
        ' The copy starts at startIndex, so position 0 is item startIndex. startIndex must lie
        ' between 1 and Count, since no range check is made on this path.
        Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArrayPrivate(toolPath, startIndex, GetToolPathCount(toolPath))
        For i As Integer = 0 To toolPathItems.Count - 1
            returnToolPathItem = toolPathItems(i)
            Select Case returnToolPathItem.Type
                Case espToolPathItemType.espSegmentWithRange, espToolPathItemType.espRapidMoveWithRange
                    returnPoint = ComGeometryUtilities.GetComPoint(
                        returnToolPathItem.ElementData(0), returnToolPathItem.ElementData(1), returnToolPathItem.ElementData(2))
                    ' Worked example: startIndex 7 and a match at position 2 give index 9.
                    returnToolPathItemIndex = i + startIndex
                    Return True
                Case Else
            End Select
        Next
        ' On False, returnToolPathItem holds the last item examined and returnPoint is
        ' untouched.
        Return False
    End Function

    ''' <summary> Returns the next ComPoint from a 5X toolpath object, if any, or the
    '''   previous ComPoint if no point exists at or after the specified StartIndex value. </summary>
    ''' <param name="toolPath">                     The toolPath for which to return the next item's point
    '''                                             object. </param>
    ''' <param name="startIndex">                   The ToolPathItem index from which to start the search. </param>
    ''' <param name="returnPoint">                  IComPoint to receive the retrieved point object, if possible. </param>
    ''' <param name="descendingOrder">              True to specify the search direction from the startIndex
    '''                                             toward the start of the toolpath. Default = False:
    '''                                             search from the startIndex toward the end of the toolpath. </param>
    ''' <param name="returnToolPathItemIndex">      Optional (Byref) Integer to receive the index of the ToolPathItem retrieved, if possible. </param>
    ''' <param name="returnToolPathItem">           Optional (Byref) ToolPathItem to receive the item containing the requested point object on success. </param>
    Public Shared Function TryGetNextPoint5x(ByVal toolPath As Esprit.IToolPath, ByVal startIndex As Integer,
                                             ByRef returnPoint As IComPoint, ByVal descendingOrder As Boolean,
                                             Optional ByRef returnToolPathItemIndex As Integer = Nothing,
                                             Optional ByRef returnToolPathItem As Esprit.ToolPathItem = Nothing) As Boolean
        If Not descendingOrder Then
            Return TryGetNextPoint5x(toolPath, startIndex, returnPoint, returnToolPathItemIndex, returnToolPathItem)
        Else
            ' Items 1 through startIndex inclusive are copied. startIndex is range-checked
            ' there, so an out-of-range value throws ArgumentOutOfRangeException.
            Dim toolPathItems() As Esprit.ToolPathItem = GetItemCopyArray(toolPath, 1, startIndex)
            For i As Integer = toolPathItems.Count - 1 To 0 Step -1
                returnToolPathItem = toolPathItems(i)
                Select Case returnToolPathItem.Type
                    Case espToolPathItemType.espSegmentWithRange, espToolPathItemType.espRapidMoveWithRange
                        returnPoint = ComGeometryUtilities.GetComPoint(
                            returnToolPathItem.ElementData(0), returnToolPathItem.ElementData(1), returnToolPathItem.ElementData(2))
                        ' The array starts at item 1, so position i is item i + 1.
                        returnToolPathItemIndex = i + 1
                        Return True
                    Case Else
                End Select
            Next
        End If
        Return False
    End Function

#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Get/Set/Try Properties "


#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
#Region " Overrides "


#End Region
    '--------------------------------------------------------------------------------------------------------------------------------
End Class
