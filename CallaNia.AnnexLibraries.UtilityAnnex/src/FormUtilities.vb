Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Helpers for forms: a window handle as an owner, a hidden parent form, and locations kept on
''' screen.
''' </summary>
Public Class FormUtilities

#Region " Public Methods"

  ''' <summary>
  ''' A form that is never shown, to parent help and message windows when the caller has none.
  ''' Dispose it after use.
  ''' </summary>
  Public Shared Function GetHiddenForm(ByVal startPosition As FormStartPosition) As Form
    Dim hiddenForm As New Form With {
      .StartPosition = startPosition,
      .FormBorderStyle = FormBorderStyle.None,
      .ShowInTaskbar = False,
      .Size = New Size(1, 1),
      .Opacity = 0
    }
    Return hiddenForm
  End Function

  ''' <summary>
  ''' Moves the form to location when the form, at its current size, would still be seen there on
  ''' one of the screens; otherwise the form keeps its location. A saved location from a screen
  ''' that is no longer attached is so ignored.
  ''' </summary>
  Public Shared Sub ValidateScreenLocation(ByVal form As Form, ByVal location As Point)
    Dim bounds As New Rectangle(location, form.Size)
    For Each display As Screen In Screen.AllScreens
      If display.WorkingArea.IntersectsWith(bounds) Then
        form.StartPosition = FormStartPosition.Manual
        form.Location = location
        Return
      End If
    Next
  End Sub

#End Region

#Region " Public Types"

  ''' <summary>
  ''' A window handle, e.g. the host application's main window, as an owner for forms and
  ''' message boxes.
  ''' </summary>
  Public Class WindowWrapper
    Implements IWin32Window

    Private ReadOnly _Handle As IntPtr

    Public Sub New(ByVal handle As IntPtr)
      _Handle = handle
    End Sub

    Public ReadOnly Property Handle As IntPtr Implements IWin32Window.Handle
      Get
        Return _Handle
      End Get
    End Property
  End Class

#End Region

End Class
