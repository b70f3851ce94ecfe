' Shared helpers that query, classify and create Esprit part operations through the
' EspritManager's PartOperations collection and Group. The selection helpers all start from
' GetPartOperations, which casts the live collection, so each call sees the operations as they
' stand when it is enumerated. The classification helpers cast an operation's Technology to
' Technology and either test its TechnologyType or pass it to TechnologyUtilities.
' TryGetEditedOperation combines the current group with the grouped-and-unsuppressed filter to
' find the one operation that matches an edited technology. No state is kept between calls.
Imports System.Reflection
Imports Esprit
Imports EspritConstants
Imports EspritTechnology
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class OperationUtilities

    ''' <summary>
    ''' Returns the unsuppressed operations in the EspritManager. If there's a
    ''' group, then only unsuppressed group operations will be returned.
    ''' </summary>
    Public Shared Function ActiveOperations _
    (
    ) As PartOperation()
        ' When the grouped test passes, only operations that are both grouped and unsuppressed are
        ' returned; otherwise every unsuppressed operation in the document is returned.
        If GroupUtilities.OperationIsGrouped() Then
            Return UnsuppressedAndGroupedOperations()
        Else
            Return UnsuppressedOperations()
        End If
    End Function

    ''' <summary>
    ''' Tests whether the travel from fromAngle1 to toAngle2 is a whole number of full 2π turns, and
    ''' can rewrite toAngle2 so that the whole turns are removed.
    ''' </summary>
    Public Shared Function AngleTravelIsEvenPiMultiple _
    (
        fromAngle1 As Double,               ' In
        ByRef toAngle2 As Double,           ' In or out
        Optional recalculateAngle2 As Boolean _
            = False,                        ' In
        Optional tolerance As System.Nullable(Of Double) _
            = Nothing                       ' In
    ) As Boolean                            ' Return value
    
        Dim angleDimension As Double = (toAngle2 - fromAngle1) / _
                                       (2.0 * System.Math.PI)
        ' CInt rounds to the nearest integer, with halves going to even, so the remainder lies
        ' between -0.5 and 0.5 turns; for 5π of travel the dimension is 2.5, CInt gives 2 and the
        ' remainder is 0.5.
        Dim angleDimensionInteger As Integer = CInt(angleDimension)
        Dim angleDimensionRemainder As Double = angleDimension - _
                                                angleDimensionInteger
        ' The tolerance is compared against a fraction of a turn, not against radians.
        If Not tolerance.HasValue Then
            tolerance = SystemToleranceProvider.DefaultSystemTolerance.Value
        End If
        ' The function name is used as the result variable so that the test on recalculation below
        ' can read it.
        AngleTravelIsEvenPiMultiple = System.Math.Abs _
                                      (
                                      angleDimensionRemainder
                                      ) < tolerance.Value
        ' When recalculating, the whole turns are dropped. toAngle2 becomes fromAngle1, and the
        ' leftover radians are added back only when the result is False.
        If recalculateAngle2 Then
            toAngle2 = fromAngle1
            If Not AngleTravelIsEvenPiMultiple Then
                ' From 0 to 5π the remainder is 0.5, so toAngle2 becomes 0 + 0.5·2π = π; from 1 to
                ' 1+4π the result is True and toAngle2 becomes 1.
                toAngle2 += angleDimensionRemainder * _
                                    (
                                    2.0 * System.Math.PI
                                    )
            End If
        End If
    
    End Function

    Public Shared Function FindFirstGeneration _
    (
        operation As PartOperation      ' In
    ) As PartOperation                  ' Return value

        ' Follows Parent links up to the root; an operation with no parent is returned unchanged,
        ' and the argument must not be Nothing.
        While (operation.Parent IsNot Nothing)
            operation = operation.Parent
        End While
        Return operation

    End Function


    Public Shared Function GetChildOperations(operation As IPartOperation) _
        As List(Of IPartOperation)
        Dim childOps As New List(Of IPartOperation)
        With operation
            ' The child collection is 1-based, so the loop runs from 1 through Count.
            For count = 1 To .Count
                Dim childOperation As PartOperation = .Item(count)
                Dim childKey As String = childOperation.Key
                Dim tempChild As PartOperation = Nothing
                ' A child is kept only when PartOperationExists reports its key; the operation
                ' written to tempChild is discarded and the original child is added instead.
                If GraphicsCollectionUtilities.PartOperationExists _
                    (childKey, tempChild) Then
                    childOps.Add(childOperation)
                End If
            Next
        End With
        Return childOps
    End Function

    Public Shared Function HasChildOperations _
    (
        operation As PartOperation      ' In
    ) As Boolean                        ' Return value

        ' Counts every child, including any that GetChildOperations would leave out because its
        ' key fails the existence check.
        Return operation.Count > 0
    
    End Function


    ''' <summary>
    ''' Use the operation's NC program name and comment to identify it to the
    ''' user, say, in a message.
    ''' </summary>
    ''' <param name="operation">The operation whose information is wanted.
    ''' </param>
    ''' <returns>The operation information, if it exists.</returns>
    Public Shared Function GetOperationInformation _
                           (
                           ByVal operation As PartOperation
                           ) As String
        Dim localOperation As PartOperation = operation
        ' The operation's Key fills {0} and its Name fills {1}, both in the resource format and in
        ' the literal pattern passed with it.
        Return StringUtilities.SafeFormat(My.Resources.Resources.OperationNumberAndName, _
                            "Operation {0}: {1}", _
                            localOperation.Key, _
                            localOperation.Name)
    End Function


    ''' <summary>
    ''' Get the part operations.
    ''' </summary>
    Public Shared Function GetPartOperations() As IEnumerable(Of PartOperation)
        ' Cast is lazy, so the collection is read again on each enumeration, and an item that is
        ' not a PartOperation throws only when it is reached.
        Return Enumerable.Cast(Of PartOperation)(EspritManager.PartOperations)
    End Function


    Public Shared Function IsCustomOperation _
                            (
                            ByVal operation As PartOperation
                            ) As Boolean
        ' DirectCast throws when Technology is not a Technology; only the two custom mill and
        ' curve-contour types count as custom.
        Select Case DirectCast(operation.Technology, Technology).TechnologyType
            Case espTechnologyType.espCustomCurvesContour, espTechnologyType.espCustomMill
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Get the parent operations of each operation. Some operations don't have
    ''' any parents but their children will report themselves as parents.
    ''' </summary>
    Public Shared Function GetParentOperations _
                                    (
                                    ) As IEnumerable(Of PartOperation)
        Dim operations As IEnumerable(Of PartOperation) = GetPartOperations()
        Dim parents As IEnumerable(Of Object) = _
            operations.Select(Function(op As PartOperation) CObj(op.Parent))
        Dim parentOperations As IEnumerable(Of PartOperation) = _
            parents.Where(Function(item As Object) item IsNot Nothing).Cast(Of PartOperation)()
        Dim newOperations As New Dictionary(Of String, PartOperation)

        For Each parentOperation As PartOperation In parentOperations
            ' Parents are de-duplicated by Key and the first one seen is kept; for example, two
            ' operations that share parent P plus one with no parent yield just P.
            If Not newOperations.ContainsKey(parentOperation.Key) Then
                newOperations.Add(parentOperation.Key, parentOperation)
            End If
        Next
        Return newOperations.Values
    End Function

    Public Shared Function IsPark _
                        (
                        operation As PartOperation
                        ) As Boolean
        Return TechnologyUtilities.IsPark(DirectCast(operation.Technology, Technology))
    End Function

    Public Shared Function IsTurningTransition _
    (
    ByVal operation As PartOperation _
    ) As Boolean
        Dim technologyType As espTechnologyType = DirectCast(operation.Technology, Technology).TechnologyType
        Select Case technologyType
            ' Only these five synchronised turning transition types count as a turning transition.
            Case espTechnologyType.espTurnTransitionSync, _
             espTechnologyType.espTurnTransitionSyncTurn, _
             espTechnologyType.espTurnTransitionSyncXMill, _
             espTechnologyType.espTurnTransitionSyncYMill, _
             espTechnologyType.espTurnTransitionSyncZMill
                Return True
            Case Else
                Return False
        End Select

    End Function

    <Obsolete("Use UsesTool(operation, ToolID...) instead.")>
    Public Shared Function OperationTechnologyUsesTool _
                    (
                    ByVal operation As PartOperation,
                    ByVal toolID As String,
                    Optional ByRef returnToolCLCode As Integer = 0
                    ) As Boolean

        Dim toolCLCodes As IEnumerable(Of Integer) = Nothing
        If UsesTool(operation, toolID, toolCLCodes) Then
            ' Only the first of the returned CL codes is passed back; when no tool matches,
            ' returnToolCLCode is left as it was.
            returnToolCLCode = toolCLCodes.First
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function TryCreateOperation _
    (
    technology As ITechnology,
    ByRef returnOperation As PartOperation,
    Optional ByRef returnException As Exception = Nothing
    ) As Boolean
        ' Cleared first so that a failed Add leaves Nothing in the caller's variable.
        returnOperation = Nothing
        Try
            ' Missing.Value fills the optional third COM argument, and Nothing as the feature
            ' creates an operation that is not tied to any feature.
            returnOperation = EspritManager.PartOperations.Add _
                              (
                              technology,
                              Nothing, Missing.Value
                              )
            TryCreateOperation = returnOperation IsNot Nothing
        Catch e As Exception
            ' Exceptions are handed back through returnException rather than thrown, and the
            ' function returns False.
            returnException = e
            TryCreateOperation = False
        End Try
    End Function

    Public Shared Function TryCreateOperation _
    (
    feature As IFeature,
    technology As ITechnology,
    ByRef returnOperation As PartOperation,
    Optional ByRef returnException As Exception = Nothing
    ) As Boolean
        returnOperation = Nothing
        Try
            ' Adds the operation to the feature's own document, not to the EspritManager's
            ' collection.
            returnOperation = feature.Document.PartOperations.Add _
                              (
                              technology,
                              feature, Missing.Value
                              )
            TryCreateOperation = returnOperation IsNot Nothing
        Catch e As Exception
            returnException = e
            TryCreateOperation = False
        End Try
    End Function

    ''' <param name="editedTechnology">An operation's new technology for which
    '''         you are seeking the operation.</param>
    ''' <param name="returnEditedOperation">The operation</param>
    Public Shared Function TryGetEditedOperation _
                            (
                            ByVal editedTechnology As ITechnology,
                            ByRef returnEditedOperation As PartOperation
                            ) As Boolean
        returnEditedOperation = Nothing
        Dim group As Group = EspritManager.Group
        ' An empty group yields False with no operation.
        If group.Count < 1 Then
            TryGetEditedOperation = False
        ElseIf group.Count = 1 Then
            returnEditedOperation = TryCast(group.Item(1), PartOperation)
            If returnEditedOperation Is Nothing Then
                ' When the single group item is not a PartOperation, the function exits with its
                ' default result of False.
                Exit Function
            End If
            ' A single grouped operation is returned even when the types differ; only the Boolean
            ' result reflects the type and sub-type match.
            TryGetEditedOperation = TechnologyUtilities.SameTypeAndSubType _
                                    (
                                    editedTechnology,
                                    returnEditedOperation.Technology
                                    )
        Else
            ' With several group items, the Grouped flag on every unsuppressed operation is
            ' searched instead of the group's own items.
            Dim unsuppressedAndGroupedOperations = _
                (From thisOperation As PartOperation _
                 In OperationUtilities.UnsuppressedAndGroupedOperations() _
                    Where TechnologyUtilities.SameTypeAndSubType(editedTechnology, _
                                                           thisOperation.Technology))
            ' Exactly one match is required, so two matching operations give Nothing and False.
            returnEditedOperation = If(unsuppressedAndGroupedOperations.Count = 1, _
                                       unsuppressedAndGroupedOperations.First, _
                                       Nothing)
            TryGetEditedOperation = returnEditedOperation IsNot Nothing
        End If

    End Function

    Public Shared Function UnsuppressedOperations _
                            (
                            ) As PartOperation()
        ' Suppressed operations are left out, and the document's order is kept.
        Return (From item As PartOperation In GetPartOperations() _
                Where Not item.Suppress).ToArray
    End Function

    Public Shared Function UnsuppressedAndGroupedOperations _
                            (
                            ) As PartOperation()
        ' Requires the Grouped flag and no Suppress flag on the same operation.
        Return (From item As PartOperation In GetPartOperations() _
                Where (item.Grouped AndAlso Not item.Suppress)).ToArray
    End Function

    Public Shared Function UsesTool _
                            (
                            ByVal operation As PartOperation,
                            ByVal toolID As String
                            ) As Boolean
        ' Casts the technology and delegates the tool match to TechnologyUtilities; this overload
        ' discards the CL codes.
        Return TechnologyUtilities.UsesTool _
                (
                DirectCast(operation.Technology, Technology),
                   toolID
                )
    End Function

    Public Shared Function UsesTool _
                            (
                            ByVal operation As PartOperation,
                            ByVal toolID As String,
                            ByRef returnToolCLCodes As IEnumerable(Of Integer)
                            ) As Boolean
        ' Same delegation as the overload above, but it also returns the matching CL codes through
        ' returnToolCLCodes.
        Return TechnologyUtilities.UsesTool _
                (
                DirectCast(operation.Technology, Technology),
                   toolID, returnToolCLCodes
                )
    End Function

End Class
