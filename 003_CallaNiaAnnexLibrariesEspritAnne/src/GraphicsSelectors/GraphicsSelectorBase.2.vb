Imports System.Linq
Namespace GraphicsSelectors
''' <summary>
''' Keeps a dictionary typed as T next to the base's untyped one. Both classes handle the same
''' selection set events.
''' </summary>
Public Class GraphicsSelectorBase(Of T)
       Inherits GraphicsSelectorBase

    ''' <summary>A dictionary of the selected items for this selection and their digitized data.</summary>
    Protected selection As Dictionary(Of T, Esprit.DigitizeInformation)

    Public Sub New(prompt As String, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, masks)
        ' Created only after the base constructor has already enabled selection.
        selection = New Dictionary(Of T, Esprit.DigitizeInformation)
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks.</summary>
    Public Sub New(prompt As String, selectionLimit As Integer, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, selectionLimit, masks)
        selection = New Dictionary(Of T, Esprit.DigitizeInformation)
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks, specifying whether the selection can be aborted.</summary>
    Public Sub New(prompt As String, allowAbort As Boolean, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, allowAbort, masks)
        selection = New Dictionary(Of T, Esprit.DigitizeInformation)
    End Sub

    ''' <summary>Invoked when the selection changes due to an item being added or removed.</summary>
    Public Shadows Event SelectionChanged()

    ''' <summary>Invoked when the selection is completed, either due to user input (aborted), or due to reaching the selection limit.</summary>
    Public Shadows Event SelectionCompleted()

    ''' <summary>
    ''' OnAbort is handled only in the base, so base completions are passed on to this class's
    ''' shadowing event.
    ''' </summary>
    Private Sub _selectionCompleted() Handles MyBase.SelectionCompleted
        RaiseEvent SelectionCompleted()
    End Sub

    Private Sub selectionSet_OnAdd(ByRef Objects As System.Array, ByVal DigitizedInfo As Object) Handles selectionSet.OnAdd
        With selection
            ' Cast throws InvalidCastException if a picked object is not a T. ToList is there
            ' because ForEach is a List method.
            Objects _
                .Cast(Of T) _
                .ToList _
                .ForEach(Sub(item) .Add(item, DirectCast(DigitizedInfo, Esprit.DigitizeInformation)))
        End With
        If selectionLimit.HasValue AndAlso (selectionSet.Count >= selectionLimit.Value) Then
            Me.Enabled = False
            RaiseEvent SelectionCompleted()
        Else
            RaiseEvent SelectionChanged()
        End If
    End Sub

    Private Sub selectionSet_OnRemove(ByRef Objects As System.Array) Handles selectionSet.OnRemove
        With selection
            Objects _
                .Cast(Of T) _
                .ToList _
                .ForEach(Sub(item) .Remove(item))
        End With
        ' Removals made by Clear stay silent here too.
        If Not cleared Then RaiseEvent SelectionChanged()
    End Sub
End Class
End Namespace
