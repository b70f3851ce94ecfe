''' <summary>
''' Keeps one ParameterEventHandler per parameter, keyed by the parameter's Name rather than by
''' instance. TrySetValue detaches the handler while it writes the value, so its own write does not
''' raise the registered OnModify delegate, and then reattaches it. RemoveAll detaches every handler
''' but keeps the entries, so a later add call reattaches the delegate stored first.
''' </summary>
Public Class ParameterEventManager
    Private ReadOnly EventHandlers As Dictionary(Of String, ParameterEventHandler) = New Dictionary(Of String, ParameterEventHandler)()

    Public Sub AddOnModifyHandler(parameter As EspritTechnology.Parameter, OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler)

        If parameter Is Nothing Then Return
        Dim eventHandler As ParameterEventHandler = Nothing
        ' When an entry for this name already exists, the delegate passed in is ignored and the
        ' one stored first is reattached.
        If Not EventHandlers.TryGetValue(parameter.Name, eventHandler) Then
            eventHandler = New ParameterEventHandler(parameter, OnModifyEventHandler)
            EventHandlers.Add(parameter.Name, eventHandler)
        Else
            eventHandler.AddOnModifyHandler()
        End If
    End Sub

    Public Function OnModifyEventHandlerAdded(parameter As EspritTechnology.Parameter) As Boolean
        Dim eventHandler As ParameterEventHandler = Nothing
        ' Returns False both for a name never registered and for a handler that is currently
        ' detached.
        Return EventHandlers.TryGetValue(parameter.Name, eventHandler) AndAlso eventHandler.OnModifyHandlerAdded
    End Function

    Public Sub RemoveAll()
        Dim parameterEventHandlers = EventHandlers.Values.ToList
        parameterEventHandlers.ForEach(Sub(item) item.RemoveOnModifyHandler())
    End Sub

    Public Sub RemoveOnModifyHandler(parameter As EspritTechnology.Parameter)
        If parameter Is Nothing Then Return
        Dim eventHandler As ParameterEventHandler = Nothing
        If EventHandlers.TryGetValue(parameter.Name, eventHandler) Then
            eventHandler.RemoveOnModifyHandler()
        End If
    End Sub

    Public Function TrySetValue(parameter As EspritTechnology.Parameter, newValue As Object) As Boolean
        If parameter Is Nothing Then Return False
        Dim eventHandler As ParameterEventHandler = Nothing

        If EventHandlers.TryGetValue(parameter.Name, eventHandler) Then
            eventHandler.RemoveOnModifyHandler()
        End If
        ' If assigning Value throws, the exception is swallowed and the result stays False, but
        ' the handler is still reattached below.
        Dim retVal As Boolean = False
        Try
            parameter.Value = newValue
            retVal = True
        Catch ex As Exception
        End Try

        If eventHandler IsNot Nothing Then
            eventHandler.AddOnModifyHandler()
        End If
        Return retVal

    End Function

End Class
