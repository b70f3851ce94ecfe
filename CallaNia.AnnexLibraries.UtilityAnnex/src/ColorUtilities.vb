Imports System.Drawing

''' <summary>
''' Colour conversions for the host, which takes colours as OLE values (0x00BBGGRR).
''' </summary>
Public Class ColorUtilities

#Region " Fields"

  Private Const MaxOleColor As Integer = &HFFFFFF

  Private Shared ReadOnly _Random As New Random()

#End Region

#Region " Public Methods"

  ''' <summary>
  ''' A random opaque colour as an OLE value, 0 to 0xFFFFFF.
  ''' </summary>
  Public Shared Function GetRandomColor() As UInteger
    SyncLock _Random
      Return CUInt(_Random.Next(0, MaxOleColor + 1))
    End SyncLock
  End Function

  ''' <summary>
  ''' ColorTranslator.ToOle packs the colour as 0x00BBGGRR and drops alpha, so transparency is
  ''' never carried by the colour. For example, Red (255,0,0) gives 255, Green (0,128,0) gives
  ''' 32768 and Blue (0,0,255) gives 16711680.
  ''' </summary>
  Public Shared Function ToUInt32(ByVal color As Color) As UInteger
    Return CType(ColorTranslator.ToOle(color), UInteger)
  End Function

#End Region

End Class
