Imports CallaNia.TechPageAnnex

Public Class DimensioningUtilitiesActive
    Inherits DimensioningUtilities

#Region " Settings: Set on load "

    ''' <summary>
    ''' Scales the dimensioning parameters.
    ''' </summary>
    ''' <param name="scaleFactor">
    ''' <para>
    ''' Factor by which to scale the annotation.
    ''' </para>
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Overloads Shared Sub ScaleDimensioningParameters(ByVal scaleFactor As Double)
        ' Scaling applies to the application's active configuration, not to a document. The
        ' base overload does the work.
        ScaleDimensioningParameters(ApplicationManager.ActiveConfiguration, scaleFactor)
    End Sub

#End Region


End Class
