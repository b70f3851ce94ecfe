Namespace GraphicsSelectors
''' <summary>
''' Untyped selector that reports the raw objects kept in cn.
''' </summary>
Public Class GraphicsSelector
              Inherits GraphicsSelectorBase
              Implements IGraphicsSelector

    ''' <summary>Invoked when an item is added to or removed from a selection.</summary>
    ''' <remarks>This event is *not* invoked when items are added that exceed the SelectionLimit; in this case, the SelectionCompleted event is invoked.</remarks>
    Public Event SelectionChanged As IGraphicsSelector.SelectionChangedEventHandler Implements IGraphicsSelector.SelectionChanged

    ''' <summary>Invoked when the selection is completed due to user input or reaching the selection limit.</summary>
    Public Event SelectionCompleted As IGraphicsSelector.SelectionCompletedEventHandler Implements IGraphicsSelector.SelectionCompleted

    Public Sub New(prompt As String, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, masks)
    End Sub

    ''' <summary>Initializes a selector with a user-defined prompt and digitize masks.</summary>
    Public Sub New(prompt As String, selectionLimit As Integer, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, selectionLimit, masks)
    End Sub

    ''' <summary>Initializes a selector with a user-defined prompt and digitize masks, specifying whether the selection can be aborted.</summary>
    Public Sub New(prompt As String, allowAbort As Boolean, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, allowAbort, masks)
    End Sub

    Private Sub _selectionChanged() Handles MyBase.SelectionChanged
        ' Passes the whole cn dictionary, covering everything picked so far and not only the
        ' latest batch.
        RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(cn))
    End Sub

    Private Sub _selectionCompleted() Handles MyBase.SelectionCompleted
        ' aborted tells handlers whether selection ended by abort or by reaching the limit.
        RaiseEvent SelectionCompleted(Me, New SelectionCompletedEventArgs(aborted, cn))
    End Sub

End Class
End Namespace
Namespace GraphicsSelectors
''' <summary>
''' Subclasses fix T. Its events carry the typed selection dictionary instead of cn.
''' </summary>
Public MustInherit Class GraphicsSelector(Of T)
              Inherits GraphicsSelectorBase(Of T)
              Implements IGraphicsSelector(Of T)

    ''' <summary>Invoked when an item is added to or removed from a selection.</summary>
    ''' <remarks>This event is *not* invoked when items are added that exceed the SelectionLimit; in this case, the SelectionCompleted event is invoked.</remarks>
    Public Event SelectionChanged(sender As Object, e As SelectionChangedEventArgs(Of T)) Implements IGraphicsSelector(Of T).SelectionChanged

    ''' <summary>Invoked when the selection is completed due to user input or reaching the selection limit.</summary>
    Public Event SelectionCompleted(sender As Object, e As SelectionCompletedEventArgs(Of T)) Implements IGraphicsSelector(Of T).SelectionCompleted

    Public Sub New(prompt As String, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, masks)
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks.</summary>
    Public Sub New(prompt As String, selectionLimit As Integer, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, selectionLimit, masks)
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks, specifying whether the selection can be aborted.</summary>
    Public Sub New(prompt As String, allowAbort As Boolean, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, allowAbort, masks)
    End Sub

    Private Sub _selectionChanged() Handles MyBase.SelectionChanged
        ' MyBase here is GraphicsSelectorBase(Of T), so this listens to its shadowing events.
        ' Those are raised after the typed dictionary has been updated.
        RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(Of T)(selection))
    End Sub

    Private Sub _selectionCompleted() Handles MyBase.SelectionCompleted
        ' aborted separates an abort from reaching the limit.
        RaiseEvent SelectionCompleted(Me, New SelectionCompletedEventArgs(Of T)(aborted, selection))
    End Sub

End Class
End Namespace
