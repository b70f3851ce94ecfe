' Combines and compares ESPBOUNDINGBOX extents one axis at a time, and keeps no state because
' every member is Shared. The Combine overloads build a new box whose maxima are the largest and
' whose minima are the smallest of the inputs. The Overlap functions test whether intervals
' intersect on each axis, using SystemToleranceProvider's comparisons. Each TryCombineIfOverlap
' function runs one Overlap test and calls the two-box Combine only when it passes.
' GetMaximumPoint and GetMinimumPoint turn a box's corners into ComPoint values.
Imports Esprit
Imports EspritConstants
Public Class BoundingBoxUtilities
    ''' <summary>
    ''' Takes the envelope of any number of boxes, with each of the six fields set to the max or min
    ''' of that field over the whole sequence. The sequence is therefore enumerated six times, so it
    ''' must yield the same boxes each time. Boxes spanning x 0..2 and x 1..5 give x 0..5.
    ''' </summary>
    Public Shared Function Combine(boundingBoxes As IEnumerable(Of ESPBOUNDINGBOX)) As ESPBOUNDINGBOX
        Dim returnBoundingBox As New ESPBOUNDINGBOX()
        returnBoundingBox.MaxPointx = boundingBoxes.Select(Function(b) b.MaxPointx).Max
        returnBoundingBox.MaxPointy = boundingBoxes.Select(Function(b) b.MaxPointy).Max
        returnBoundingBox.MaxPointz = boundingBoxes.Select(Function(b) b.MaxPointz).Max
        returnBoundingBox.MinPointx = boundingBoxes.Select(Function(b) b.MinPointx).Min
        returnBoundingBox.MinPointy = boundingBoxes.Select(Function(b) b.MinPointy).Min
        returnBoundingBox.MinPointz = boundingBoxes.Select(Function(b) b.MinPointz).Min
        Return returnBoundingBox
    End Function
    ''' <summary>
    ''' Two-box form of the envelope; the inputs are only read, and a new box is returned even when
    ''' one input already contains the other. Y ranges -1..3 and 2..4 give y -1..4.
    ''' </summary>
    Public Shared Function Combine(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX) As ESPBOUNDINGBOX
        Dim returnBoundingBox As New ESPBOUNDINGBOX()

        returnBoundingBox.MaxPointx = {firstBoundingBox.MaxPointx, secondBoundingBox.MaxPointx}.Max
        returnBoundingBox.MaxPointy = {firstBoundingBox.MaxPointy, secondBoundingBox.MaxPointy}.Max
        returnBoundingBox.MaxPointz = {firstBoundingBox.MaxPointz, secondBoundingBox.MaxPointz}.Max
        returnBoundingBox.MinPointx = {firstBoundingBox.MinPointx, secondBoundingBox.MinPointx}.Min
        returnBoundingBox.MinPointy = {firstBoundingBox.MinPointy, secondBoundingBox.MinPointy}.Min
        returnBoundingBox.MinPointz = {firstBoundingBox.MinPointz, secondBoundingBox.MinPointz}.Min


        Return returnBoundingBox
    End Function

    ''' <summary>
    ''' Merges only when the boxes meet in both X and Y; Z plays no part in the test but is still
    ''' merged by Combine. On False the ByRef result is left as the caller passed it.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapXY(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX, ByRef returnCombinedBox As ESPBOUNDINGBOX) As Boolean
        If OverlapXY(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Same pattern as the XY version, but the boxes must meet on all three axes before they are
    ''' merged.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapXYZ(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX, ByRef returnCombinedBox As ESPBOUNDINGBOX) As Boolean
        If OverlapXYZ(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    ''' In the single-axis variants, the other two axes may be far apart and the combined box still
    ''' spans them.
    ''' </summary>
    Public Shared Function TryCombineIfOverlapX(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX, ByRef returnCombinedBox As ESPBOUNDINGBOX) As Boolean
        If OverlapX(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
        Return False
    End Function
    Public Shared Function TryCombineIfOverlapY(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX, ByRef returnCombinedBox As ESPBOUNDINGBOX) As Boolean
        If OverlapY(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
        Return False
    End Function
    Public Shared Function TryCombineIfOverlapZ(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX, ByRef returnCombinedBox As ESPBOUNDINGBOX) As Boolean
        If OverlapZ(firstBoundingBox, secondBoundingBox) Then
            returnCombinedBox = Combine(firstBoundingBox, secondBoundingBox)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Two intervals meet when each one's max is at least the other's min, so checking first max
    ''' against second min and first min against second max gives the same answer if the inputs are
    ''' swapped. Touching faces count as overlap: x 0..2 and 2..4 pass because 2 &gt;= 2 and 0 &lt;=
    ''' 4. AndAlso stops at the first comparison that fails.
    ''' </summary>
    Public Shared Function OverlapXY(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX) As Boolean
        Return SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointx, secondBoundingBox.MinPointx) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointx, secondBoundingBox.MaxPointx) AndAlso
               SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointy, secondBoundingBox.MinPointy) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointy, secondBoundingBox.MaxPointy)
    End Function

    ''' <summary>
    ''' Adds the Z pair to the XY test, so boxes stacked apart in Z fail even when their footprints
    ''' overlap.
    ''' </summary>
    Public Shared Function OverlapXYZ(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX) As Boolean
        Return SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointx, secondBoundingBox.MinPointx) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointx, secondBoundingBox.MaxPointx) AndAlso
               SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointy, secondBoundingBox.MinPointy) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointy, secondBoundingBox.MaxPointy) AndAlso
               SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointz, secondBoundingBox.MinPointz) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointz, secondBoundingBox.MaxPointz)

    End Function


    ''' <summary>
    ''' Same expression as the X part of OverlapXY, written out on its own rather than called from
    ''' there.
    ''' </summary>
    Public Shared Function OverlapX(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX) As Boolean
        Return SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointx, secondBoundingBox.MinPointx) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointx, secondBoundingBox.MaxPointx)

    End Function
    Public Shared Function OverlapY(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX) As Boolean
        Return SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointy, secondBoundingBox.MinPointy) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointy, secondBoundingBox.MaxPointy)

    End Function
    Public Shared Function OverlapZ(firstBoundingBox As ESPBOUNDINGBOX, secondBoundingBox As ESPBOUNDINGBOX) As Boolean
        Return SystemToleranceProvider.GreaterThanOrEqualWithinTolerance(firstBoundingBox.MaxPointz, secondBoundingBox.MinPointz) AndAlso
               SystemToleranceProvider.LessThanOrEqualWithinTolerance(firstBoundingBox.MinPointz, secondBoundingBox.MaxPointz)

    End Function

    ''' <summary>
    ''' Builds the corner made of the three maxima as a ComPoint through
    ''' ComGeometryUtilities.GetComPoint; GetMinimumPoint below gives the opposite corner.
    ''' </summary>
    Public Shared Function GetMaximumPoint(boundingBox As ESPBOUNDINGBOX) As EspritGeometry.ComPoint
        Return ComGeometryUtilities.GetComPoint(boundingBox.MaxPointx, boundingBox.MaxPointy, boundingBox.MaxPointz)
    End Function
    Public Shared Function GetMinimumPoint(boundingBox As ESPBOUNDINGBOX) As EspritGeometry.ComPoint
        Return ComGeometryUtilities.GetComPoint(boundingBox.MinPointx, boundingBox.MinPointy, boundingBox.MinPointz)
    End Function
End Class
