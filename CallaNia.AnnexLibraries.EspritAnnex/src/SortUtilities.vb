' Reorders the points of a point-profile feature, or the sequence of part operations, by handing
' (token, X, Y) sort items to a shared EspritSort.SortUtility and applying the order it returns.
' Each public sort follows the same path. GetSortItems builds the items: a point's 1-based index
' or an operation's key becomes the token, and X and Y are global, or local to the plane when it
' is not parallel to the global axes. SortUtility then reorders the array in place, and the same
' array is read back. Finally Reorder, ReorderNew or ReorderOperations maps the tokens back to
' points or operations.
Imports System.Math
Imports System.Reflection

Public Class SortUtilities

#Region " Fields "

  ''' <summary>
  ''' Backing field for the lazily created sort engine, shared by every caller of this class.
  ''' </summary>
  Private Shared _SortUtility As EspritSort.SortUtility

#End Region

#Region " Properties "

  ''' <summary>
  ''' Creates the sort engine on first use and returns the same instance afterwards; nothing here
  ''' guards against two threads creating it at once.
  ''' </summary>
  Public Shared ReadOnly Property SortUtility As EspritSort.SortUtility
    Get
      If _SortUtility Is Nothing Then
        _SortUtility = New EspritSort.SortUtility
      End If
      Return _SortUtility
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Builds an item from the point's global X and Y, setting the fields of the function's implicit
  ''' return value directly; Z is dropped, so points differing only in Z sort as coincident.
  ''' </summary>
  Public Shared Function GetSortItem(ByVal token As Integer, ByVal point As EspritGeometryBase.IComPoint) As EspritSort.PointProfileSortItem
    GetSortItem.Token = token
    GetSortItem.X = point.X
    GetSortItem.Y = point.Y
  End Function

  ''' <summary>
  ''' Same as the global overload, but X and Y are the point's coordinates measured in the given
  ''' plane, so sorting happens in that plane's own 2D frame.
  ''' </summary>
  Public Shared Function GetSortItem(ByVal token As Integer, ByVal point As EspritGeometryBase.IComPoint, ByVal plane As Esprit.Plane) _
  As EspritSort.PointProfileSortItem
    GetSortItem.Token = token
    GetSortItem.X = PlaneUtilities.LocalX(point, plane)
    GetSortItem.Y = PlaneUtilities.LocalY(point, plane)
  End Function

  ''' <summary>Gets a list of sort items from a point profile feature.</summary>
  Public Shared Function GetSortItems(ByVal featurePtop As Esprit.FeaturePtop) As List(Of EspritSort.PointProfileSortItem)
    ' The list is empty when the feature has no points, and the loops below are then skipped.
    GetSortItems = New List(Of EspritSort.PointProfileSortItem)
    With featurePtop
      ' The plane check is made once for the whole feature, so all items share one coordinate
      ' frame; mixing frames would make distances and directions meaningless to the sort engine.
      If PlaneUtilities.IsParallelToXYZ(.Plane) Then
        Dim ptopPointCount As Integer = .Count, index As Integer
        Do While index < ptopPointCount
          ' Incrementing before use makes tokens run from 1 to Count, matching the feature's
          ' 1-based indexer that Reorder and ReorderNew use to look the points up again.
          index += 1
          Dim point As EspritGeometryBase.IComPoint = CType(featurePtop(index), EspritGeometryBase.IComPoint)
          GetSortItems.Add(GetSortItem(index, point))
        Loop
      Else
        Dim ptopPointCount As Integer = .Count, index As Integer
        Do While index < ptopPointCount
          index += 1
          Dim point As EspritGeometryBase.IComPoint = CType(featurePtop(index), EspritGeometryBase.IComPoint)
          GetSortItems.Add(GetSortItem(index, point, .Plane))
        Loop
      End If
    End With
  End Function

  ''' <summary>Gets a list of sort items from the start points of part operations.</summary>
  Public Shared Function GetSortItems(ByVal operations As IEnumerable(Of Esprit.PartOperation)) As List(Of EspritSort.PointProfileSortItem)
    ' Each token is the operation's Key converted to Integer, which ReorderOperations later turns
    ' back into a string to find the operation again.
    GetSortItems = New List(Of EspritSort.PointProfileSortItem)
    With GetSortItems
      For Each operation As Esprit.PartOperation In operations
        Dim point As EspritGeometry.ComPoint = ToolPathUtilities.GetOperationStartPoint(operation.ToolPath, 0)
        ' Operations without a start point are skipped, so the result may hold fewer items than
        ' operations, and those operations take no part in the new order.
        If point IsNot Nothing Then .Add(GetSortItem(CInt(operation.Key), point))
      Next
    End With
  End Function

  ''' <summary>
  ''' Variant of the operation overload that measures start points in the given plane; callers
  ''' choose it only when the plane is not parallel to the global axes.
  ''' </summary>
  Private Shared Function GetSortItems(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal plane As Esprit.Plane) _
  As List(Of EspritSort.PointProfileSortItem)
    GetSortItems = New List(Of EspritSort.PointProfileSortItem)
    With GetSortItems
      For Each operation As Esprit.PartOperation In operations
        Dim point As EspritGeometry.ComPoint = ToolPathUtilities.GetOperationStartPoint(operation.ToolPath, 0)
        If point IsNot Nothing Then .Add(GetSortItem(CInt(operation.Key), point, plane))
      Next
    End With
  End Function

  ''' <summary>
  ''' Rewrites the feature in place and returns that same object. Sorted points are first appended
  ''' after the originals, so the tokens still index the untouched originals while appending. Then
  ''' the originals, positions 1 to count, are removed from the highest index down, so each removal
  ''' leaves the lower indices unchanged. Example: points A, B, C with sorted tokens 3, 1, 2 give A,
  ''' B, C, C, A, B, and removing 3, 2, 1 leaves C, A, B.
  ''' </summary>
  Private Shared Function Reorder(ByVal featurePtop As Esprit.FeaturePtop, ByVal sortedItems As IEnumerable(Of EspritSort.PointProfileSortItem)) As Esprit.FeaturePtop
    With featurePtop
      Dim count As Integer = .Count
      For Each item As EspritSort.PointProfileSortItem In sortedItems
        .Add(featurePtop(item.Token))
      Next
      For index As Integer = count To 1 Step -1
        .Remove(index)
      Next
    End With
    Return featurePtop
  End Function

  ''' <summary>
  ''' Leaves the original feature unchanged and builds a new one in the same document, so
  ''' sortedItems must hold at least one item. The new feature is created from the first sorted
  ''' point, and the remaining points are added in order.
  ''' </summary>
  Private Shared Function ReorderNew(ByVal featurePtop As Esprit.FeaturePtop, ByVal sortedItems As IEnumerable(Of EspritSort.PointProfileSortItem)) As Esprit.FeaturePtop
    Dim newPtop As Esprit.FeaturePtop
    With featurePtop
      newPtop = .Document.FeaturePtops.Add(CType(featurePtop(sortedItems(0).Token), Esprit.Point))
      For index As Integer = 1 To sortedItems.Count - 1
        newPtop.Add(featurePtop(sortedItems(index).Token))
      Next
    End With
    ' Carries the original's machining attributes over so the copy can be machined like the
    ' original.
    FeatureUtilities.CopyMachiningAttributes(featurePtop, newPtop)
    Return newPtop
  End Function

  ''' <summary>
  ''' An index that is missing or outside 1 to the current operation count falls back to the same
  ''' call as no index, at .Count with False. Example: with 5 operations, an index of 0 or 9 behaves
  ''' like Nothing, while 3 is passed through with True.
  ''' </summary>
  Private Shared Sub ReorderOperations(ByVal newOperationOrder As Array, Optional ByVal insertionIndex As Integer? = Nothing)
    With EspritManager.PartOperations
      If Not insertionIndex.HasValue OrElse insertionIndex > .Count OrElse insertionIndex < 1 Then
        .Reorder(newOperationOrder, .Count, False)
      Else
        .Reorder(newOperationOrder, insertionIndex.Value, True)
      End If
    End With
  End Sub

  ''' <summary>
  ''' Maps each sorted token back to its operation through the token's string form. A token with no
  ''' matching operation is dropped without error, and the reorder call is made only if at least one
  ''' operation was found.
  ''' </summary>
  Private Shared Sub ReorderOperations(ByVal sortedItems As IEnumerable(Of EspritSort.PointProfileSortItem), Optional ByVal insertionIndex As Integer? = Nothing)
    Dim newOrder As New List(Of Esprit.PartOperation)
    Dim operation As Esprit.PartOperation = Nothing
    For index As Integer = 0 To sortedItems.Count - 1
      If GraphicsCollectionUtilities.PartOperationExists(CStr(sortedItems(index).Token), operation) Then newOrder.Add(operation)
    Next
    If newOrder.Any Then ReorderOperations(newOrder.ToArray, insertionIndex)
    newOrder = Nothing
  End Sub

#Region " Minimal distance "

  ''' <summary>Sort drill points profile (minimal distance).</summary>
  Public Shared Function SortMinimalDistance(ByVal featurePtop As Esprit.FeaturePtop, _
  Optional ByVal createCopy As Boolean = False) _
  As Esprit.FeaturePtop
    ' SortUtility reorders the array in place, which is why the same array is cast and read back
    ' after the call.
    Dim sortItems As Array = GetSortItems(featurePtop).ToArray
    ' Missing.Value stands in for the engine's optional second argument, so it is left at its
    ' default.
    SortUtility.MinimalDistance(sortItems, Missing.Value)
    ' By default the feature itself is rewritten; with createCopy a new sorted feature is returned
    ' and the input keeps its order.
    If Not createCopy Then
      Return Reorder(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    Else
      Return ReorderNew(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    End If
  End Function

  Public Shared Sub SortMinimalDistance(ByVal operations As IEnumerable(Of Esprit.PartOperation), _
  Optional ByVal insertionIndex As Integer? = Nothing)
    ' An empty sequence leaves the operation order untouched; Any may enumerate the sequence once
    ' before GetSortItems enumerates it again.
    If operations.Any Then
      Dim sortItems As Array = GetSortItems(operations).ToArray
      SortUtility.MinimalDistance(sortItems, Missing.Value)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Sub SortMinimalDistance(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal plane As Esprit.Plane, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' A plane parallel to the global axes uses global X and Y, and any other plane uses local
      ' coordinates, so the order follows the layout as seen in that plane.
      Dim sortItems As Array = If(PlaneUtilities.IsParallelToXYZ(plane), GetSortItems(operations).ToArray, GetSortItems(operations, plane).ToArray)
      SortUtility.MinimalDistance(sortItems, Missing.Value)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

#End Region

#Region " Coordinate "

  ''' <summary>Sort drill points profile (X/Y ascending/descending).</summary>
  Public Shared Function SortByCoordinate(ByVal featurePtop As Esprit.FeaturePtop, _
  ByVal byX As Boolean, ByVal ascending As Boolean, _
  Optional ByVal createCopy As Boolean = False) _
  As Esprit.FeaturePtop
    Dim sortItems As Array = GetSortItems(featurePtop).ToArray
    ' byX selects the coordinate compared and ascending the direction; both are passed through
    ' unchanged.
    SortUtility.ByCoordinate(sortItems, byX, ascending)
    If Not createCopy Then
      Return Reorder(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    Else
      Return ReorderNew(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    End If
  End Function

  Public Shared Sub SortByCoordinate(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal byX As Boolean, ByVal ascending As Boolean, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' Always uses global X and Y; use the plane overload when the operations lie in a tilted
      ' plane.
      Dim sortItems As Array = GetSortItems(operations).ToArray
      SortUtility.ByCoordinate(sortItems, byX, ascending)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Sub SortByCoordinate(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal byX As Boolean, ByVal ascending As Boolean, ByVal plane As Esprit.Plane, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' The coordinate chosen by byX is the plane's local X or Y whenever the plane is not
      ' parallel to the global axes.
      Dim sortItems As Array = If(PlaneUtilities.IsParallelToXYZ(plane), GetSortItems(operations).ToArray, GetSortItems(operations, plane).ToArray)
      SortUtility.ByCoordinate(sortItems, byX, ascending)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

#End Region

#Region " Spiral "

  Public Shared Function SortSpiral(ByVal featurePtop As Esprit.FeaturePtop, ByVal centerPoint As Esprit.Point, ByVal radialBandWidth As Double, _
  Optional ByVal startAngle As Double = 0, Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwise, _
  Optional ByVal createCopy As Boolean = False) _
  As Esprit.FeaturePtop
    ' A zero or negative band width is rejected before any sort items are built, so the feature is
    ' not touched on invalid input.
    If radialBandWidth <= 0 Then Throw New ArgumentException("radialBandWidth must be greater than zero.", "radialBandWidth")
    Dim sortItems As Array = GetSortItems(featurePtop).ToArray
    ' The center uses the same coordinates as the sort items: global X and Y when the feature
    ' plane is parallel to the global axes, and the plane's local coordinates otherwise.
    Dim isGlobal As Boolean = PlaneUtilities.IsParallelToXYZ(featurePtop.Plane)
    ' The center is converted into the same frame as the sort items; a center in the wrong frame
    ' would shift every point's radius and angle.
    Dim centerX As Double = If(isGlobal, centerPoint.X, PlaneUtilities.LocalX(centerPoint, featurePtop.Plane))
    Dim centerY As Double = If(isGlobal, centerPoint.Y, PlaneUtilities.LocalY(centerPoint, featurePtop.Plane))
    ' The direction enum becomes a Boolean: true only for clockwise, so any other value sorts
    ' counterclockwise.
    SortUtility.Spiral(sortItems, centerX, centerY, radialBandWidth, startAngle, direction = EspritConstants.espClockDirection.espClockwise)
    If Not createCopy Then
      Return Reorder(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    Else
      Return ReorderNew(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    End If
  End Function

  Public Shared Sub SortSpiral(ByVal operations As IEnumerable(Of Esprit.PartOperation), _
  ByVal centerPoint As Esprit.Point, ByVal radialBandWidth As Double, _
  Optional ByVal startAngle As Double = 0, Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwise, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    ' Uses the center's global X and Y directly, which matches the global sort items built by the
    ' plane-less overload.
    SortSpiral(operations, centerPoint.X, centerPoint.Y, radialBandWidth, startAngle, direction, insertionIndex)
  End Sub

  Public Shared Sub SortSpiral(ByVal operations As IEnumerable(Of Esprit.PartOperation), _
  ByVal centerPoint As Esprit.Point, ByVal radialBandWidth As Double, ByVal plane As Esprit.Plane, _
  Optional ByVal startAngle As Double = 0, Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwise, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    ' Converts the center into the plane's local frame, then defers to the local-center overload,
    ' which decides between global and local sorting.
    SortSpiral(operations, PlaneUtilities.LocalX(centerPoint, plane), PlaneUtilities.LocalY(centerPoint, plane), radialBandWidth, plane, startAngle, direction, insertionIndex)
  End Sub

  Public Shared Sub SortSpiral(ByVal operations As IEnumerable(Of Esprit.PartOperation), _
  ByVal globalCenterX As Double, ByVal globalCenterY As Double, ByVal radialBandWidth As Double, _
  Optional ByVal startAngle As Double = 0, Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwise, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    ' Both center coordinates are taken as global, matching the items built from global start
    ' points.
    If operations.Any Then
      Dim sortItems As Array = GetSortItems(operations).ToArray
      SortUtility.Spiral(sortItems, globalCenterX, globalCenterY, radialBandWidth, startAngle, direction = EspritConstants.espClockDirection.espClockwise)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Sub SortSpiral(ByVal operations As IEnumerable(Of Esprit.PartOperation), _
  ByVal localCenterX As Double, ByVal localCenterY As Double, ByVal radialBandWidth As Double, ByVal plane As Esprit.Plane, _
  Optional ByVal startAngle As Double = 0, Optional ByVal direction As EspritConstants.espClockDirection = EspritConstants.espClockDirection.espClockwise, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' A plane parallel to the global axes sorts on global X and Y, so the local center is then
      ' expressed in global X and Y too.
      If PlaneUtilities.IsParallelToXYZ(plane) Then
        ' Converts the local center back to global: origin plus localX times the U axis plus
        ' localY times the V axis. Example: origin (10, 5), U (1, 0), V (0, 1) and local center
        ' (2, 3) give global (12, 8). With U (0, 1) and V (-1, 0), the same center gives X = 10 +
        ' 0 - 3 = 7 and Y = 5 + 2 + 0 = 7.
        SortSpiral(operations, plane.X + (localCenterX * plane.Ux) + (localCenterY * plane.Vx), plane.Y + (localCenterX * plane.Uy) + (localCenterY * plane.Vy), radialBandWidth, startAngle, direction, insertionIndex)
        ' Returning here prevents a second sort, since the global overload has already reordered
        ' the operations.
        Return
      End If
      ' From here the plane is tilted, so the items and the given center share the plane's local
      ' frame.
      Dim sortItems As Array = GetSortItems(operations, plane).ToArray
      SortUtility.Spiral(sortItems, localCenterX, localCenterY, radialBandWidth, startAngle, direction = EspritConstants.espClockDirection.espClockwise)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

#End Region

#Region " Zig / Zag "

  Public Shared Function SortZigZag(ByVal featurePtop As Esprit.FeaturePtop, ByVal stepOver As Double, ByVal primaryAngle As Double, ByVal secondaryAngle As Double, _
  Optional ByVal createCopy As Boolean = False) _
  As Esprit.FeaturePtop
    Dim sortItems As Array = GetSortItems(featurePtop).ToArray
    ' Angles are in radians, as System.Math Cos and Sin expect, and become unit direction vectors
    ' in the sort items' frame. Example: 0 gives (1, 0) and Pi / 2 gives about (0, 1).
    Dim primaryXComponent As Double = Cos(primaryAngle), primaryYComponent As Double = Sin(primaryAngle)
    Dim secondaryXComponent As Double = Cos(secondaryAngle), secondaryYComponent As Double = Sin(secondaryAngle)
    ' stepOver and both direction vectors are passed unchanged; no check here rejects a zero
    ' stepOver or parallel angles.
    SortUtility.ZigZagVector(sortItems, stepOver, primaryXComponent, primaryYComponent, secondaryXComponent, secondaryYComponent)
    If Not createCopy Then
      Return Reorder(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    Else
      Return ReorderNew(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    End If
  End Function

  Public Shared Sub SortZigZag(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal stepOver As Double, ByVal primaryAngle As Double, ByVal secondaryAngle As Double, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      Dim sortItems As Array = GetSortItems(operations).ToArray
      ' The vectors are in global X and Y, because this overload always sorts on global start
      ' points.
      Dim primaryXComponent As Double = Cos(primaryAngle), primaryYComponent As Double = Sin(primaryAngle)
      Dim secondaryXComponent As Double = Cos(secondaryAngle), secondaryYComponent As Double = Sin(secondaryAngle)
      SortUtility.ZigZagVector(sortItems, stepOver, primaryXComponent, primaryYComponent, secondaryXComponent, secondaryYComponent)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Sub SortZigZag(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal stepOver As Double, ByVal primaryAngle As Double, ByVal secondaryAngle As Double, ByVal plane As Esprit.Plane, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' In a tilted plane the angles are measured from the plane's local X axis, because the items
      ' are in local coordinates.
      Dim sortItems As Array = If(PlaneUtilities.IsParallelToXYZ(plane), GetSortItems(operations).ToArray, GetSortItems(operations, plane).ToArray)
      Dim primaryXComponent As Double = Cos(primaryAngle), primaryYComponent As Double = Sin(primaryAngle)
      Dim secondaryXComponent As Double = Cos(secondaryAngle), secondaryYComponent As Double = Sin(secondaryAngle)
      SortUtility.ZigZagVector(sortItems, stepOver, primaryXComponent, primaryYComponent, secondaryXComponent, secondaryYComponent)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Function SortZigZagHorizontal(ByVal featurePtop As Esprit.FeaturePtop, ByVal stepOver As Double, ByVal startCorner As EspritSort.espZigZagSortStartCorner, _
  Optional ByVal createCopy As Boolean = False) _
  As Esprit.FeaturePtop
    Dim sortItems As Array = GetSortItems(featurePtop).ToArray
    ' The start corner enum goes straight to the engine and is not interpreted here.
    SortUtility.ZigZagHorizontal(sortItems, stepOver, startCorner)
    If Not createCopy Then
      Return Reorder(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    Else
      Return ReorderNew(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    End If
  End Function

  Public Shared Sub SortZigZagHorizontal(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal stepOver As Double, ByVal startCorner As EspritSort.espZigZagSortStartCorner, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' Horizontal means along global X here, since the items use global coordinates.
      Dim sortItems As Array = GetSortItems(operations).ToArray
      SortUtility.ZigZagHorizontal(sortItems, stepOver, startCorner)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Sub SortZigZagHorizontal(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal stepOver As Double, ByVal startCorner As EspritSort.espZigZagSortStartCorner, ByVal plane As Esprit.Plane, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' In a tilted plane, horizontal follows the plane's local X axis rather than global X.
      Dim sortItems As Array = If(PlaneUtilities.IsParallelToXYZ(plane), GetSortItems(operations).ToArray, GetSortItems(operations, plane).ToArray)
      SortUtility.ZigZagHorizontal(sortItems, stepOver, startCorner)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Function SortZigZagVertical(ByVal featurePtop As Esprit.FeaturePtop, ByVal stepOver As Double, ByVal startCorner As EspritSort.espZigZagSortStartCorner, _
  Optional ByVal createCopy As Boolean = False) _
  As Esprit.FeaturePtop
    Dim sortItems As Array = GetSortItems(featurePtop).ToArray
    ' Same flow as the horizontal sort; only the engine call differs.
    SortUtility.ZigZagVertical(sortItems, stepOver, startCorner)
    If Not createCopy Then
      Return Reorder(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    Else
      Return ReorderNew(featurePtop, sortItems.Cast(Of EspritSort.PointProfileSortItem))
    End If
  End Function

  Public Shared Sub SortZigZagVertical(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal stepOver As Double, ByVal startCorner As EspritSort.espZigZagSortStartCorner, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' Vertical means along global Y here, since the items use global coordinates.
      Dim sortItems As Array = GetSortItems(operations).ToArray
      SortUtility.ZigZagVertical(sortItems, stepOver, startCorner)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

  Public Shared Sub SortZigZagVertical(ByVal operations As IEnumerable(Of Esprit.PartOperation), ByVal stepOver As Double, ByVal startCorner As EspritSort.espZigZagSortStartCorner, ByVal plane As Esprit.Plane, _
  Optional ByVal insertionIndex As Integer? = Nothing)
    If operations.Any Then
      ' In a tilted plane, vertical follows the plane's local Y axis rather than global Y.
      Dim sortItems As Array = If(PlaneUtilities.IsParallelToXYZ(plane), GetSortItems(operations).ToArray, GetSortItems(operations, plane).ToArray)
      SortUtility.ZigZagVertical(sortItems, stepOver, startCorner)
      ReorderOperations(sortItems.Cast(Of EspritSort.PointProfileSortItem), insertionIndex)
    End If
  End Sub

#End Region

#End Region

End Class
