Imports System.Configuration
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Remembers a form's location and size in application settings named after the form:
''' &lt;FormName&gt;Location and &lt;FormName&gt;Size. Settings the class does not hold are skipped.
''' The values are restored when the form loads and stored when it closes.
''' </summary>
Public Class FormManager

#Region " Fields"

  Private Const LocationSuffix As String = "Location"

  Private Const SizeSuffix As String = "Size"

  Private WithEvents _Form As Form

  Private ReadOnly _Settings As ApplicationSettingsBase

  Private ReadOnly _SaveSettings As Boolean

#End Region

#Region " Constructors"

  ''' <summary>
  ''' With saveSettings True the settings are also written to their store (Save) when the form
  ''' closes; with False they are only changed in memory and the owner saves them.
  ''' </summary>
  Public Sub New(ByVal form As Form, ByVal settings As ApplicationSettingsBase, ByVal saveSettings As Boolean)
    _Form = form
    _Settings = settings
    _SaveSettings = saveSettings
  End Sub

#End Region

#Region " Private Methods"

  Private Function HasSetting(ByVal name As String) As Boolean
    Return _Settings IsNot Nothing AndAlso _Settings.Properties(name) IsNot Nothing
  End Function

  Private Sub _Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles _Form.Load
    Dim sizeName As String = _Form.Name & SizeSuffix
    Dim locationName As String = _Form.Name & LocationSuffix

    If HasSetting(sizeName) Then
      Dim savedSize As Size = CType(_Settings(sizeName), Size)
      If Not savedSize.IsEmpty Then _Form.Size = savedSize
    End If
    If HasSetting(locationName) Then
      FormUtilities.ValidateScreenLocation(_Form, CType(_Settings(locationName), Point))
    End If
  End Sub

  Private Sub _Form_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles _Form.FormClosing
    If _Form.WindowState <> FormWindowState.Normal Then Return

    Dim sizeName As String = _Form.Name & SizeSuffix
    Dim locationName As String = _Form.Name & LocationSuffix

    If HasSetting(sizeName) Then _Settings(sizeName) = _Form.Size
    If HasSetting(locationName) Then _Settings(locationName) = _Form.Location
    If _SaveSettings Then _Settings.Save()
  End Sub

#End Region

End Class
