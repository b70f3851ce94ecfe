' Static helpers that create, look up, copy, move and mirror Esprit selection sets, mostly in the
' document reached through EspritManager.Document. Name checks go through SelectionSetExists, and
' the cloning and naming methods call it in a loop until a name is free. A move between planes is
' two AlignPlane calls: one from the source plane to global, then one from global onto the target
' plane. CopyToPlane does the same on a temporary clone, which it removes from the document at the
' end. Several methods return the selection set they were given, so calls can be chained.
Imports Esprit
Imports EspritConstants
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class SelectionSetUtilities

    Public Shared ReadOnly SelectionBackColor As Color = Color.FromArgb(255, 220, 185)

    Public Shared Function AddGroupToSelectionSet(ByVal selectionSet As SelectionSet) As SelectionSet
        selectionSet.AddGroup()
        Return selectionSet
    End Function

    ''' <summary>
    ''' Passes the call to CopyToPlane or MoveToPlane. A toPlane of Nothing is replaced with the
    ''' document's active plane inside the called method.
    ''' </summary>
    Public Shared Sub AlignPlane(ByVal selectionSet As SelectionSet,
                                 ByVal fromPlane As Plane,
                                 Optional ByVal toPlane As Plane = Nothing,
                                 Optional ByVal createCopy As Boolean = False)
        If createCopy Then
            Call CopyToPlane(selectionSet, fromPlane, toPlane)
        Else
            Call MoveToPlane(selectionSet, fromPlane, toPlane)
        End If
    End Sub

    ''' <summary>
    ''' The clone is named "Copy of X". If that name is taken, it tries "Copy (1) of X", "Copy (2)
    ''' of X" and so on until SelectionSetExists reports the name free. It then adds each source
    ''' item, index 1 to Count, and copies the source's AddCopiesToSelectionSet flag.
    ''' </summary>
    Public Shared Function CloneSelectionSet(ByVal selectionSet As Esprit.SelectionSet) As SelectionSet

        With selectionSet
            Dim name As String = "Copy of " & .Name

            If SelectionSetExists(name) Then
                Dim number As Integer = 0
                Do
                    number += 1
                    name = "Copy (" & number & ") of " & .Name
                Loop Until Not SelectionSetExists(name)
            End If

            Dim copy = CType(selectionSet.Document, Document).SelectionSets.Add(name)
            copy.AddCopiesToSelectionSet = .AddCopiesToSelectionSet

            For iteration = 1 To .Count
                copy.Add(.Item(iteration))
            Next

            Return copy
        End With

    End Function

    ''' <summary>
    ''' For each point in alongPtop, the set is translated by that point minus referencePoint, with
    ''' a trailing 1. For example, reference (0,0,0) and points (10,0,0) and (20,0,0) give offsets
    ''' of 10 and 20 in X.
    ''' </summary>
    Public Shared Sub CopyAlongPtop(ByVal selectionSet As SelectionSet,
                                    ByVal referencePoint As Esprit.Point,
                                    ByVal alongPtop As FeaturePtop,
                                    Optional ByVal enableUndo As Boolean = False)
        With selectionSet
            ' With the flag off, the set does not grow between iterations, so each offset is
            ' applied to the same original items.
            .AddCopiesToSelectionSet = False

            ' All translations sit inside one undo transaction, so they can be undone together.
            If enableUndo Then .Document.OpenUndoTransaction()

            For sequenceIndex = 1 To alongPtop.Count

                Dim ptopPoint As Esprit.Point = CType(alongPtop(sequenceIndex), Esprit.Point)

                .Translate(ptopPoint.X - referencePoint.X,
                           ptopPoint.Y - referencePoint.Y,
                           ptopPoint.Z - referencePoint.Z,
                           1)

            Next

            If enableUndo Then .Document.CloseUndoTransaction(True)
        End With
    End Sub

    Public Shared Sub CopyToPlane(ByVal selectionSet As SelectionSet,
                                  ByVal fromPlane As Plane,
                                  Optional ByVal toPlane As Plane = Nothing)
        If toPlane Is Nothing Then toPlane = selectionSet.Document.ActivePlane

        ' The work is done on a clone so the caller's set keeps its own items. With the clone's
        ' flag on, AlignPlane with a trailing 1 appends its results after the original items.
        Dim objCopy As SelectionSet = CloneSelectionSet(selectionSet)
        objCopy.AddCopiesToSelectionSet = True

        ' The count is taken before AlignPlane, so the first originalCount items are the originals
        ' and everything after them is new.
        Dim originalCount As Integer = objCopy.Count

        objCopy.AlignPlane(fromPlane, espAlignPlaneMode.espPlaneToGlobal, 1)

        ' Removal runs downward so no index shifts before it is used. For example, 3 originals
        ' plus 3 new items leave the new ones as items 1 to 3.
        For iteration = originalCount To 1 Step -1
            objCopy.Remove(iteration)
        Next

        ' Only the new items remain, and this call has no trailing 1, the same as in MoveToPlane.
        objCopy.AlignPlane(toPlane, espAlignPlaneMode.espGlobalToPlane)

        ' The caller's set receives the new items only if its own AddCopiesToSelectionSet flag is
        ' on.
        If selectionSet.AddCopiesToSelectionSet Then
            For iteration = 1 To objCopy.Count
                selectionSet.Add(objCopy.Item(iteration))
            Next
        End If

        selectionSet.Document.SelectionSets.Remove(objCopy.Name)

        objCopy = Nothing
    End Sub

    Public Shared Function GetGroupSelection() As SelectionSet
        ' The function name serves as the return variable, so the GUID-named set is returned after
        ' AddGroup.
        GetGroupSelection = GetSelectionSet()
        GetGroupSelection.AddGroup()
    End Function

    Public Shared Function GetSelectionSet() As SelectionSet
        Dim name As String = System.Guid.NewGuid.ToString()
        ' Recursion ends when Add succeeds. An exception thrown while the name is still free
        ' propagates to the caller.
        Try
            ' A GUID name makes a clash unlikely. If Add still throws because the name is
            ' taken, it tries again with a new GUID.
            Return EspritManager.Document.SelectionSets.Add(name)
        Catch ex As Exception When SelectionSetExists(name)
            Return GetSelectionSet()
        End Try
    End Function

    ''' <summary>
    ''' An existing set with this name is reused, otherwise one is created. In both cases it is
    ''' cleared, so the caller gets an empty set under exactly this name.
    ''' </summary>
    Public Shared Function GetSelectionSet(ByVal name As String) As SelectionSet
        Dim selectionSet As SelectionSet = Nothing

        If Not SelectionSetExists(name, returnSelectionSet:=selectionSet) Then
            selectionSet = EspritManager.Document.SelectionSets.Add(name)
        End If

        selectionSet.Clear()

        Return selectionSet
    End Function

    Public Shared Function GetSelectionSet(ByVal baseName As String,
                                           ByVal generateUniqueName As Boolean) As SelectionSet
        Dim name As String
        ' The first pass uses sequentialNumber 0, which gives baseName unchanged. The number rises
        ' after each name is built, so the retries are formatted from the DuplicatedName resource
        ' with 1, 2 and so on.
        If generateUniqueName Then
            Dim sequentialNumber As Integer = 0
            Dim selectionSets = EspritManager.Document.SelectionSets
            Do
                name = baseName

                If sequentialNumber > 0 Then
                    name = StringUtilities.SafeFormat(My.Resources.DuplicatedName, "{0} ({1})", baseName, sequentialNumber)
                End If

                sequentialNumber += 1
            Loop While SelectionSetExists(name)

            Return selectionSets.Add(name)
        Else
            ' Without a unique name, an existing set named baseName is cleared and returned rather
            ' than a new one being made.
            Return GetSelectionSet(baseName)
        End If

    End Function

    ''' <summary>
    ''' The set moves by destination minus source. For example, source (1,2,0) and destination
    ''' (4,2,5) give a move of (3,0,5).
    ''' </summary>
    Public Shared Function MovePointToPoint(ByVal selectionSet As SelectionSet,
                                            ByVal source As Esprit.Point,
                                            ByVal destination As Esprit.Point) As SelectionSet
        With destination
            selectionSet.Translate(.X - source.X,
                                   .Y - source.Y,
                                   .Z - source.Z)
        End With

        Return selectionSet
    End Function

    Public Shared Sub MoveToPlane(ByVal selectionSet As SelectionSet,
                                  ByVal fromPlane As Plane,
                                  Optional ByVal toPlane As Plane = Nothing)

        ' Mapping to global and then onto toPlane keeps the items' placement relative to the plane
        ' they were on.
        If toPlane Is Nothing Then toPlane = selectionSet.Document.ActivePlane

        selectionSet.AlignPlane(fromPlane, espAlignPlaneMode.espPlaneToGlobal)
        selectionSet.AlignPlane(toPlane, espAlignPlaneMode.espGlobalToPlane)
    End Sub

    ''' <summary>
    ''' Destination's coordinates are used directly as the offset, so it moves by (X,Y,Z) rather
    ''' than bringing a reference point onto destination.
    ''' </summary>
    Public Shared Function MoveToPoint(ByVal selectionSet As SelectionSet,
                                       ByVal destination As Esprit.Point) As SelectionSet
        With destination
            selectionSet.Translate(.X, .Y, .Z)
        End With

        Return selectionSet
    End Function

    Public Shared Function MoveToPointInPlane(ByVal selectionSet As SelectionSet,
                                              ByVal destination As Esprit.Point,
                                              ByVal inPlane As Plane) As SelectionSet

        ' The set is first aligned from global onto inPlane, then moved by destination's X, Y and
        ' Z.
        selectionSet.AlignPlane(inPlane, espAlignPlaneMode.espGlobalToPlane)

        With destination
            selectionSet.Translate(.X, .Y, .Z)
        End With

        Return selectionSet
    End Function

    Public Shared Function RemoveOriginals(ByVal selectionSet As Esprit.ISelectionSet,
                                           ByVal originalCount As Integer) As Boolean
        ' Returns False and removes nothing when no items were added beyond originalCount. For
        ' example, Count 5 with originalCount 2 removes items 2 then 1, leaving 3.
        If originalCount >= selectionSet.Count Then Return False

        For iteration = originalCount To 1 Step -1
            selectionSet.Remove(iteration)
        Next
        Return True
    End Function

    Public Shared Sub RemoveSelectionSet(ByVal selectionSetName As String)

        With EspritManager.Document.SelectionSets
            ' The scan runs from the last index down, so a removal never skips the next entry, and
            ' every set with a matching name is removed.
            For selectionSetIndex = .Count To 1 Step -1
                If .Item(selectionSetIndex).Name = selectionSetName Then
                    .Remove(selectionSetIndex)
                End If
            Next
        End With

    End Sub

    Public Shared Sub RemoveSelectionSet(ByVal selectionSet As SelectionSet)
        With CType(selectionSet.Document, Document)
            ' The set is removed from its own document by name, not from EspritManager.Document.
            .SelectionSets.Remove(CStr(selectionSet.Name))
        End With
    End Sub

    Public Shared Function SelectionSetExists(ByVal name As String,
                                              Optional ByRef returnSelectionSet As SelectionSet = Nothing) As Boolean
        ' The ByRef result is reset first, so a failed lookup never leaves an earlier value in it.
        ' Any exception from Item(name) counts as not found.
        returnSelectionSet = Nothing
        Try
            returnSelectionSet = EspritManager.Document.SelectionSets.Item(name)
        Catch ex As Exception
        End Try

        Return (Not returnSelectionSet Is Nothing)
    End Function

    Public Shared Sub XYSymmetry(ByVal selectionSet As SelectionSet,
                                 Optional ByVal referencePlane As Plane = Nothing,
                                 Optional ByVal enableUndo As Boolean = False)
        With selectionSet

            If referencePlane Is Nothing Then referencePlane = .Document.ActivePlane

            If enableUndo Then .Document.OpenUndoTransaction()

            ' The flag is set before both Symmetry calls, so anything the first call adds to the
            ' set is also included in the second.
            .AddCopiesToSelectionSet = True

            .Symmetry(GeometryUtilities.UAxis(referencePlane), True, True)
            .Symmetry(GeometryUtilities.VAxis(referencePlane), True, True)

            If enableUndo Then .Document.CloseUndoTransaction(True)
        End With

    End Sub

End Class
