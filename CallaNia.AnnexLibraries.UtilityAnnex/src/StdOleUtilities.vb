Imports System.Drawing
Imports System.Windows.Forms
Imports stdole

''' <summary>
''' Converts images to the OLE picture type that COM methods take.
''' </summary>
Public Class StdOleUtilities

#Region " Public Methods"

  ''' <summary>
  ''' The icon's image as an OLE picture.
  ''' </summary>
  Public Shared Function ToIPictureDisp(ByVal icon As Icon) As IPictureDisp
    Using image As Bitmap = icon.ToBitmap()
      Return PictureConverter.ToIPictureDisp(image)
    End Using
  End Function

#End Region

#Region " Private Types"

  ''' <summary>
  ''' AxHost holds the framework's conversion to an OLE picture, as a protected member.
  ''' </summary>
  Private NotInheritable Class PictureConverter
    Inherits AxHost

    Private Sub New()
      MyBase.New(String.Empty)
    End Sub

    Public Shared Function ToIPictureDisp(ByVal image As Image) As IPictureDisp
      Return CType(GetIPictureDispFromPicture(image), IPictureDisp)
    End Function
  End Class

#End Region

End Class
