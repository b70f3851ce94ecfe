''' <summary>
''' A button; with OverrideFocusManagement it does not take the focus when clicked.
''' </summary>
Public Class Button
    Inherits System.Windows.Forms.Button

    Private _OverrideFocusManagement As Boolean

    Public Property OverrideFocusManagement() As Boolean
        Get
            Return _OverrideFocusManagement
        End Get
        Set(ByVal Value As Boolean)
            _OverrideFocusManagement = Value
            SetStyle(ControlStyles.Selectable, Not Value)
        End Set
    End Property

End Class
