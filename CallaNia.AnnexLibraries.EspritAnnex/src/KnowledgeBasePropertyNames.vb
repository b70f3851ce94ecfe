Public Class KnowledgeBasePropertyNames
    ''' <summary>
    ''' Constants are fixed at compile time, so the array can list them before their
    ''' declarations. It holds the eleven document-setup names only.
    ''' </summary>
    Public Shared ReadOnly DocumentSetupPropertyNames As String() = {KbmPartId, KbmPartName, KbmStandardId,
                                                                     KbmStandardName, KbmPartMaterialClassId,
                                                                     KbmPartMaterialClassName, KbmPartMaterialConditionId,
                                                                     KbmPartMaterialConditionName, KbmZFeedRateFactor,
                                                                     KbmTechDefaultId, KbmTechDefaultName}

    ''' <summary>as Numeric Value </summary>
    Public Const KbmPartId As String = "KBM_PartId"

    ''' <summary>as Text    </summary>
    Public Const KbmPartName As String = "KBM_PartName"

    ''' <summary>as Numeric Value </summary>
    Public Const KbmStandardId As String = "KBM_StandardId"

    ''' <summary>as Text    </summary>
    Public Const KbmStandardName As String = "KBM_StandardName"

    ''' <summary>as Numeric Value </summary>
    Public Const KbmPartMaterialClassId As String = "KBM_PartMaterialClassId"

    ''' <summary>as Text    </summary>
    Public Const KbmPartMaterialClassName As String = "KBM_PartMaterialClassName"

    ''' <summary>as Numeric Value </summary>
    Public Const KbmPartMaterialConditionId As String = "KBM_PartMaterialConditionId"

    ''' <summary>as Text    </summary>
    Public Const KbmPartMaterialConditionName As String = "KBM_PartMaterialConditionName"

    ''' <summary>as Text    </summary>
    Public Const KbmZFeedRateFactor As String = "KBM_ZFeedRateFactor"

    ''' <summary>as Numeric Value </summary>
    Public Const KbmTechDefaultId As String = "KBM_TechDefaultId"

    ''' <summary>as Text    </summary>
    Public Const KbmTechDefaultName As String = "KBM_TechDefaultName"

    ''' <summary>
    ''' This name and the two below are not part of DocumentSetupPropertyNames.
    ''' </summary>
    Public Const KbmProperties As String = "KBM_Properties"

    Public Const KbmFeatureType As String = "KBM_FeatureType"

    Public Const KbmKey As String = "KBM_Key"
End Class
