''' <summary>
''' A radio button.
''' </summary>
Public Class RadioButton
    Inherits System.Windows.Forms.RadioButton
End Class
