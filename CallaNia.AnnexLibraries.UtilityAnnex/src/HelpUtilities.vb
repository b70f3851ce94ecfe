Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Finds an add-in's compiled help file and shows message boxes whose Help button opens it.
''' </summary>
Public Class HelpUtilities

#Region " Public Methods"

  ''' <summary>
  ''' Looks for the help file in the culture's folder under directory ("de-DE"), then in its
  ''' parent culture's folder ("de"), then in directory itself. Returns the first path found, or
  ''' Nothing when the file is in none of them.
  ''' </summary>
  Public Shared Function BuildHelpFilePath(ByVal directory As String, ByVal helpFileName As String, ByVal culture As CultureInfo) As String
    If String.IsNullOrWhiteSpace(directory) OrElse String.IsNullOrWhiteSpace(helpFileName) Then Return Nothing

    Dim folders As New List(Of String)
    Dim currentCulture As CultureInfo = culture
    Do While currentCulture IsNot Nothing AndAlso Not String.IsNullOrEmpty(currentCulture.Name)
      folders.Add(Path.Combine(directory, currentCulture.Name))
      currentCulture = currentCulture.Parent
    Loop
    folders.Add(directory)

    For Each folder As String In folders
      Dim helpFilePath As String = Path.Combine(folder, helpFileName)
      If File.Exists(helpFilePath) Then Return helpFilePath
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Shows a message box owned by owner. With a help file path the box has a Help button that
  ''' opens the file at helpTopic; with none it is a plain message box.
  ''' </summary>
  Public Shared Function ShowMessageBox(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String,
                                        ByVal helpFilePath As String, ByVal helpTopic As String,
                                        ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon,
                                        ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
    If String.IsNullOrWhiteSpace(helpFilePath) Then
      Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
    End If
    Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton, 0, helpFilePath, HelpNavigator.Topic, helpTopic)
  End Function

#End Region

End Class
