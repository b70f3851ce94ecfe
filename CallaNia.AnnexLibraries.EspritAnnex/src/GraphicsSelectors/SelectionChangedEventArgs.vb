' Event argument classes that carry a selection, a map from selected objects to their
' DigitizeInformation, in an untyped form keyed by Object and a generic form keyed by T. The
' completed variants extend each form with an Aborted flag that is set once in the constructor.
' Each constructor stores the caller's dictionary itself rather than a copy, so later changes to
' it show through Selection.
Imports Esprit

Namespace GraphicsSelectors
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
        Protected _Selection As Dictionary(Of Object, DigitizeInformation)
        Public ReadOnly Property Selection As Dictionary(Of Object, DigitizeInformation)
            Get
                Return _Selection
            End Get
        End Property
        Public Sub New(selection As Dictionary(Of Object, DigitizeInformation))
            _Selection = selection
        End Sub
    End Class

    Public Class SelectionChangedEventArgs(Of T)
        Inherits EventArgs
        ''' <summary>
        ''' Private here, unlike the Protected field of the untyped class, so the generic completed
        ''' args reach the selection only through the property.
        ''' </summary>
        Private _Selection As Dictionary(Of T, DigitizeInformation)
        Public ReadOnly Property Selection As Dictionary(Of T, DigitizeInformation)
            Get
                Return _Selection
            End Get
        End Property
        Public Sub New(selection As Dictionary(Of T, DigitizeInformation))
            _Selection = selection
        End Sub
    End Class

    Public Class SelectionCompletedEventArgs
        Inherits SelectionChangedEventArgs
        Protected _Aborted As Boolean
        Public ReadOnly Property Aborted As Boolean
            Get
                Return _Aborted
            End Get
        End Property
        Public Sub New(aborted As Boolean, selection As Dictionary(Of Object, DigitizeInformation))
            MyBase.New(selection)
            _Aborted = aborted
        End Sub
    End Class

    Public Class SelectionCompletedEventArgs(Of T)
        Inherits SelectionChangedEventArgs(Of T)
        Protected _Aborted As Boolean
        Public ReadOnly Property Aborted As Boolean
            Get
                Return _Aborted
            End Get
        End Property
        Public Sub New(aborted As Boolean, selection As Dictionary(Of T, DigitizeInformation))
            MyBase.New(selection)
            _Aborted = aborted
        End Sub
    End Class
End Namespace
