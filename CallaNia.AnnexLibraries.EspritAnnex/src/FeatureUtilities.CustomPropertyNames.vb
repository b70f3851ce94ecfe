''' <summary>
''' These keys all carry the DraftConicFeature_ prefix, unlike OpenEdge above; a property is
''' found only by its exact key string.
''' </summary>
Public NotInheritable Class FeatureCustomProperties
    ''' <summary>
    ''' A XML boolean (True/False string value) custom property key that denotes if a FeatureChain is open/closed.
    ''' </summary>
    Public Const OpenEdge As String = "Feature_OpenEdge"

    Public Const TaperAngleStart As String = "DraftConicFeature_TaperAngleStart"
    Public Const TaperAngleEnd As String = "DraftConicFeature_TaperAngleEnd"
    Public Const LandOffsetStart As String = "DraftConicFeature_LandOffsetStart"
    Public Const LandOffsetEnd As String = "DraftConicFeature_LandOffsetEnd"
    Public Const RadiusStyle As String = "DraftConicFeature_RadiusStyle"
End Class
