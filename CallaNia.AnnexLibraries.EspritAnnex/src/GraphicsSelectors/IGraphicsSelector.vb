Namespace GraphicsSelectors

''' <summary>
'''     Defines the handlers for selecting graphics objects.
''' </summary>
Public Interface IGraphicsSelector
    ''' <summary>
    '''     Represents the method to be called when selection completed.
    ''' </summary>
    Delegate Sub SelectionCompletedEventHandler(sender As Object, e As SelectionCompletedEventArgs)

    ''' <summary>
    '''     Represents the method to be called when selection has changed.
    ''' </summary>
    Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)

    ''' <summary>
    '''     Specifies a SelectionCompletedEventHandler to be called when selection completed.
    ''' </summary>
    Event SelectionCompleted As SelectionCompletedEventHandler

    ''' <summary>
    '''     Specifies a SelectionChangedEventHandler to be called when selection has changed.
    ''' </summary>
    Event SelectionChanged As SelectionChangedEventHandler
End Interface

''' <summary>
'''     Defines methods and properties for selecting graphics objects of a given geometry type.
''' </summary>
''' <typeparam name="T">Geometry type</typeparam>
Public Interface IGraphicsSelector(Of T)

    ''' <summary>
    '''     Specifies a SelectionCompletedEventHandler to be called when selection completed.
    ''' </summary>
    Event SelectionCompleted(sender As Object, e As SelectionCompletedEventArgs(Of T))

    ''' <summary>
    '''     Specifies a SelectionChangedEventHandler to be called when selection has changed.
    ''' </summary>
    Event SelectionChanged(sender As Object, e As SelectionChangedEventArgs(Of T))
End Interface

End Namespace
