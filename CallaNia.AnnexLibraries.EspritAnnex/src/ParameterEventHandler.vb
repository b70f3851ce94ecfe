''' <summary>
''' Binds one parameter to one OnModify delegate and subscribes it as soon as it is built. The
''' _OnModifyHandlerAdded flag records whether the delegate is currently attached, so repeated add
''' calls never subscribe it twice and remove calls detach only what was attached.
''' </summary>
Public Class ParameterEventHandler
    Private _Parameter As EspritTechnology.Parameter
    Private _OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler
    Private _OnModifyHandlerAdded As Boolean

    Public Sub New(parameter As EspritTechnology.Parameter, OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler)
        _Parameter = parameter
        _OnModifyEventHandler = OnModifyEventHandler
        AddOnModifyHandler()
    End Sub

    Public Sub AddOnModifyHandler()
        If Not (_OnModifyHandlerAdded) Then
            ' Subscribes through the Parameter property with the stored delegate instance, and
            ' RemoveOnModifyHandler must pass that same instance for the detach to match.
            AddHandler Parameter.OnModify, _OnModifyEventHandler
            _OnModifyHandlerAdded = True
        End If
    End Sub

    Public Sub RemoveOnModifyHandler()
        If _OnModifyHandlerAdded Then
            RemoveHandler Parameter.OnModify, _OnModifyEventHandler
            _OnModifyHandlerAdded = False
        End If
    End Sub

    Public ReadOnly Property Parameter As EspritTechnology.Parameter
        Get
            Return _Parameter
        End Get
    End Property

    Public ReadOnly Property OnModifyEventHandler As EspritTechnology._IParameterEvents_OnModifyEventHandler
        Get
            Return _OnModifyEventHandler
        End Get
    End Property

    Public ReadOnly Property OnModifyHandlerAdded As Boolean
        Get
            Return _OnModifyHandlerAdded
        End Get
    End Property
End Class
