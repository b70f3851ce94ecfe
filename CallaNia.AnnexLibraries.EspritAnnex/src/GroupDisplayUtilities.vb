' Adjusts how the active document's group display draws zebra stripes and surface normals. Each
' setter writes directly into EspritManager.Document.GroupDisplay and takes either a Color,
' converted to an unsigned value, or that value itself. Sizes are made non-negative, and zero
' keeps the current setting. RandomizeZebra feeds random values into the setter, then switches
' plotting and refreshes.
Imports System.Drawing

Imports espConst = EspritConstants
Imports UA = CallaNia.AnnexLibraries.UtilityAnnex
Imports MA = CallaNia.AnnexLibraries.MathAnnex

Public Class GroupDisplayUtilities
    Private Const MaxColor As Integer = &HFFFFFF

    ''' <summary>
    ''' The plotting method is set before the refresh, so the redraw uses zebra plotting with the
    ''' parameters already written.
    ''' </summary>
    Private Shared Sub PlotZebra()
        With EspritManager.Document
            .GroupDisplay.PlottingMethod = espConst.espGroupPlottingMethod.espZebra
            .Refresh(espConst.espRefreshType.espRefreshGroupDisplay)
        End With
    End Sub

    Public Shared Sub RandomizeZebra()
        Dim colorPair() As UInteger = { _
            UA.ColorUtilities.GetRandomColor(), _
            UA.ColorUtilities.GetRandomColor() _
        }
        ' Resolution is omitted below, so it stays 0 and is left unchanged. A random width of 0
        ' likewise keeps StripWidth.
        Dim strWidth As Integer = MA.MathUtilities.GetRandom(0, 25, True)

        SetZebraParameters(colorPair(0), colorPair(1), , strWidth)
        PlotZebra()
    End Sub

    Public Shared Sub SetPorcupineParameters(ByVal color As Color, ByVal height As Integer)
        SetPorcupineParameters(UA.ColorUtilities.ToUInt32(color), height)
    End Sub

    Public Shared Sub SetPorcupineParameters(ByVal color As UInteger, ByVal height As Integer)
        With EspritManager.Document.GroupDisplay.NormalsParameters
            .Color = color

            ' A height of -5 becomes 5. Math.Abs throws OverflowException for Integer.MinValue.
            height = Math.Abs(height)
            If height > 0 Then .Height = height

        End With
    End Sub

    Public Shared Sub SetZebraParameters(ByVal color1 As Color, ByVal color2 As Color, _
                                         Optional ByVal resolution As Integer = 0, _
                                         Optional ByVal stripWidth As Integer = 0)
        SetZebraParameters(UA.ColorUtilities.ToUInt32(color1), UA.ColorUtilities.ToUInt32(color2), _
                           resolution, stripWidth)
    End Sub

    Public Shared Sub SetZebraParameters(ByVal color1 As UInteger, ByVal color2 As UInteger, _
            Optional ByVal resolution As Integer = 0, Optional ByVal stripWidth As Integer = 0)
        With EspritManager.Document.GroupDisplay.ZebraParameters
            .Color1 = color1
            .Color2 = color2

            ' Same rule as for height: -3 becomes 3, and 0 leaves the existing value.
            resolution = Math.Abs(resolution)
            If resolution > 0 Then .Resolution = resolution

            stripWidth = Math.Abs(stripWidth)
            If stripWidth > 0 Then .StripWidth = stripWidth
        End With
    End Sub

End Class
