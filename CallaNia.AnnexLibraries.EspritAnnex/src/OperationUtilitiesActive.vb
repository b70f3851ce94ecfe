''' <summary>This class provides utility methods for working with structural data operations that are based on the active ESPRIT document.</summary>
Public Class OperationUtilitiesActive
    Inherits OperationUtilities

    ''' <summary>
    ''' When GroupUtilitiesActive.OperationIsGrouped is True, only unsuppressed operations marked
    ''' Grouped are returned; otherwise every unsuppressed operation is returned.
    ''' </summary>
    Public Shared Function ActiveOperations() As Esprit.PartOperation()
        If GroupUtilitiesActive.OperationIsGrouped Then Return UnsuppressedAndGroupedOperations() Else Return UnsuppressedOperations()
    End Function

    Public Shared Function UnsuppressedOperations() As Esprit.PartOperation()
        Dim unsuppressedOperationsList As New List(Of Esprit.PartOperation)

        ' An open document is needed, since ActiveDocument is Nothing otherwise. Results keep the
        ' collection's enumeration order, and an empty array comes back when nothing qualifies.
        For Each espOperation As Esprit.PartOperation In DocumentManagerBase.ActiveDocument.PartOperations
            If espOperation.Suppress = False Then unsuppressedOperationsList.Add(espOperation)
        Next

        Return unsuppressedOperationsList.ToArray
    End Function

    Public Shared Function UnsuppressedAndGroupedOperations() As Esprit.PartOperation()
        Dim unsuppressedOperationsList As New List(Of Esprit.PartOperation)

        For Each operation As Esprit.PartOperation In DocumentManagerBase.ActiveDocument.PartOperations
            With operation
                ' Both flags must hold, so an operation that is grouped but suppressed is left
                ' out.
                If .Grouped = True AndAlso .Suppress = False Then unsuppressedOperationsList.Add(operation)
            End With
        Next

        Return unsuppressedOperationsList.ToArray
    End Function

End Class
