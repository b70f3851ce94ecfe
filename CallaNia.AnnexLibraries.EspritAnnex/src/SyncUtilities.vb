''' <summary>This class provides utility methods for working with ESPRIT syncs.</summary>
Public Class SyncUtilities

    ''' <summary>Creates an ESPSYNCNODE.</summary>
    ''' <param name="syncPlacement">Sync placement.</param>
    ''' <param name="elementIndex">Element index.</param>
    ''' <param name="partOperation">Part operation.</param>
    ''' <param name="programIndex">Program index.</param>
    ''' <param name="subString">Sub-string.</param>
    ''' <returns>An ESPSYNCNODE.</returns>
    ''' <remarks>Only set two of the three parameters elementIndex, pIOperation, and programID.
    ''' The third should be set to nothing.
    ''' <code>CreateSyncNode(EspritConstants.espSyncPlacement.espSyncProgramEnd, Nothing, Operation2, 1, Nothing)</code>
    ''' <code>CreateSyncNode(EspritConstants.espSyncPlacement.espSyncElement, 5, Operation2, Nothing, Nothing)</code>
    ''' </remarks>
    Public Shared Function CreateSyncNode(ByVal syncPlacement As EspritConstants.espSyncPlacement,
                                          Optional ByVal elementIndex As Integer = Nothing,
                                          Optional ByVal partOperation As Esprit.PartOperation = Nothing,
                                          Optional ByVal programIndex As Integer = Nothing, Optional ByVal subString As String = Nothing) As Esprit.ESPSYNCNODE
        Dim syncNode As New Esprit.ESPSYNCNODE

        With syncNode
            ' Omitted Integer arguments arrive as 0, because Nothing converts to 0 for Integer.
            .ElementIndex = elementIndex
            .pIOperation = partOperation
            .ProgramIndex = programIndex
            ' SubString is never left Nothing.
            .SubString = If(subString Is Nothing, String.Empty, subString)
            .SyncPlacement = syncPlacement
        End With

        Return syncNode
    End Function

    ''' <summary>Converts a Sync to an Esprit Sync object. ESPRIT comSyncs.Add(ByVal syncCodeID As Long,  ByVal SyncNodes As Variant) As Esprit.ComSync returns an esprit.comSync object. The esprit.comsync object can be converted to an esprit.sync object with this procedure.</summary>
    ''' <param name="sync">A sync.</param>
    ''' <returns>The Sync object.</returns>
    Public Shared Function CSync(ByVal sync As Object) As Esprit.Sync
        ' Returns Nothing, without throwing, when sync is not an Esprit.Sync.
        Return TryCast(sync, Esprit.Sync)
    End Function

    Public Shared Function IdenticalNodeExists(ByVal checkNode As Esprit.ESPSYNCNODE,
                                               ByVal document As Esprit.Document,
                                               Optional ByRef returnLowestElementIndex As Integer = Nothing,
                                               Optional ByRef returnHighestElementIndex As Integer = Nothing) As Boolean
        Dim nodeExists As Boolean

        ' Element nodes match on placement, operation key and element index. The first hit ends
        ' the search and leaves the ByRef bounds untouched.
        If checkNode.SyncPlacement = EspritConstants.espSyncPlacement.espSyncElement Then
            For Each sync As Esprit.Sync In document.Syncs
                For Each currentNode As Esprit.ESPSYNCNODE In sync.Nodes
                    If SameNode(checkNode, CType(currentNode, Esprit.ESPSYNCNODE)) Then Return True
                Next
            Next
        Else
            Dim booIsSet As Boolean

            For Each sync As Esprit.Sync In document.Syncs
                For Each currentNode As Esprit.ESPSYNCNODE In sync.Nodes
                    ' For other placements SameNode ignores ElementIndex, so matches on different
                    ' elements widen the range. Example: matches at 4, 9 and 2 give lowest 2 and
                    ' highest 9. Without a match, both bounds keep the caller's values.
                    If SameNode(checkNode, CType(currentNode, Esprit.ESPSYNCNODE)) Then
                        nodeExists = True
                        If booIsSet Then
                            If CType(currentNode, Esprit.ESPSYNCNODE).ElementIndex < returnLowestElementIndex Then
                                returnLowestElementIndex = CType(currentNode, Esprit.ESPSYNCNODE).ElementIndex
                            ElseIf CType(currentNode, Esprit.ESPSYNCNODE).ElementIndex > returnHighestElementIndex Then
                                returnHighestElementIndex = CType(currentNode, Esprit.ESPSYNCNODE).ElementIndex
                            End If
                        Else
                            ' The first match seeds both bounds, so the caller's starting values
                            ' never enter the comparison.
                            returnLowestElementIndex = CType(currentNode, Esprit.ESPSYNCNODE).ElementIndex
                            returnHighestElementIndex = CType(currentNode, Esprit.ESPSYNCNODE).ElementIndex
                            booIsSet = True
                        End If
                    End If
                Next
            Next
        End If

        Return nodeExists
    End Function

    Private Shared Function SameNode(ByVal node1 As Esprit.ESPSYNCNODE, ByVal node2 As Esprit.ESPSYNCNODE) As Boolean
        ' Program begin and end nodes compare only ProgramIndex. Other placements need both
        ' operations set with equal keys, and element placement also needs equal element indices.
        If node1.SyncPlacement <> node2.SyncPlacement Then Return False

        Select Case node1.SyncPlacement
            Case EspritConstants.espSyncPlacement.espSyncBeginProgram, EspritConstants.espSyncPlacement.espSyncProgramEnd
                If node1.ProgramIndex <> node2.ProgramIndex Then Return False
            Case Else
                ' A node without an operation never matches, not even itself.
                If node1.pIOperation Is Nothing Then Return False
                If node2.pIOperation Is Nothing Then Return False
                If node1.pIOperation.Key <> node2.pIOperation.Key Then Return False
                If node1.SyncPlacement = EspritConstants.espSyncPlacement.espSyncElement AndAlso node1.ElementIndex <> node2.ElementIndex Then Return False
        End Select

        Return True
    End Function

    ''' <summary>Creates a soft sync. The two operations referenced must be part of the same program group.</summary>
    ''' <param name="operation1">Operation 1.</param>
    ''' <param name="operation1Index">The index of the element of Operation1 that is to be synced to Operation2.</param>
    ''' <param name="operation2">Operation 2.</param>
    ''' <param name="operation2Index">The index of the element of Operation2 that Operation1 is to be synced to.</param>
    ''' <param name="syncCodeID">0 = transfer move, 1 = rapid move.</param>
    ''' <returns>The SOFT SYNC.</returns>
    Public Shared Function SoftSync(ByVal operation1 As Esprit.PartOperation, ByVal operation1Index As Integer, ByVal operation2 As Esprit.PartOperation, ByVal operation2Index As Integer, ByVal syncCodeID As Integer) As Esprit.Sync
        ' Upper bound 1, so the array holds exactly two nodes.
        Dim Nodes(1) As Esprit.ESPSYNCNODE

        With Nodes(0)
            .ElementIndex = operation1Index
            .pIOperation = operation1
            .SyncPlacement = EspritConstants.espSyncPlacement.espSyncElement
        End With

        With Nodes(1)
            .ElementIndex = operation2Index
            .pIOperation = operation2
            .SyncPlacement = EspritConstants.espSyncPlacement.espSyncElement
        End With

        ' The sync is added to operation1's document.
        Return operation1.Document.Syncs.Add(syncCodeID, Nodes.ToArray)
    End Function

End Class
