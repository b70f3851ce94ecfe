Imports System.Globalization
Imports System.Resources

''' <summary>
''' Reads localized resources without throwing, so callers can fall back to built-in text.
''' </summary>
Public Class ResourcesUtilities

#Region " Public Methods"

  ''' <summary>
  ''' Returns Nothing when the name is missing, the manager is Nothing or the resources can't be
  ''' read. A Nothing culture means the current UI culture.
  ''' </summary>
  Public Shared Function GetString(ByVal resourceManager As ResourceManager, ByVal name As String, ByVal culture As CultureInfo) As String
    If resourceManager Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Nothing
    Try
      Return resourceManager.GetString(name, culture)
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

#End Region

End Class
