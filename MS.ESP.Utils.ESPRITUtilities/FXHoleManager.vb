''' <summary>
''' The CAD features a hole recognition runs on: collected from CAD files (or from the features of
''' selected faces), each once, and handed over to the host's hole recognition.
''' </summary>
Public Class FXHoleManager

    Private _FXCadFeatures As New Esprit.CadFeatures

    ''' <summary>
    ''' The CAD features collected so far.
    ''' </summary>
    Public ReadOnly Property FXCadFeatures() As Esprit.CadFeatures
        Get
            Return _FXCadFeatures
        End Get
    End Property

    ''' <summary>
    ''' Adds the CAD features not collected yet; with a Filter only those it accepts (Nothing: all).
    ''' </summary>
    Public Sub SetCadFeatures(ByVal Document As Esprit.Document, ByVal CadFeatures As Esprit.CadFeatures, ByVal Filter As Predicate(Of Esprit.CadFeature))
        For Each Feature As Esprit.CadFeature In CadFeatures
            If Filter IsNot Nothing AndAlso Not Filter(Feature) Then Continue For
            If _Contains(Feature) Then Continue For
            _FXCadFeatures.Add(Feature)
        Next
    End Sub

    ''' <summary>
    ''' Runs the document's hole recognition on the features of TargetHoles, or on this manager's
    ''' features (all holes) when TargetHoles is Nothing. The new hole features are appended to the
    ''' document's FeaturePtops.
    ''' </summary>
    Public Sub DoFeatureRecognition(ByVal Document As Esprit.Document, ByVal TargetHoles As FXHoleManager)
        If TargetHoles Is Nothing Then
            Document.FeatureRecognition.RecognizeHoles(_FXCadFeatures)
        Else
            Document.FeatureRecognition.RecognizeHoles(TargetHoles.FXCadFeatures)
        End If
    End Sub

    Private Function _Contains(ByVal Feature As Esprit.CadFeature) As Boolean
        For Each Item As Esprit.CadFeature In _FXCadFeatures
            If Item Is Feature Then Return True
        Next
        Return False
    End Function

End Class
