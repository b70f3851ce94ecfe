' Writes three integer CL codes onto selected operations just before Esprit outputs the CL file.
' The BeforeClfileOutput event from the operations field, assigned elsewhere on document
' initialisation, passes each operation to SetFeatureCLCodes. For profile, thread, rotary,
' noncircular-bore and chamfer technologies, it reads the feature chain's start-to-end direction
' and whether its extremities lie above or below Y zero. The CL code numbers come from project
' settings.
Imports CallaNia.AnnexLibraries
Imports CallaNia.AnnexLibraries.EspritAnnex


Module Main


  ''' <summary>
  ''' Values match Math.Sign results, so a summed sign maps straight onto a member.
  ''' </summary>
  Public Enum espFeaturePosition
    espFeatureAboveCenter = 1
    espFeatureBelowCenter = -1
    espFeatureOnCenter = 0
  End Enum


#Region "Constants"


  Private Const FeaturePositionName As String = "FeaturePosition"
  Private Const FeatureDirectionXName As String = "FeatureDirectionX"
  Private Const FeatureDirectionZName As String = "FeatureDirectionZ"


#End Region


#Region "Fields"


  Friend WithEvents operations As Esprit.Operations


  ''' <summary>
  ''' Read once from settings when the module initialises; later settings changes are not seen.
  ''' </summary>
  Private featurePositionCLCode As Integer = My.Settings.FeaturePositionCLCode
  Private featureDirectionXCLCode As Integer = My.Settings.FeatureDirectionXCLCode
  Private featureDirectionZCLCode As Integer = My.Settings.FeatureDirectionZCLCode


#End Region


#Region "Methods"


  Private Sub Operations_BeforeClfileOutput(ByVal [Operation] As Object) Handles operations.BeforeClfileOutput

    SetFeatureCLCodes([Operation])

  End Sub


  ''' <summary>
  ''' Returns only the sign of each axis difference, e.g. start (0,5,2) and end (10,5,-3) give {1,
  ''' 0, -1}.
  ''' </summary>
  Private Function FindFeatureDirection(ByVal featureChain As Esprit.FeatureChain) As Integer()

    ' Convert the direction to a unit vector:
    Dim points() As Esprit.Point = {featureChain.Extremity(EspritConstants.espExtremityType.espExtremityStart), featureChain.Extremity(EspritConstants.espExtremityType.espExtremityEnd)}
    With points(1)
      Return New Integer(2) {Math.Sign(.X - points(0).X), Math.Sign(.Y - points(0).Y), Math.Sign(.Z - points(0).Z)}
    End With

  End Function


  Private Function FindFeaturePosition(ByVal featureChain As Esprit.FeatureChain) As espFeaturePosition

    Dim featurePosition As Integer = 0
    With featureChain
      ' Each extremity adds the sign of its Y, e.g. Y values 4 and -2 give 1 + -1 = 0 (OnCenter),
      ' while 4 and 0 give 1 (AboveCenter).
      For Each extremityType As EspritConstants.espExtremityType In System.Enum.GetValues(GetType(EspritConstants.espExtremityType))
        featurePosition += Math.Sign(.Extremity(extremityType).Y)
      Next
    End With
    Return Math.Sign(featurePosition)

  End Function


  Private Sub SetFeatureCLCodes(ByVal operation As Esprit.Operation)

    Dim technology As EspritTechnology.Technology = DirectCast(operation.Technology, EspritTechnology.Technology)
    ' Operations with any other technology type are left without these codes.
    Select Case technology.TechnologyType

    Case EspritConstants.espTechnologyType.espLatheBoreNoncircular, EspritConstants.espTechnologyType.espLatheMillFullProfileRotary, _
        EspritConstants.espTechnologyType.espLatheMillInternalProfileThread, EspritConstants.espTechnologyType.espLatheMillProfile, _
        EspritConstants.espTechnologyType.espLatheMillProfileThread, EspritConstants.espTechnologyType.espLatheTurnFullProfileRotary, _
        EspritConstants.espTechnologyType.espMillChamfer

      ' DirectCast throws if the operation's feature is not a FeatureChain.
      Dim featureChain As Esprit.FeatureChain = DirectCast(operation.Feature, Esprit.FeatureChain)

      ' Get the feature direction and position:
      Dim featureDirection As Integer() = FindFeatureDirection(featureChain)
      ' The Z code below receives direction index 0 (the X sign) and the X code receives index 1
      ' (the Y sign); the Z sign is not written.
      Dim featurePosition As espFeaturePosition = FindFeaturePosition(featureChain)

      ' Set the cl code for feature direction Z:
      EspritAnnex.TechnologyParameterUtilities.TrySetIntegerCLCode(technology, featureDirectionZCLCode, featureDirection(0), FeatureDirectionZName)

      ' Set the cl code for feature direction X:
      EspritAnnex.TechnologyParameterUtilities.TrySetIntegerCLCode(technology, featureDirectionXCLCode, featureDirection(1), FeatureDirectionXName)

      ' Set the cl code for feature position:
      EspritAnnex.TechnologyParameterUtilities.TrySetIntegerCLCode(technology, featurePositionCLCode, featurePosition, FeaturePositionName)

    End Select

  End Sub


#End Region


End Module
