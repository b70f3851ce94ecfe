Imports System.Runtime.InteropServices
Imports ESPRIT

Partial Public Class CLCodes
    ''' <summary>
    ''' Some frequently used CL codes as string constants.
    ''' </summary>
    Partial Public Class CLStr
        ''' <summary>
        ''' Step is a reserved word in Visual Basic, so this declaration needs the brackets to use
        ''' it as a constant name.
        ''' </summary>
        Public Const [Step] As String = "281"

        ''' <summary>
        ''' From here the names run in alphabetical order, so a new name belongs in its sorted
        ''' place. Declaring a name twice is a compile error, but repeating a value is allowed and
        ''' happens often.
        ''' </summary>
        Public Const AboveClearance As String = "3319"
        Public Const AccelerationControl As String = "6521"
        Public Const AccelerationDistance As String = "1413"
        Public Const AccelerationReductionFactor As String = "6523"
        Public Const ACCornerRoundingValue As String = "563"
        Public Const ActivateThreadingExpert As String = "5276"
        Public Const AdaptiveControl As String = "147"
        Public Const AdaptOrientationToCurvature As String = "3208"
        Public Const AdditionalAngle As String = "3438"
        Public Const AdditionToOffset As String = "5336"
        Public Const AdditiveSubFeatures As String = "7400"
        Public Const AddSpringPass As String = "6518"
        Public Const AdvancedStrategies As String = "5460"
        Public Const AdvancedUserMode As String = "746"
        ''' <summary>
        ''' 5164 to 5168 here are also PrimaryCutSkim5CWRadius_5164 through
        ''' PrimaryCutSkim9CWRadius_5168.
        ''' </summary>
        Public Const AECIBehaviorAtThreading As String = "5164"
        ''' <summary>
        ''' The AEFA codes fall inside 5104 to 5125, the same range as the wire skim CW/CCW radius
        ''' codes. AEFASetPort and LandCutRoughCCWRadius are both 5115, and AEFAResetBit and
        ''' LandCutRoughCWRadius are both 5104.
        ''' </summary>
        Public Const AEFAMask As String = "5117"
        Public Const AEFAPortID As String = "5116"
        Public Const AEFAResetBit As String = "5104"
        Public Const AEFASetBit As String = "5107"
        Public Const AEFASetLevel As String = "5165"
        Public Const AEFASetPort As String = "5115"
        Public Const AEFASetPulse As String = "5123"
        Public Const AEFAWaitBit As String = "5110"
        Public Const AEFAWaitPort As String = "5118"
        Public Const AEROBehaviorAtUndercut As String = "5166"
        Public Const AERPReturnCutTechnology As String = "5167"
        Public Const AERRAfterReturnTechnology As String = "5168"
        Public Const AESFDropOutState As String = "5169"
        Public Const AgieVisionCollarType As String = "514"
        Public Const AgieVisionCorner As String = "236"
        ''' <summary>
        ''' HQ1/HS1 are 5049/5048, the same codes as PalletChangeMode and PalletSwivelSeconds. The 2
        ''' and 3 variants are 5035/5034 and 5051/5050, so the numbers in the names do not step by
        ''' one code.
        ''' </summary>
        Public Const AgieVisionHQ1 As String = "5049"
        Public Const AgieVisionHQ2 As String = "5035"
        Public Const AgieVisionHQ3 As String = "5051"
        Public Const AgieVisionHS1 As String = "5048"
        Public Const AgieVisionHS2 As String = "5034"
        Public Const AgieVisionHS3 As String = "5050"
        Public Const AgieVisionQuality As String = "302"
        Public Const AgieVisionRa1 As String = "581"
        Public Const AgieVisionRa2 As String = "587"
        Public Const AgieVisionTe1 As String = "586"
        Public Const AgieVisionTe2 As String = "588"
        Public Const AgieVisionTe3 As String = "598"
        Public Const AgieVisionTkm1 As String = "584"
        Public Const AgieVisionTkm2 As String = "589"
        Public Const AgieVisionTkm3 As String = "599"
        Public Const AIControlledApproach As String = "940"
        Public Const AICornerControl As String = "559"
        Public Const AirFlowSpeed As String = "7314"
        Public Const AlignmentCycle As String = "3432"
        Public Const AllContoursClosed As String = "1240"
        Public Const AllowanceForRapid As String = "1855"
        Public Const AllowInexactModel As String = "2935"
        Public Const AllowOffsetOverlap As String = "5251"
        Public Const AlternateCutDirection As String = "1705"
        Public Const AlternateIndexes As String = "5403"
        Public Const AlternatePasses As String = "3379"
        Public Const AlwaysCutRethreadWire As String = "5221"
        ''' <summary>
        ''' 216 is also AngleOfPasses, PassAngle, StartAngle_216, ThreadAngle_216 and
        ''' ThreadCuttingAngle.
        ''' </summary>
        Public Const Angle As String = "216"
        Public Const AngleBetweenAlignment As String = "3437"
        ''' <summary>
        ''' 217 is held by AngleBetweenPasses, ClearingStep, DepthOfCut, LateralPassIncrement,
        ''' MaxDepthOfCut, StepIncrement and StepOver. StepOver_7305 is a separate code.
        ''' </summary>
        Public Const AngleBetweenPasses As String = "217"
        Public Const AngleLimitation As String = "3254"
        Public Const AngleOfPasses As String = "216"
        Public Const AngleTolerance As String = "2215"
        Public Const ApplyRetractCondition As String = "3673"
        Public Const ApplySmoothLinks As String = "3364"
        Public Const ApproachAngle As String = "1237"
        Public Const ApproachChamferAngle As String = "731"
        Public Const ApproachChamferDist As String = "732"
        Public Const ApproachCoolant As String = "3671"
        Public Const ApproachCoolantPressure As String = "3672"
        Public Const ApproachInsideBoundary As String = "3277"
        Public Const ApproachMode As String = "729"
        Public Const ApproachSpindleDirection As String = "3670"
        ''' <summary>
        ''' ApproachSpindleSpeedRPM and ApproachSpindleSpeedSPM are the ProfitMilling spindle speed
        ''' codes, 6720 and 6721.
        ''' </summary>
        Public Const ApproachSpindleSpeedRPM As String = "6720"
        Public Const ApproachSpindleSpeedSPM As String = "6721"
        Public Const ApproachType As String = "3028"
        Public Const ArcAngle As String = "3303"
        Public Const ArcRadius As String = "3302"
        Public Const AreaOffset As String = "1257"
        Public Const AreasToRemachine As String = "1279"
        Public Const AsTechnoAgie As String = "747"
        Public Const AutoAxisAngleCheck As String = "1262"
        Public Const AutoCornerRounding As String = "237"
        Public Const AutoHardSync As String = "714"
        Public Const AutoHub As String = "6831"
        Public Const AutoMatchLineStrategy As String = "3006"
        Public Const AutomaticEndPassPosition As String = "6697"
        Public Const AutomaticIndexer As String = "5404"
        Public Const AutomaticStartPassPosition As String = "6696"
        Public Const AutomaticWireThreader As String = "5055"
        ''' <summary>
        ''' A _number suffix marks a second code under a name already in use. Here the suffix
        ''' repeats the value 510, against 5055 for the unsuffixed name.
        ''' </summary>
        Public Const AutomaticWireThreader_510 As String = "510"
        Public Const AutomaticWorkOffsetRotation As String = "3905"
        Public Const AutoPositioning As String = "401"
        Public Const AutoShroud As String = "6832"
        Public Const AutoSoftSync As String = "715"
        Public Const AutoSpindleSpeed As String = "1219"
        Public Const AutoTilt As String = "3410"
        Public Const AutoTiltMode As String = "3411"
        Public Const AxialLength As String = "3307"
        Public Const Axis As String = "5308"
        Public Const Axis1Angle As String = "215"
        Public Const Axis1Parked As String = "2512"
        Public Const Axis2Angle As String = "768"
        Public Const Axis2Parked As String = "2513"
        Public Const AxisPositionZ As String = "535"
        Public Const AxisRotation As String = "6698"
        Public Const AxisValue As String = "3422"
        Public Const BackClearanceAngle As String = "180"
        Public Const BackClearanceDistance As String = "876"
        Public Const BackwardDistance As String = "3429"
        Public Const BAngle As String = "3427"
        Public Const BarDiameter As String = "276"
        Public Const BarfeedSpindleID As String = "778"
        Public Const BarFeedType As String = "782"
        Public Const BaseCurveEndExtension As String = "3961"
        Public Const BaseCurveStartExtension As String = "3960"
        Public Const BeginTangentPassPercent As String = "6634"
        Public Const BiDirectional As String = "168"
        Public Const BladeRoughingStrategy As String = "6695"
        Public Const BladeRoughReferenceAxis As String = "6818"
        Public Const BladeStockAllowance As String = "6647"
        Public Const BMethodOfCalculation As String = "3444"
        Public Const BoreDepth As String = "3652"
        Public Const BoringBarType As String = "2529"
        Public Const BottomClearance As String = "2543"
        Public Const BottomClearance_3651 As String = "3651"
        Public Const BottomConditionDistance As String = "3674"
        Public Const BottomRadius As String = "370"
        Public Const BottomWallExtension As String = "3206"
        Public Const BottomZLimit As String = "1294"
        Public Const BottomZLimitFeature As String = "2003"
        Public Const BottomZLimitRemapped As String = "6876"
        Public Const BoundaryContour As String = "1228"
        Public Const BoundaryCut As String = "532"
        Public Const BoundaryFeature As String = "3151"
        Public Const BoundaryIslandFeatures As String = "3152"
        Public Const BoundaryProfiles As String = "3274"
        Public Const BridgeMovement As String = "1362"
        Public Const BridgePercentFeedrate As String = "1704"
        Public Const BurnToExitPoint As String = "230"
        Public Const CaclulateStock As String = "7233"
        Public Const CannedCycle As String = "271"
        Public Const CannedCycleNCOutput As String = "267"
        Public Const CarrierGasRate1 As String = "6944"
        Public Const CarrierGasRate2 As String = "6945"
        Public Const CarrierGasRate3 As String = "6946"
        Public Const CarrierGasRate4 As String = "6947"
        Public Const CastingFeature As String = "1761"
        Public Const CavityMovement As String = "1233"
        ''' <summary>
        ''' CCWBlendRadius, CCWRadius and InternalCornersRadiusValue_248 are one code. The CW
        ''' counterparts share 247 with ExternalCornersRadiusValue_247.
        ''' </summary>
        Public Const CCWBlendRadius As String = "248"
        Public Const CCWRadius As String = "248"
        Public Const CenterOfRotation As String = "3156"
        Public Const CenterPassDepthIncrement As String = "1393"
        Public Const CenterPassMovement As String = "6877"
        Public Const CenterPointX As String = "6242"
        Public Const CenterPointY As String = "6243"
        Public Const CenterPointZ As String = "6244"
        Public Const ChamferAngle As String = "3455"
        Public Const ChamferAngle_370 As String = "370"
        Public Const ChamferDiameter As String = "429"
        Public Const ChamferDistance As String = "3456"
        Public Const ChamferedHoles As String = "2021"
        Public Const ChamferedPockets As String = "2024"
        Public Const ChamferLengthLeadIn As String = "889"
        Public Const ChamferLengthLeadOut As String = "890"
        Public Const ChamferShape As String = "2527"
        Public Const ChangeDepth As String = "212"
        Public Const ChangePassStartPosition As String = "3269"
        Public Const ChannelID As String = "797"
        Public Const CharacterAngle As String = "6247"
        Public Const CharacterHeight As String = "6236"
        Public Const CharacterSlant As String = "6248"
        Public Const CharacterWidth As String = "6237"
        Public Const CharacterWidthPercent As String = "6238"
        Public Const CheckStockAllowance As String = "6688"
        Public Const CheckSurfaceMovement As String = "1045"
        Public Const CheckSurfaceOffset As String = "3273"
        Public Const CheckSurfaceStockAllowance As String = "1023"
        Public Const ChoiceOfEndPosition As String = "3440"
        Public Const ChoiceOfFace As String = "3441"
        Public Const ChuckNumber As String = "5310"
        Public Const CleanUpStock As String = "232"
        ''' <summary>
        ''' InitialClearance is 171, and Clearance is 172 with three further suffixed codes.
        ''' </summary>
        Public Const Clearance As String = "172"
        Public Const Clearance_303 As String = "303"
        Public Const Clearance_886 As String = "886"
        Public Const Clearance_5028 As String = "5028"
        Public Const ClearanceAlongCut As String = "407"
        Public Const ClearanceMode As String = "375"
        Public Const ClearanceOffEdge As String = "5018"
        Public Const ClearancePattern As String = "5339"
        Public Const ClearanceStrategy As String = "5341"
        Public Const ClearingStep As String = "217"
        Public Const ClippingDistance As String = "6992"
        Public Const ClippingEntity As String = "6991"
        Public Const CmdFileName As String = "604"
        Public Const CodeSequence As String = "751"
        Public Const COEMode As String = "5332"
        Public Const CollarAlpha1 As String = "5041"
        Public Const CollarAlpha2 As String = "5043"
        Public Const CollarZ1 As String = "5040"
        Public Const CollarZ2 As String = "5042"
        Public Const CollisionAngle As String = "879"
        Public Const CollisionChecking As String = "442"
        Public Const CollisionDetection As String = "6630"
        Public Const CollisionDetection_235 As String = "235"
        Public Const CollisionDetection_725 As String = "725"
        Public Const CollisionDistance As String = "878"
        Public Const CollisionTolerance As String = "3471"
        Public Const CombineArcsTolerance As String = "5463"
        Public Const CombineElements As String = "2028"
        Public Const Comment As String = "7"
        ''' <summary>
        ''' 604 is also CmdFileName, MainProgramNumber, ObjectFilename and String604. ProgramNumber
        ''' is the separate code 155.
        ''' </summary>
        Public Const CompensationTable As String = "604"
        Public Const ConcentricFrom As String = "3374"
        Public Const Condition1 As String = "194"
        Public Const Condition2 As String = "640"
        Public Const ConditionSwitch As String = "229"
        Public Const ConicalCornerMode As String = "556"
        Public Const ConicalCornerRounding As String = "237"
        Public Const ConstantArea As String = "6712"
        Public Const ConstantRemovalRate As String = "189"
        Public Const ContactCornerRadius As String = "3328"
        Public Const ContourDirection As String = "222"
        Public Const ContourHeight As String = "297"
        Public Const ContouringMode As String = "505"
        Public Const ContourNumber As String = "6906"
        Public Const ContourPassMovement As String = "3264"
        ''' <summary>
        ''' ContourStrategy is 213, also CutOffSequence, FirstRoughCutOn and StopCode.
        ''' ContourStrategy1 and ContourStrategy_5224 are both 5224.
        ''' </summary>
        Public Const ContourStrategy As String = "213"
        Public Const ContourStrategy_5224 As String = "5224"
        Public Const ContourStrategy1 As String = "5224"
        Public Const ContourToExit As String = "5326"
        Public Const ContourType As String = "594"
        Public Const ContourType_7410 As String = "7410"
        Public Const ControlDiameter As String = "6825"
        Public Const ControlDiameter_103 As String = "103"
        Public Const ControlEdge As String = "266"
        Public Const ControlEdgeShift As String = "699"
        Public Const ControlledApproach As String = "940"
        Public Const ControlPoint As String = "7450"
        Public Const ControlPointName As String = "7461"
        Public Const ControlPoints As String = "7451"
        Public Const ControlPointType As String = "7460"
        Public Const ControlPointZOffset As String = "7462"
        Public Const ConvertArcToPolygon As String = "5467"
        ''' <summary>
        ''' 214 is also Flush, Flushing_214 and NozzleFlowRate, while Flushing is 298. Coolant_7254,
        ''' CoolantCode_7254 and NewCoolant are all 7254, and CoolantCode is 6761.
        ''' </summary>
        Public Const Coolant As String = "214"
        Public Const Coolant_7254 As String = "7254"
        Public Const CoolantCode As String = "6761"
        Public Const CoolantCode_7254 As String = "7254"
        Public Const CoolantOverride As String = "7101"
        Public Const CoolantPressure As String = "6775"
        Public Const CoordinateMode As String = "142"
        Public Const CoordinateSystem As String = "525"
        Public Const CoreStrategy As String = "5337"
        Public Const Corner As String = "5345"
        Public Const CornerDraftAngle As String = "1290"
        Public Const CornerMachining As String = "1283"
        Public Const CornerRadius As String = "3330"
        Public Const CornerRadius_2538 As String = "2538"
        Public Const CornerRadiusMode As String = "282"
        Public Const CornerRadiusType As String = "372"
        Public Const CornerRoundingTolerance As String = "3331"
        Public Const CornerRoundingValue As String = "557"
        Public Const CornerRoundingValue_5273 As String = "5273"
        Public Const Corners As String = "295"
        Public Const CornerSlowDown As String = "295"
        Public Const CreateCurve As String = "6011"
        Public Const Criterion As String = "281"
        Public Const CrossAngle As String = "1261"
        Public Const CrossAngle_6022 As String = "6022"
        Public Const CrossAngleSide As String = "6966"
        Public Const CrossPocketFeatures As String = "3162"
        Public Const CurvePositionPercent As String = "6025"
        Public Const CurvePositionPercent_6016 As String = "6016"
        Public Const CurveTolerance As String = "3029"
        Public Const CurveType As String = "6707"
        Public Const CustomAxisEndPointX As String = "3243"
        Public Const CustomAxisEndPointY As String = "3244"
        Public Const CustomAxisEndPointZ As String = "3245"
        ''' <summary>
        ''' CustomAxisStartPoint X/Y/Z and CustomAxisEndPoint X/Y/Z, 3240 to 3245, are also the
        ''' Spine start and end point codes.
        ''' </summary>
        Public Const CustomAxisStartPointX As String = "3240"
        Public Const CustomAxisStartPointY As String = "3241"
        Public Const CustomAxisStartPointZ As String = "3242"
        Public Const CustomCycleDefinition As String = "6750"
        Public Const CustomCycleItemType As String = "6751"
        ''' <summary>
        ''' CustomSettingN is 630 + N for N from 1 to 40, so CustomSetting25 is 655. The names are
        ''' sorted as text, which places CustomSetting10 to 19 between 1 and 2.
        ''' </summary>
        Public Const CustomSetting1 As String = "631"
        ''' <summary>
        ''' The _Tool variants exist for 1 to 10 and are 1120 above their plain codes: 631 → 1751,
        ''' 640 → 1760.
        ''' </summary>
        Public Const CustomSetting1_Tool As String = "1751"
        ''' <summary>
        ''' 640 is also Condition2 and NumberOfRepetitions.
        ''' </summary>
        Public Const CustomSetting10 As String = "640"
        Public Const CustomSetting10_Tool As String = "1760"
        Public Const CustomSetting11 As String = "641"
        Public Const CustomSetting12 As String = "642"
        Public Const CustomSetting13 As String = "643"
        Public Const CustomSetting14 As String = "644"
        Public Const CustomSetting15 As String = "645"
        Public Const CustomSetting16 As String = "646"
        Public Const CustomSetting17 As String = "647"
        Public Const CustomSetting18 As String = "648"
        Public Const CustomSetting19 As String = "649"
        Public Const CustomSetting2 As String = "632"
        Public Const CustomSetting2_Tool As String = "1752"
        Public Const CustomSetting20 As String = "650"
        Public Const CustomSetting21 As String = "651"
        Public Const CustomSetting22 As String = "652"
        Public Const CustomSetting23 As String = "653"
        Public Const CustomSetting24 As String = "654"
        Public Const CustomSetting25 As String = "655"
        Public Const CustomSetting26 As String = "656"
        Public Const CustomSetting27 As String = "657"
        Public Const CustomSetting28 As String = "658"
        Public Const CustomSetting29 As String = "659"
        Public Const CustomSetting3 As String = "633"
        Public Const CustomSetting3_Tool As String = "1753"
        Public Const CustomSetting30 As String = "660"
        Public Const CustomSetting31 As String = "661"
        Public Const CustomSetting32 As String = "662"
        Public Const CustomSetting33 As String = "663"
        Public Const CustomSetting34 As String = "664"
        Public Const CustomSetting35 As String = "665"
        Public Const CustomSetting36 As String = "666"
        Public Const CustomSetting37 As String = "667"
        Public Const CustomSetting38 As String = "668"
        Public Const CustomSetting39 As String = "669"
        Public Const CustomSetting4 As String = "634"
        Public Const CustomSetting4_Tool As String = "1754"
        Public Const CustomSetting40 As String = "670"
        Public Const CustomSetting5 As String = "635"
        Public Const CustomSetting5_Tool As String = "1755"
        Public Const CustomSetting6 As String = "636"
        Public Const CustomSetting6_Tool As String = "1756"
        Public Const CustomSetting7 As String = "637"
        Public Const CustomSetting7_Tool As String = "1757"
        Public Const CustomSetting8 As String = "638"
        Public Const CustomSetting8_Tool As String = "1758"
        Public Const CustomSetting9 As String = "639"
        Public Const CustomSetting9_Tool As String = "1759"
        ''' <summary>
        ''' CustomSettingStrN is 1799 + N for N from 1 to 10, so CustomSettingStr10 is 1809. This
        ''' run is separate from the numeric custom settings at 631 to 670.
        ''' </summary>
        Public Const CustomSettingStr1 As String = "1800"
        Public Const CustomSettingStr10 As String = "1809"
        Public Const CustomSettingStr2 As String = "1801"
        Public Const CustomSettingStr3 As String = "1802"
        Public Const CustomSettingStr4 As String = "1803"
        Public Const CustomSettingStr5 As String = "1804"
        Public Const CustomSettingStr6 As String = "1805"
        Public Const CustomSettingStr7 As String = "1806"
        Public Const CustomSettingStr8 As String = "1807"
        Public Const CustomSettingStr9 As String = "1808"
        Public Const CustomType As String = "859"
        Public Const CustomVectorrY As String = "3252"
        Public Const CustomVectorX As String = "3251"
        Public Const CustomVectorZ As String = "3253"
        Public Const CutAcross As String = "3378"
        Public Const CutAllBlades As String = "6525"
        Public Const CutConcaveRegion As String = "3339"
        Public Const CutConditions As String = "610"
        Public Const CutHorizontalAreas As String = "1242"
        Public Const CutOffAdditionalClearance As String = "6741"
        Public Const CutOffDistance As String = "90"
        Public Const CutOffSequence As String = "213"
        Public Const CutOffStrategy As String = "5245"
        Public Const CutterCompNC As String = "245"
        Public Const CutTimes As String = "561"
        Public Const CutTimes_515 As String = "515"
        Public Const CuttingDirection As String = "3228"
        Public Const CuttingDirectionAngleWrstU As String = "6650"
        Public Const CuttingLength As String = "853"
        Public Const CuttingProfiles As String = "3366"
        Public Const CuttingSide As String = "234"
        Public Const CuttingSide_6822 As String = "6822"
        Public Const CuttingStrategy As String = "1361"
        Public Const CuttingStrategy_1238 As String = "1238"
        Public Const CuttingStrategy_1390 As String = "1390"
        Public Const CuttingType As String = "3291"
        Public Const CutTowardProfile As String = "3372"
        Public Const CutType As String = "5052"
        Public Const CutUpHillOnly As String = "3367"
        Public Const CutWireBeforeFirstMove As String = "5022"
        Public Const CWBlendRadius As String = "247"
        Public Const CWRadius As String = "247"
        Public Const CycleConfiguration As String = "803"
        Public Const CycleDefinition As String = "6768"
        Public Const CycleDefinitionItems As String = "6767"
        Public Const CycleMode As String = "5301"
        Public Const CycleMode_5025 As String = "5025"
        Public Const CycleType As String = "211"
        Public Const CylinderRadius As String = "3435"
        Public Const CylindricalFeatureTolerance As String = "3602"
        Public Const CylindricalInterpolation As String = "672"
        Public Const DatabaseInputUnit As String = "512"
        Public Const DataFromFeature As String = "5244"
        Public Const DeburrActivate As String = "6730"
        Public Const DeburrEndCutIndex As String = "6727"
        Public Const DeburrEndDistance As String = "6729"
        Public Const DeburrStartCutIndex As String = "6726"
        Public Const DeburrStartDistance As String = "6728"
        Public Const DeburrTechChange As String = "7014"
        Public Const DecelerationDistance As String = "1414"
        Public Const DecoratorsRespectLimits As String = "6850"
        Public Const DefaultLeadValue As String = "3023"
        Public Const DepartureAngle As String = "1236"
        Public Const DepthCalculation As String = "6842"
        Public Const DepthCalculation_1422 As String = "1422"
        Public Const DepthCalculation_6879 As String = "6879"
        Public Const DepthFromFeature As String = "1422"
        Public Const DepthIncrement As String = "6830"
        Public Const DepthMovementPlace As String = "1215"
        Public Const DepthOfCut As String = "217"
        Public Const DepthStrategy As String = "6840"
        Public Const DepthVariation As String = "355"
        Public Const DepthVariation_1422 As String = "1422"
        Public Const DescentAngle As String = "6800"
        ''' <summary>
        ''' 103 is also ControlDiameter_103, ReferenceDiameter, ToolDiameter and WireDiameter.
        ''' ControlDiameter is 6825, and WireDiameter_7313 is separate.
        ''' </summary>
        Public Const Diameter As String = "103"
        Public Const DiamondAngle As String = "2542"
        Public Const DieCornerReliefEnable As String = "6738"
        Public Const DifferenceZFeature As String = "2004"
        Public Const DigitizeInfo1 As String = "6005"
        Public Const DigitizeInfo2 As String = "6007"
        Public Const DimensionalTolerance As String = "2218"
        Public Const Direction As String = "450"
        Public Const Direction_222 As String = "222"
        Public Const DirectionAngle As String = "5309"
        Public Const DirectionOfToolAxis As String = "1225"
        Public Const DisplayErrorMessages As String = "2027"
        Public Const DisplayHoleUsage As String = "1227"
        Public Const Distance As String = "5305"
        Public Const Distance_5176 As String = "5176"
        Public Const Distance_3421 As String = "3421"
        Public Const Distance_531 As String = "531"
        Public Const DistanceForTechChange As String = "6736"
        Public Const DistanceMPtoPRX As String = "152"
        Public Const DistanceMPtoPRY As String = "153"
        Public Const DistanceMPtoPRZ As String = "154"
        Public Const DoubleLaminarTrack As String = "6914"
        Public Const DraftAngle As String = "6008"
        Public Const DraftedCornerIncrementalDepth As String = "1291"
        Public Const DrillDepth As String = "396"
        Public Const DrillHoleDiameter As String = "1372"
        Public Const DrillingDepth As String = "176"
        Public Const DriveCurve As String = "3175"
        Public Const DriveCurveEndExtension As String = "3963"
        Public Const DriveCurveStartExtension As String = "3962"
        Public Const DriveFeatureOnEdge As String = "3215"
        Public Const DriveProfile As String = "3213"
        Public Const DriveProfileOffset As String = "3216"
        Public Const DriveSegment As String = "3155"
        Public Const DriveSurface As String = "3224"
        Public Const DriveSurface_6014 As String = "6014"
        Public Const DrivingProfile As String = "3018"
        Public Const DwellRevolution As String = "3653"
        Public Const DwellTime As String = "212"
        ''' <summary>
        ''' DX shares 5044 with EntryExitRadius and EntryRadius_5044.
        ''' </summary>
        Public Const DX As String = "5044"
        Public Const DY As String = "5045"
        Public Const DynamicProgramZZeroOffset As String = "745"
        Public Const EdgeClearance As String = "345"
        Public Const EdgeCompRegister As String = "700"
        Public Const EdgePositionX As String = "157"
        Public Const EdgePositionY As String = "158"
        Public Const EdgePositionZ As String = "159"
        ''' <summary>
        ''' 700 is also EdgeCompRegister, ProcessAsCommand and ProcessMainAndSubFiles.
        ''' </summary>
        Public Const EdgeShiftRegister As String = "700"
        Public Const EdgeShiftRegister_528 As String = "528"
        Public Const EffectivePartHeight As String = "5030"
        Public Const EliminateSmallRadius As String = "496"
        Public Const EliminateSmallRadiusArcs As String = "494"
        Public Const EnableCavityDipIn As String = "724"
        Public Const EnableCheckCollisionsWithStock As String = "6633"
        Public Const EnableEndBitangency As String = "6636"
        Public Const EnablePartSurfacesSmoothing As String = "6526"
        Public Const EnableRTCP As String = "3200"
        Public Const EnableSmoothing As String = "3365"
        Public Const EnableStartBitangency As String = "6637"
        Public Const EnableZLimits As String = "6646"
        Public Const EnableZLimitsRemapped As String = "6874"
        Public Const EndArcAngle As String = "3316"
        Public Const EndArcRadius As String = "3314"
        Public Const EndCondition As String = "246"
        Public Const EndCondition_675 As String = "675"
        Public Const EndDeltaZ As String = "3370"
        Public Const EndElement As String = "3182"
        Public Const EndExtension As String = "5343"
        Public Const EndExtension_2928 As String = "2928"
        Public Const EndExtensionIn As String = "2928"
        Public Const EndExtensionLeads As String = "897"
        Public Const EndingDistance As String = "3237"
        Public Const EndLowerPointY As String = "6988"
        Public Const EndLowerPointZ As String = "6989"
        Public Const EndLowerX As String = "6987"
        Public Const EndOffsetPositioningType As String = "7232"
        Public Const EndOvercut As String = "6759"
        Public Const EndOvercutPercentage As String = "679"
        ''' <summary>
        ''' The X, Y and Z codes here are 6805, 6808 and 6692, which are not consecutive. The Start
        ''' and SinglePass sets interleave with them (X 6803–6805, Y 6806–6808, Z 6690–6692), so a Y
        ''' or Z code cannot be found by adding to an X code.
        ''' </summary>
        Public Const EndPassPositionValueX As String = "6805"
        Public Const EndPassPositionValueY As String = "6808"
        Public Const EndPassPositionValueZ As String = "6692"
        Public Const EndPointType As String = "395"
        Public Const EndPointX As String = "3334"
        Public Const EndPointX_3393 As String = "3393"
        Public Const EndPointY As String = "3335"
        Public Const EndPointY_3394 As String = "3394"
        Public Const EndProfile As String = "3377"
        Public Const EndRadius As String = "3347"
        Public Const EndTangentPassPercent As String = "6635"
        Public Const EndUpperPointX As String = "6981"
        Public Const EndUpperPointY As String = "6982"
        Public Const EndUpperPointZ As String = "6983"
        Public Const EngagementAngle As String = "1769"
        Public Const EngraveStrategy As String = "6254"
        Public Const EntryDistance As String = "227"
        Public Const EntryDistance_3666 As String = "3666"
        Public Const EntryExitClearance As String = "500"
        Public Const EntryExitRadius As String = "5044"
        Public Const EntryExitStrategy As String = "5032"
        Public Const EntryExitType As String = "5318"
        Public Const EntryFailure As String = "1377"
        Public Const EntryFeature As String = "6713"
        Public Const EntryFeedratePercent As String = "1412"
        Public Const EntryFeedratePercent_3667 As String = "3667"
        Public Const EntryHeight As String = "6910"
        Public Const EntryLength As String = "1295"
        Public Const EntryMode As String = "241"
        Public Const EntryMode_693 As String = "693"
        Public Const EntryMode_1265 As String = "1265"
        Public Const EntryMode_1020 As String = "1020"
        Public Const EntryModeSecondary As String = "1083"
        Public Const EntryModeSecondaryEnabled As String = "1088"
        Public Const EntryMovesAngle As String = "3388"
        Public Const EntryMovesStrategies As String = "3210"
        Public Const EntryMovesType As String = "3300"
        ''' <summary>
        ''' EntryPointX 3163 and EntryPointY 3164 pair with EntryPointZ at 2920, while
        ''' EntryPointZ_3165 continues the 3163 run. EntryPointX_2919 pairs with 2920.
        ''' </summary>
        Public Const EntryPointX As String = "3163"
        Public Const EntryPointX_2919 As String = "2919"
        Public Const EntryPointY As String = "3164"
        Public Const EntryPointZ As String = "2920"
        Public Const EntryPointZ_3165 As String = "3165"
        Public Const EntryPositionMode As String = "693"
        Public Const EntryPositionX As String = "5277"
        Public Const EntryPositionY As String = "5278"
        Public Const EntryPositionZ As String = "5279"
        Public Const EntryPtopFeature As String = "3150"
        Public Const EntryRadius As String = "226"
        Public Const EntryRadius_1267 As String = "1267"
        Public Const EntryRadius_5044 As String = "5044"
        Public Const EntryStrategy As String = "5032"
        Public Const EntryToContour As String = "5325"
        Public Const EntryType As String = "228"
        Public Const EntryType_5318 As String = "5318"
        Public Const EqualAnglesTolerance As String = "5465"
        Public Const espChannelDefinitionMode As String = "6681"
        Public Const espCustomAxisInputType As String = "6823"
        Public Const espPriorityOfIncrement As String = "6828"
        Public Const EvenPassesOnSteps As String = "554"
        Public Const ExitDistance As String = "5238"
        Public Const ExitHeight As String = "6911"
        Public Const ExitLength As String = "1296"
        Public Const ExitMode As String = "246"
        Public Const ExitMode_694 As String = "694"
        Public Const ExitMode_1266 As String = "1266"
        Public Const ExitMovesStrategies As String = "6833"
        Public Const ExitMovesType As String = "6834"
        ''' <summary>
        ''' ExitPointX 2921 pairs with ExitPointZ 2922, and ExitPointX_3186, ExitPointY 3187 and
        ''' ExitPointZ_3188 form the other run.
        ''' </summary>
        Public Const ExitPointX As String = "2921"
        Public Const ExitPointX_3186 As String = "3186"
        Public Const ExitPointY As String = "3187"
        Public Const ExitPointZ As String = "2922"
        Public Const ExitPointZ_3188 As String = "3188"
        Public Const ExitPositionMode As String = "694"
        Public Const ExitPositionX As String = "5280"
        Public Const ExitPositionY As String = "5281"
        Public Const ExitPositionZ As String = "5282"
        Public Const ExitRadius As String = "5239"
        Public Const ExitRadius_1268 As String = "1268"
        Public Const ExitRadius_5303 As String = "5303"
        Public Const ExitStrategy As String = "5301"
        Public Const ExitType As String = "5237"
        Public Const ExitType_5302 As String = "5302"
        Public Const ExperienceValue As String = "2216"
        Public Const ExpertPath As String = "618"
        Public Const ExtendFeatureExtremities As String = "5344"
        Public Const ExtensionDistance As String = "3457"
        Public Const ExtensionDistance_6836 As String = "6836"
        Public Const ExternalCorners As String = "5161"
        Public Const ExternalCornersRadiusValue As String = "5162"
        Public Const ExternalCornersRadiusValue_247 As String = "247"
        Public Const ExternalCornersSectors As String = "421"
        Public Const ExternalLinkClearance As String = "3193"
        Public Const ExternalLinkTolerance As String = "3192"
        Public Const ExternalLinkTransitionPointX As String = "3194"
        Public Const ExternalLinkTransitionPointY As String = "3195"
        Public Const ExternalLinkTransitionPointZ As String = "3196"
        Public Const ExternalRapidLinksStrategies As String = "3191"
        Public Const ExtraMoves As String = "409"
        Public Const ExtraPlungeDepth As String = "6703"
        Public Const Face As String = "6003"
        Public Const Faces As String = "6002"
        Public Const FastFeedClearance As String = "6845"
        Public Const FastProcessing As String = "1241"
        Public Const FeatureCovering As String = "3183"
        Public Const FeatureKey As String = "2902"
        Public Const Features As String = "6235"
        Public Const FeedbackPercent As String = "2217"
        Public Const FeedFromReturnPlane As String = "1545"
        Public Const FeedLength As String = "176"
        Public Const FeedLinks As String = "3214"
        Public Const FeedLinkType As String = "3310"
        Public Const FeedrateChangeDiameter As String = "2971"
        Public Const FeedrateOptimization As String = "6933"
        Public Const FeedrateOptimizationAngle1Acceleration As String = "6963"
        Public Const FeedrateOptimizationAngle1Speed As String = "6958"
        Public Const FeedrateOptimizationAngle2Acceleration As String = "6964"
        Public Const FeedrateOptimizationAngle2Speed As String = "6959"
        Public Const FeedrateOptimizationDistance As String = "6952"
        Public Const FeedrateOptimizationFeedPercent As String = "6951"
        Public Const FeedrateOptimizationMinimumFeed As String = "6953"
        Public Const FeedrateOptimizationMinimumFeedPercent As String = "6954"
        Public Const FeedrateOptimizationXAxisAcceleration As String = "6960"
        Public Const FeedrateOptimizationXAxisSpeed As String = "6955"
        Public Const FeedrateOptimizationYAxisAcceleration As String = "6961"
        Public Const FeedrateOptimizationYAxisSpeed As String = "6956"
        Public Const FeedrateOptimizationZAxisAcceleration As String = "6962"
        Public Const FeedrateOptimizationZAxisSpeed As String = "6957"
        Public Const FeedratePercentPastChangeDiameter As String = "2972"
        ''' <summary>
        ''' 191 is also RoughFeedrate, SpeedOfPositioning, WAxisApproachSpeed, XYFeedratePM,
        ''' ZFeedratePM_191 and the Sodick feedrates. ZFeedratePM itself is 192, so the plain Z name
        ''' and the XY name are different codes.
        ''' </summary>
        Public Const FeedratePM As String = "191"
        Public Const FeedratePM_6918 As String = "6918"
        ''' <summary>
        ''' 416 serves FeedratePR, FeedratePT, XYFeedratePT, ZFeedratePR and ZFeedratePT_416.
        ''' ZFeedratePT is 417.
        ''' </summary>
        Public Const FeedratePR As String = "416"
        Public Const FeedratePT As String = "416"
        Public Const FeedratePT_6919 As String = "6919"
        Public Const FeedReduction As String = "6887"
        Public Const FeedReductionDistance As String = "6888"
        Public Const FeedUnit As String = "193"
        Public Const FeedUnit_6920 As String = "6920"
        Public Const FeedVariation As String = "6950"
        Public Const FifthDepth As String = "362"
        Public Const FifthNumberOfPasses As String = "367"
        Public Const FillingOffset As String = "7306"
        Public Const FillingStrategy As String = "7304"
        Public Const FillingType As String = "6912"
        Public Const FinalAxisOrientation As String = "6872"
        Public Const FinalDepth As String = "3370"
        Public Const FinalRetractLength As String = "5232"
        Public Const FinalRetractMoveBetweenCuts As String = "5236"
        Public Const FinalRetractMoveType As String = "5236"
        Public Const FinalS As String = "224"
        Public Const FinalT As String = "210"
        Public Const FinalTandS As String = "550"
        Public Const FinalTankControl As String = "544"
        Public Const FinalWireControl As String = "543"
        Public Const FinishContouring As String = "1275"
        Public Const FinishCutterCompNC As String = "245"
        Public Const FinishCuttingStrategy As String = "1390"
        Public Const FinishDirection As String = "1427"
        Public Const FinishEnableExtraPlunge As String = "6701"
        Public Const FinishFeedratePM As String = "538"
        Public Const FinishFeedratePR As String = "539"
        Public Const FinishLeadInDistance As String = "2917"
        Public Const FinishLeadInNormalDistance As String = "2915"
        Public Const FinishLeadInOutDistance As String = "227"
        Public Const FinishLeadInOutRadius As String = "226"
        Public Const FinishLeadInOutType As String = "228"
        Public Const FinishLeadInRadius As String = "2911"
        Public Const FinishLeadInTangentDistance As String = "2913"
        Public Const FinishLeadInType As String = "1781"
        Public Const FinishLeadInXOffset As String = "2923"
        Public Const FinishLeadInZOffset As String = "2925"
        Public Const FinishLeadOutDistance As String = "2918"
        Public Const FinishLeadOutNormalDistance As String = "2916"
        Public Const FinishLeadOutRadius As String = "2912"
        Public Const FinishLeadOutTangentDistance As String = "2914"
        Public Const FinishLeadOutType As String = "1784"
        Public Const FinishLeadOutXOffset As String = "2924"
        Public Const FinishLeadOutZOffset As String = "2926"
        Public Const FinishMaximumFeedratePM As String = "544"
        Public Const FinishMaximumFeedratePT As String = "545"
        Public Const FinishMode As String = "505"
        Public Const FinishOffsetRegisterNC As String = "122"
        Public Const FinishOffsetRegisterValue As String = "225"
        Public Const FinishPass As String = "239"
        Public Const FinishPass_3180 As String = "3180"
        Public Const FinishPasses As String = "239"
        Public Const FinishPassesAfter As String = "1379"
        Public Const FinishPassesAround As String = "1383"
        Public Const FinishPassesExistAt As String = "1381"
        Public Const FinishPassIncrement As String = "1393"
        Public Const FinishSpindleSpeedRPM As String = "540"
        Public Const FinishSpindleSpeedSPM As String = "541"
        Public Const FinishSpringPasses As String = "239"
        ''' <summary>
        ''' 232 is also CleanUpStock, OffsetForFinish and SemiFinishStock.
        ''' </summary>
        Public Const FinishStockAllowance As String = "232"
        Public Const FinishStockAllowanceFloor As String = "1732"
        Public Const FinishStockAllowanceWalls As String = "1378"
        Public Const FinishStockX As String = "269"
        Public Const FinishStockZ As String = "268"
        Public Const FinishToolID As String = "711"
        Public Const FinishType As String = "1208"
        Public Const FinishTypeOfCut As String = "1764"
        Public Const FinishUseFeedSpeedKB As String = "1763"
        Public Const FinishXYFeedratePM As String = "538"
        Public Const FinishXYFeedratePT As String = "539"
        Public Const FinishZFeedratePM As String = "542"
        Public Const FinishZFeedratePT As String = "543"
        Public Const FirstAngle As String = "2207"
        ''' <summary>
        ''' The depth codes run from FirstDepth 358 to FifthDepth 362, and the pass counts from
        ''' FirstNumberOfPasses 363 to FifthNumberOfPasses 367. Step k is therefore 357 + k and 362
        ''' + k, and FirstDepth_898 lies outside that run.
        ''' </summary>
        Public Const FirstDepth As String = "358"
        Public Const FirstDepth_898 As String = "898"
        Public Const FirstNumberOfPasses As String = "363"
        Public Const FirstPassPercent As String = "3462"
        Public Const FirstPeckIncrement As String = "183"
        Public Const FirstProfile As String = "6012"
        Public Const FirstRoughCutOn As String = "213"
        Public Const FixedAngle As String = "3258"
        Public Const FixedAngleSync As String = "3473"
        Public Const FixtureName As String = "6732"
        Public Const FloorFinishAccelerationDistance As String = "1415"
        Public Const FloorFinishCuttingStrategy As String = "1716"
        Public Const FloorFinishDecelerationDistance As String = "1416"
        Public Const FloorFinishEdgeClearance As String = "1728"
        Public Const FloorFinishEngagementAngle As String = "6612"
        Public Const FloorFinishEntryFailure As String = "1729"
        Public Const FloorFinishEntryLength As String = "1745"
        Public Const FloorFinishEntryMode As String = "1724"
        Public Const FloorFinishEntryRadius As String = "1746"
        Public Const FloorFinishExitLength As String = "1747"
        Public Const FloorFinishExitMode As String = "1730"
        Public Const FloorFinishExitRadius As String = "1748"
        Public Const FloorFinishIncrementalDepth As String = "1721"
        Public Const FloorFinishMaximumFeedratePM As String = "1711"
        Public Const FloorFinishMaximumFeedratePT As String = "1715"
        Public Const FloorFinishMaximumHelixRadius As String = "1726"
        Public Const FloorFinishMinimumHelixRadius As String = "1725"
        Public Const FloorFinishOutputPasses As String = "1706"
        Public Const FloorFinishPassesExistAt As String = "1720"
        Public Const FloorFinishRampAngle As String = "1727"
        Public Const FloorFinishRetractDistance As String = "1731"
        Public Const FloorFinishSpindleSpeedRPM As String = "1709"
        Public Const FloorFinishSpindleSpeedSPM As String = "1713"
        Public Const FloorFinishSpiralExpand As String = "1733"
        Public Const FloorFinishStepOver As String = "1717"
        Public Const FloorFinishStepPercentOfDiameter As String = "1718"
        Public Const FloorFinishStockAllowanceFloor As String = "1723"
        Public Const FloorFinishStockAllowanceWalls As String = "1722"
        Public Const FloorFinishToolID As String = "1707"
        Public Const FloorFinishTypeOfCut As String = "1767"
        Public Const FloorFinishUseFeedSpeedKB As String = "1766"
        Public Const FloorFinishXYFeedratePM As String = "1708"
        Public Const FloorFinishXYFeedratePT As String = "1712"
        Public Const FloorFinishZFeedratePM As String = "1710"
        Public Const FloorFinishZFeedratePT As String = "1714"
        Public Const FloorSurface As String = "6685"
        Public Const Flush As String = "214"
        Public Const Flushing As String = "298"
        Public Const Flushing_214 As String = "214"
        Public Const FontType As String = "6250"
        Public Const FourConditionsOn As String = "560"
        Public Const FourthDepth As String = "361"
        Public Const FourthNumberOfPasses As String = "366"
        Public Const FromPredefinedPoints As String = "3348"
        Public Const FromPredefinedPoints_3392 As String = "3392"
        Public Const FrontClearanceAngle As String = "397"
        Public Const FrontClearanceDistance As String = "875"
        Public Const FullClearance As String = "443"
        Public Const FullClearanceFrom As String = "7100"
        Public Const FullClearanceReference As String = "7100"
        Public Const FullEngageFeedPercent As String = "1363"
        Public Const FullEngagePercentOfRadius As String = "1428"
        Public Const FullRetracBetweenHoles As String = "507"
        Public Const FullRetractIdepth As String = "397"
        Public Const G53Mode As String = "5021"
        Public Const GapOrAngle As String = "5046"
        Public Const GenerateAllCutsOneDir As String = "5020"
        Public Const GFAllowFloatingToolpath As String = "6878"
        Public Const GFRemoveFloatingZMinContours As String = "6885"
        Public Const GOPMode As String = "5021"
        Public Const GOPPointNumber As String = "5027"
        Public Const GougeChecking As String = "1210"
        Public Const GrooveType As String = "270"
        Public Const GroupMachinedSurface As String = "1271"
        Public Const GroupName As String = "595"
        Public Const GroupToFolder As String = "2936"
        ''' <summary>
        ''' GuideDetectionPlate, FullClearance and RetractHeight are one code, 443.
        ''' </summary>
        Public Const GuideDetectionPlate As String = "443"
        Public Const HatchRotation As String = "6905"
        Public Const HeadID As String = "797"
        Public Const HeightOfCut As String = "176"
        Public Const HelicalEntryAngle As String = "1013"
        Public Const HelicalEntryAngle2 As String = "1084"
        Public Const HelixAngle As String = "3389"
        Public Const HelixDiameter As String = "3390"
        Public Const HelixRadius As String = "1270"
        Public Const HelixRadiusMax As String = "1270"
        Public Const HelixRadiusMaxSecondary As String = "1087"
        Public Const HelixRadiusMin As String = "1376"
        Public Const HelixRadiusMinSecondary As String = "1086"
        Public Const HolderBoringBarType As String = "835"
        Public Const HolderClampStyle As String = "824"
        Public Const HolderClearance As String = "3470"
        Public Const HolderClearanceAngle As String = "825"
        Public Const HolderComment As String = "871"
        Public Const HolderDiameter As String = "850"
        Public Const HolderDimensionA As String = "827"
        Public Const HolderDimensionB As String = "828"
        Public Const HolderDimensionC As String = "829"
        Public Const HolderDimensionD As String = "830"
        Public Const HolderDimensionE As String = "831"
        Public Const HolderDimensionF As String = "832"
        Public Const HolderGeometry As String = "441"
        Public Const HolderHand As String = "826"
        Public Const HolderID As String = "820"
        Public Const HolderLeadAngle As String = "819"
        Public Const HolderShankDiameter As String = "834"
        Public Const HolderStyle As String = "823"
        Public Const HolderThickness As String = "828"
        Public Const HolderType As String = "822"
        Public Const HoleDiameter As String = "404"
        Public Const HoleOrder As String = "3928"
        Public Const HorizontalAlignment As String = "6252"
        Public Const HorizontalAngleTolerance As String = "1298"
        Public Const HorizontalCornerCuttingStrategy As String = "3359"
        Public Const HorizontalCornerPassMovement As String = "3358"
        Public Const HorizontalCornerStrategy As String = "3357"
        Public Const HorizontalSpacingPercent As String = "3679"
        Public Const HRegisterStrategy As String = "5256"
        Public Const HSO_CuttingStrategy As String = "6657"
        Public Const HubProfile As String = "3376"
        Public Const HubStockAllowance As String = "6683"
        Public Const ICDiameter As String = "2537"
        Public Const IgnoreHoleGeometry As String = "3650"
        Public Const IgnoreRoughRadius As String = "6725"
        Public Const ImmediateOffsets As String = "145"
        Public Const ImpellerAxis As String = "3220"
        Public Const ImpellerStrategy As String = "3286"
        Public Const InArcAngle As String = "3403"
        Public Const InArcRadius As String = "3401"
        Public Const IncludeGDMLFromCheck As String = "6826"
        Public Const IncludeIslands As String = "1388"
        Public Const IncrDepthCalculation As String = "1391"
        Public Const IncreasedISH As String = "5174"
        Public Const IncreasedTd As String = "5173"
        Public Const IncrementalDepth As String = "175"
        Public Const IncrementalDepth_1014 As String = "1014"
        Public Const IncrementalDistanceK As String = "5016"
        Public Const IncrementalDistanceX As String = "2213"
        Public Const IncrementalDistanceY As String = "2214"
        Public Const IncrementalOffset As String = "6753"
        Public Const IncrementalOffsetPercent As String = "6755"
        Public Const IncrementCalculation As String = "6815"
        Public Const IncrementDepthLimit As String = "1213"
        Public Const IncrementDepthType As String = "1214"
        Public Const IncrementOfEntries As String = "5317"
        Public Const IndexAngle As String = "5401"
        Public Const InfeedPattern As String = "355"
        Public Const InitialAxisOrientation As String = "6871"
        Public Const InitialClearance As String = "171"
        Public Const InitialFeedratePM As String = "5081"
        Public Const InitialFeedratePM_533 As String = "533"
        Public Const InitialHRegister As String = "5067"
        Public Const InitialMoveDirection As String = "3424"
        Public Const InitialMoveValue As String = "3425"
        Public Const InitialMoveValueAngle As String = "3442"
        Public Const InitialOffset As String = "5092"
        Public Const InitialOffset_538 As String = "538"
        Public Const InitialOffset_6752 As String = "6752"
        Public Const InitialPower As String = "5070"
        Public Const InitialPower_290 As String = "290"
        Public Const InitialS As String = "460"
        Public Const InitialT As String = "458"
        Public Const InitialTandS As String = "280"
        Public Const InitialTankControl As String = "534"
        Public Const InitialWireControl As String = "294"
        Public Const Inline1 As String = "606"
        Public Const Inline2 As String = "607"
        Public Const Inline3 As String = "608"
        Public Const Inline4 As String = "609"
        Public Const InlineAngle As String = "1226"
        Public Const InlineAngle_6021 As String = "6021"
        Public Const InlineAngleSide As String = "6965"
        Public Const InlineG11 As String = "610"
        Public Const InnerDiameter As String = "855"
        Public Const InputType As String = "3375"
        Public Const InRampAngle As String = "3399"
        Public Const InRampLength As String = "3397"
        Public Const InsertComment As String = "872"
        Public Const InsertCrossSectionType As String = "818"
        Public Const InsertDimensionX As String = "838"
        Public Const InsertDimensionY As String = "839"
        Public Const InsertEdgeLength As String = "840"
        Public Const InsertGeometry As String = "440"
        Public Const InsertHand As String = "837"
        Public Const InsertHeight As String = "2540"
        Public Const InsertID As String = "811"
        Public Const InsertLength As String = "105"
        Public Const InsertShape As String = "814"
        Public Const InsertSize As String = "836"
        Public Const InsertThickness As String = "815"
        Public Const InsertTolerance As String = "817"
        Public Const InsertType As String = "383"
        Public Const InsertType_2535 As String = "2535"
        Public Const InsertWidth As String = "106"
        Public Const InsertWidth_2539 As String = "2539"
        Public Const InsertWidth_6708 As String = "6708"
        Public Const InsideProfile As String = "3158"
        Public Const IntermediateDirection As String = "3309"
        Public Const InternalCavityProfile As String = "3160"
        Public Const InternalCornerRounding As String = "5335"
        Public Const InternalCorners As String = "5159"
        Public Const InternalCornersRadiusValue As String = "5160"
        Public Const InternalCornersRadiusValue_248 As String = "248"
        Public Const InternalCornersSectors As String = "422"
        Public Const InternalCornerStyle As String = "6739"
        Public Const InterpolationMode As String = "522"
        Public Const InvertToolDirection As String = "1775"
        Public Const IslandCollisionCheck As String = "442"
        Public Const IslandFeatures As String = "3160"
        Public Const IsoFileName As String = "605"
        Public Const IsoFileName_619 As String = "619"
        Public Const IsStandardCycle As String = "2229"
        Public Const KeepTAParallelToSyncLines As String = "6651"
        Public Const LandClearance As String = "6724"
        Public Const LandCompactDataString As String = "7018"
        Public Const LandCutEffectivePartHeight As String = "5030"
        Public Const LandCutInitialFeedratePM As String = "5081"
        Public Const LandCutInitialOffset As String = "5092"
        Public Const LandCutInitialPower As String = "5070"
        Public Const LandCutInlineG11 As String = "610"
        ''' <summary>
        ''' Each wire land-cut group steps by one per pass, starting from its rough code. With k = 0
        ''' for rough and k = n for skim n, the codes are Epack/Power/PowerE 5071 + k,
        ''' FeedratePM/Flush 5082 + k, Offset/RegisterContent 5093 + k, CWRadius/ReverseRegister
        ''' 5104 + k, CCWRadius 5115 + k and Register/RegisterD 5181 + k.
        ''' </summary>
        Public Const LandCutRoughCCWRadius As String = "5115"
        Public Const LandCutRoughCWRadius As String = "5104"
        Public Const LandCutRoughEpack As String = "5071"
        Public Const LandCutRoughFeedratePM As String = "5082"
        Public Const LandCutRoughFlush As String = "5082"
        Public Const LandCutRoughOffset As String = "5093"
        Public Const LandCutRoughPower As String = "5071"
        Public Const LandCutRoughPowerE As String = "5071"
        Public Const LandCutRoughRegister As String = "5181"
        Public Const LandCutRoughRegisterContent As String = "5093"
        Public Const LandCutRoughRegisterD As String = "5181"
        Public Const LandCutRoughReverseRegister As String = "5104"
        Public Const LandCutSkim1CCWRadius As String = "5116"
        Public Const LandCutSkim1CWRadius As String = "5105"
        Public Const LandCutSkim1Epack As String = "5072"
        Public Const LandCutSkim1FeedratePM As String = "5083"
        Public Const LandCutSkim1Flush As String = "5083"
        Public Const LandCutSkim1Offset As String = "5094"
        Public Const LandCutSkim1Power As String = "5072"
        Public Const LandCutSkim1PowerE As String = "5072"
        Public Const LandCutSkim1Register As String = "5182"
        Public Const LandCutSkim1RegisterContent As String = "5094"
        Public Const LandCutSkim1RegisterD As String = "5182"
        Public Const LandCutSkim1ReverseRegister As String = "5105"
        Public Const LandCutSkim2CCWRadius As String = "5117"
        Public Const LandCutSkim2CWRadius As String = "5106"
        Public Const LandCutSkim2Epack As String = "5073"
        Public Const LandCutSkim2FeedratePM As String = "5084"
        Public Const LandCutSkim2Flush As String = "5084"
        Public Const LandCutSkim2Offset As String = "5095"
        Public Const LandCutSkim2Power As String = "5073"
        Public Const LandCutSkim2PowerE As String = "5073"
        Public Const LandCutSkim2Register As String = "5183"
        Public Const LandCutSkim2RegisterContent As String = "5095"
        Public Const LandCutSkim2RegisterD As String = "5183"
        Public Const LandCutSkim2ReverseRegister As String = "5106"
        Public Const LandCutSkim3CCWRadius As String = "5118"
        Public Const LandCutSkim3CWRadius As String = "5107"
        Public Const LandCutSkim3Epack As String = "5074"
        Public Const LandCutSkim3FeedratePM As String = "5085"
        Public Const LandCutSkim3Flush As String = "5085"
        Public Const LandCutSkim3Offset As String = "5096"
        Public Const LandCutSkim3Power As String = "5074"
        Public Const LandCutSkim3PowerE As String = "5074"
        Public Const LandCutSkim3Register As String = "5184"
        Public Const LandCutSkim3RegisterContent As String = "5096"
        Public Const LandCutSkim3RegisterD As String = "5184"
        Public Const LandCutSkim3ReverseRegister As String = "5107"
        Public Const LandCutSkim4CCWRadius As String = "5119"
        Public Const LandCutSkim4CWRadius As String = "5108"
        Public Const LandCutSkim4Epack As String = "5075"
        Public Const LandCutSkim4FeedratePM As String = "5086"
        Public Const LandCutSkim4Flush As String = "5086"
        Public Const LandCutSkim4Offset As String = "5097"
        Public Const LandCutSkim4Power As String = "5075"
        Public Const LandCutSkim4PowerE As String = "5075"
        Public Const LandCutSkim4Register As String = "5185"
        Public Const LandCutSkim4RegisterContent As String = "5097"
        Public Const LandCutSkim4RegisterD As String = "5185"
        Public Const LandCutSkim4ReverseRegister As String = "5108"
        Public Const LandCutSkim5CCWRadius As String = "5120"
        Public Const LandCutSkim5CWRadius As String = "5109"
        Public Const LandCutSkim5Epack As String = "5076"
        Public Const LandCutSkim5FeedratePM As String = "5087"
        Public Const LandCutSkim5Flush As String = "5087"
        Public Const LandCutSkim5Offset As String = "5098"
        Public Const LandCutSkim5Power As String = "5076"
        Public Const LandCutSkim5PowerE As String = "5076"
        Public Const LandCutSkim5Register As String = "5186"
        Public Const LandCutSkim5RegisterContent As String = "5098"
        Public Const LandCutSkim5RegisterD As String = "5186"
        Public Const LandCutSkim5ReverseRegister As String = "5109"
        Public Const LandCutSkim6CCWRadius As String = "5121"
        Public Const LandCutSkim6CWRadius As String = "5110"
        Public Const LandCutSkim6Epack As String = "5077"
        Public Const LandCutSkim6FeedratePM As String = "5088"
        Public Const LandCutSkim6Flush As String = "5088"
        Public Const LandCutSkim6Offset As String = "5099"
        Public Const LandCutSkim6Power As String = "5077"
        Public Const LandCutSkim6PowerE As String = "5077"
        Public Const LandCutSkim6Register As String = "5187"
        Public Const LandCutSkim6RegisterContent As String = "5099"
        Public Const LandCutSkim6RegisterD As String = "5187"
        Public Const LandCutSkim6ReverseRegister As String = "5110"
        Public Const LandCutSkim7CCWRadius As String = "5122"
        Public Const LandCutSkim7CWRadius As String = "5111"
        Public Const LandCutSkim7Epack As String = "5078"
        Public Const LandCutSkim7FeedratePM As String = "5089"
        Public Const LandCutSkim7Flush As String = "5089"
        Public Const LandCutSkim7Offset As String = "5100"
        Public Const LandCutSkim7Power As String = "5078"
        Public Const LandCutSkim7PowerE As String = "5078"
        Public Const LandCutSkim7Register As String = "5188"
        Public Const LandCutSkim7RegisterContent As String = "5100"
        Public Const LandCutSkim7RegisterD As String = "5188"
        Public Const LandCutSkim7ReverseRegister As String = "5111"
        Public Const LandCutSkim8CCWRadius As String = "5123"
        Public Const LandCutSkim8CWRadius As String = "5112"
        Public Const LandCutSkim8Epack As String = "5079"
        Public Const LandCutSkim8FeedratePM As String = "5090"
        Public Const LandCutSkim8Flush As String = "5090"
        Public Const LandCutSkim8Offset As String = "5101"
        Public Const LandCutSkim8Power As String = "5079"
        Public Const LandCutSkim8PowerE As String = "5079"
        Public Const LandCutSkim8Register As String = "5189"
        Public Const LandCutSkim8RegisterContent As String = "5101"
        Public Const LandCutSkim8RegisterD As String = "5189"
        Public Const LandCutSkim8ReverseRegister As String = "5112"
        Public Const LandCutSkim9CCWRadius As String = "5124"
        Public Const LandCutSkim9CWRadius As String = "5113"
        Public Const LandCutSkim9Epack As String = "5080"
        Public Const LandCutSkim9FeedratePM As String = "5091"
        Public Const LandCutSkim9Flush As String = "5091"
        Public Const LandCutSkim9Offset As String = "5102"
        Public Const LandCutSkim9Power As String = "5080"
        Public Const LandCutSkim9PowerE As String = "5080"
        Public Const LandCutSkim9Register As String = "5190"
        Public Const LandCutSkim9RegisterContent As String = "5102"
        Public Const LandCutSkim9RegisterD As String = "5190"
        Public Const LandCutSkim9ReverseRegister As String = "5113"
        ''' <summary>
        ''' The startup codes sit one below the rough codes of their groups: Epack 5070 against
        ''' 5071, feedrate 5081 against 5082, and LandCutInitialOffset 5092 against 5093.
        ''' </summary>
        Public Const LandCutStartupEpack As String = "5070"
        Public Const LandCutStartupFeedrate As String = "5081"
        Public Const LandCutTechnology As String = "601"
        Public Const LandCutTechnologyFile As String = "601"
        Public Const LandQualityTarget As String = "618"
        Public Const LandSequenceName As String = "950"
        Public Const LandTechnology As String = "601"
        Public Const LaserFocalDistance As String = "6936"
        Public Const LaserPower As String = "6937"
        Public Const LaserSpotSize As String = "6935"
        Public Const LaserState As String = "6949"
        Public Const LastPassPercent As String = "3463"
        Public Const LastPointReturnPlane As String = "507"
        Public Const LateralAlternateDirection As String = "6827"
        Public Const LateralClearance As String = "2210"
        Public Const LateralDistance As String = "3304"
        Public Const LateralDistance_1013 As String = "1013"
        Public Const LateralDistanceX As String = "2211"
        Public Const LateralDistanceY As String = "2212"
        Public Const LateralFeedRatePercent As String = "3201"
        Public Const LateralIncrement As String = "6829"
        Public Const LateralPassIncrement As String = "217"
        Public Const LateralSpringPass As String = "6931"
        Public Const LatheChipBreakingIntervalDistance As String = "3966"
        Public Const LatheChipBreakingMinimumIntervalDistance As String = "3967"
        Public Const LatheChipBreakingMode As String = "3964"
        Public Const LatheChipBreakingRetractDistance As String = "3965"
        Public Const LatheToolDiameter As String = "6710"
        Public Const LatheToolOrientation As String = "2502"
        Public Const LatheToolOrientation_402 As String = "402"
        Public Const LatheToolOrientationAngle As String = "2503"
        Public Const LatheToolOrientationAngle_2501 As String = "2501"
        Public Const LatheTrailingToolOrientation As String = "2514"
        Public Const LatheTrailingToolOrientationAngle As String = "2515"
        Public Const LayersHeight As String = "7301"
        Public Const LBackwardDistance As String = "3429"
        Public Const LeadInAngle As String = "1150"
        Public Const LeadInClearance As String = "500"
        Public Const LeadInDistance As String = "227"
        Public Const LeadInNormalDistance As String = "2905"
        Public Const LeadInOutDistance As String = "227"
        Public Const LeadInOutType As String = "228"
        Public Const LeadInPointX As String = "3170"
        Public Const LeadInPointY As String = "3171"
        Public Const LeadInPointZ As String = "3184"
        Public Const LeadInRadius As String = "226"
        Public Const LeadInSide As String = "1152"
        Public Const LeadInTangentDistance As String = "2903"
        Public Const LeadInType As String = "228"
        Public Const LeadInType_887 As String = "887"
        Public Const LeadInXOffset As String = "2907"
        Public Const LeadInZOffset As String = "2909"
        Public Const LeadOutAngle As String = "1151"
        Public Const LeadOutAngle_3454 As String = "3454"
        Public Const LeadOutDistance As String = "411"
        Public Const LeadOutDistance1 As String = "411"
        Public Const LeadOutDistance2 As String = "695"
        Public Const LeadOutNormalDistance As String = "2906"
        Public Const LeadOutPointX As String = "3172"
        Public Const LeadOutPointY As String = "3173"
        Public Const LeadOutPointZ As String = "3185"
        Public Const LeadOutRadius As String = "673"
        Public Const LeadOutSide As String = "1153"
        Public Const LeadOutTangentDistance As String = "2904"
        Public Const LeadOutType As String = "410"
        Public Const LeadOutType_888 As String = "888"
        Public Const LeadOutXOffset As String = "2908"
        Public Const LeadOutZOffset As String = "2910"
        Public Const LeadValue As String = "264"
        Public Const LeadVariation As String = "277"
        Public Const Length As String = "105"
        Public Const LengthCompOverride As String = "7200"
        ''' <summary>
        ''' LengthCompRegister is 121 and LengthCompRegister_527 is 527. LengthCompRegister2 is 528,
        ''' the same as EdgeShiftRegister_528, while EdgeShiftRegister is 700.
        ''' </summary>
        Public Const LengthCompRegister As String = "121"
        Public Const LengthCompRegister_527 As String = "527"
        Public Const LengthCompRegister2 As String = "528"
        Public Const LevelHeight As String = "5171"
        Public Const LimitAngleBetweenPoints As String = "6511"
        Public Const LimitDeviationOnToolAxisTrace As String = "6513"
        Public Const LimitDistanceBetweenPoints As String = "3321"
        Public Const LimitMaxAngle As String = "6816"
        Public Const LimitPassesToStock As String = "3408"
        Public Const LimitSlopeAngle As String = "3352"
        Public Const LineAngle As String = "6621"
        Public Const LinearityTolerance As String = "2026"
        Public Const LinkDistance As String = "3311"
        Public Const LinkRampAngle As String = "6619"
        Public Const LinkRampHeight As String = "6620"
        Public Const LocalShiftX As String = "3902"
        Public Const LocalShiftY As String = "3903"
        Public Const LocalShiftZ As String = "3904"
        Public Const LookAhead As String = "235"
        Public Const LoopAroundCorners As String = "3209"
        Public Const LoopingFaces As String = "6969"
        Public Const LowerContourXY As String = "297"
        Public Const LowerNozzle As String = "184"
        Public Const LowerProfile As String = "3417"
        Public Const LowerQualityTarget As String = "620"
        Public Const LowerWireGuideZ4 As String = "184"
        Public Const LWireDiameter As String = "3428"
        ''' <summary>
        ''' M106 holds 294, the same code as InitialWireControl and WireControl.
        ''' </summary>
        Public Const M106 As String = "294"
        Public Const M71ApproachDistance As String = "531"
        Public Const MachineAlong As String = "166"
        Public Const MachineAwarenessSide As String = "6889"
        ''' <summary>
        ''' MachineIndex, MachineModel and MachineType are one code, 5024.
        ''' </summary>
        Public Const MachineIndex As String = "5024"
        Public Const MachineModel As String = "5024"
        Public Const MachineNotRuledSurfaces As String = "6812"
        Public Const MachineType As String = "5024"
        Public Const MachiningArea As String = "2007"
        Public Const MachiningAreaSearchFactor As String = "2008"
        Public Const MachiningAreaType As String = "2007"
        Public Const MachiningDirection As String = "1285"
        Public Const MachiningDirection_1280 As String = "1280"
        Public Const MachiningDirection_1288 As String = "1288"
        Public Const MachiningDirection_1427 As String = "1427"
        Public Const MachiningInsideStock As String = "6990"
        Public Const MachiningPattern As String = "3222"
        Public Const MachiningPriority As String = "1387"
        Public Const MachiningProfiles As String = "3366"
        Public Const MachiningSequence As String = "1247"
        ''' <summary>
        ''' 1361 is also CuttingStrategy, PassMovement, PassOrder, Strategy and
        ''' VerticalCornerCuttingStrategy.
        ''' </summary>
        Public Const MachiningStrategy As String = "1361"
        Public Const MachiningStrategy_6809 As String = "6809"
        Public Const MachiningStrategy_3661 As String = "3661"
        Public Const MainProgramNumber As String = "604"
        Public Const MajorDiameter As String = "307"
        Public Const MajorDiameter_893 As String = "893"
        Public Const MaterialType As String = "7311"
        Public Const MaxAngleBetweenPoints As String = "6512"
        Public Const MaxAngleFromReferenceAxis As String = "6817"
        Public Const MaxAngleOnToolTrace As String = "6514"
        Public Const MaxChamferAngleFeature As String = "2027"
        Public Const MaxCornerTouchAngle As String = "1281"
        Public Const MaxDepthOfCut As String = "217"
        Public Const MaxDistanceBetweenPoints As String = "3322"
        Public Const MaxFeedratePercentage As String = "6689"
        Public Const MaximumAngle As String = "3257"
        Public Const MaximumAngle_3308 As String = "3308"
        Public Const MaximumAngleFromNormal As String = "3219"
        Public Const MaximumBAngle As String = "882"
        Public Const MaximumBAxisFeedrate As String = "1093"
        Public Const MaximumCornerAngle As String = "1281"
        Public Const MaximumDistance As String = "5307"
        Public Const MaximumDistance_5177 As String = "5177"
        ''' <summary>
        ''' MaximumEntryRadius and MinimumEntryRadius_1270 are both 1270, along with HelixRadius and
        ''' HelixRadiusMax. MinimumEntryRadius and MaximumEntryRadius_1376 are both 1376, along with
        ''' HelixRadiusMin. Choose by value.
        ''' </summary>
        Public Const MaximumEntryRadius As String = "1270"
        Public Const MaximumEntryRadius_1376 As String = "1376"
        ''' <summary>
        ''' MaximumEntryRadius2 1087 is HelixRadiusMaxSecondary, and MinimumEntryRadius2 1086 is
        ''' HelixRadiusMinSecondary.
        ''' </summary>
        Public Const MaximumEntryRadius2 As String = "1087"
        Public Const MaximumFeedratePM As String = "190"
        Public Const MaximumFeedratePR As String = "419"
        Public Const MaximumFeedratePT As String = "419"
        Public Const MaximumHoleDiameter As String = "2933"
        Public Const MaximumHorizontalCornerAngle As String = "3363"
        Public Const MaximumIncrementalDepth As String = "3380"
        Public Const MaximumLateralOffset As String = "3371"
        Public Const MaximumLeadAngle As String = "884"
        Public Const MaximumLinkDistance As String = "3306"
        Public Const MaximumLinkDistance_3311 As String = "3311"
        Public Const MaximumRPM As String = "198"
        Public Const MaximumSlopeAngle As String = "3337"
        Public Const MaximumStepPercentOfDiameter As String = "444"
        Public Const MaximumThreadDiameter As String = "3024"
        Public Const MaximumTiltAngle As String = "3412"
        Public Const MaximumVerticalCornerAngle As String = "3361"
        Public Const MaximumX As String = "3385"
        Public Const MaximumY As String = "3387"
        Public Const MaxPassesDistance As String = "6687"
        Public Const MaxRotaryFeedrate As String = "1263"
        Public Const MaxSlopeAngle As String = "1287"
        Public Const MaxSlopeAngle_1299 As String = "1299"
        Public Const MaxSpindleSpeedRPM As String = "1221"
        Public Const MaxStockTickness As String = "6814"
        Public Const MaxTiltingAngle As String = "6649"
        Public Const MaxTrochoidWidth As String = "7215"
        ''' <summary>
        ''' MaxTrochoidWidthPatio and MaxTrochoidWidthRatio both hold 7216, so either name reaches
        ''' the same code.
        ''' </summary>
        Public Const MaxTrochoidWidthPatio As String = "7216"
        Public Const MaxTrochoidWidthRatio As String = "7216"
        Public Const MaxVertPlunge As String = "6676"
        Public Const MaxZDifference As String = "3407"
        Public Const MaxZDifferenceAcross As String = "3406"
        Public Const MeasureAxis As String = "5311"
        Public Const MeasurementAxis As String = "3436"
        Public Const MeasurePoint As String = "3423"
        Public Const MeasuringTolerance As String = "5017"
        Public Const MeasuringType As String = "5312"
        Public Const MedianProfileTolerance As String = "5462"
        Public Const MethodOfCompensation As String = "3426"
        Public Const MidFoilSurface As String = "6515"
        Public Const MinChamferAngleFeature As String = "2005"
        Public Const MinDepthOfCut As String = "899"
        Public Const MinDepthOfCut_2932 As String = "2932"
        Public Const MiniBoringH As String = "867"
        Public Const MiniBoringL0 As String = "864"
        Public Const MiniBoringL1 As String = "865"
        Public Const MiniBoringL2 As String = "866"
        Public Const MinimizeChangeOf As String = "880"
        Public Const MinimizeRotation As String = "3464"
        Public Const MinimizeRotation_6026 As String = "6026"
        Public Const MinimumAngle As String = "3256"
        Public Const MinimumAngle_1287 As String = "1287"
        Public Const MinimumBAngle As String = "881"
        Public Const MinimumCornerRadius As String = "6615"
        Public Const MinimumEntryRadius As String = "1376"
        Public Const MinimumEntryRadius_1270 As String = "1270"
        Public Const MinimumEntryRadius2 As String = "1086"
        Public Const MinimumHoleDiameter As String = "2934"
        Public Const MinimumHorizontalArea As String = "1741"
        Public Const MinimumHorizontalCornerAngle As String = "3362"
        Public Const MinimumLeadAngle As String = "883"
        Public Const MinimumLength As String = "1289"
        Public Const MinimumLoopWidth As String = "3404"
        Public Const MinimumMaterialThickness As String = "3466"
        Public Const MinimumMaterialThicknessFloors As String = "6934"
        Public Const MinimumMaterialThicknessWalls As String = "3466"
        Public Const MinimumPeck As String = "3656"
        Public Const MinimumRadiusLastCut As String = "5163"
        Public Const MinimumRampWidth As String = "3383"
        Public Const MinimumSlopeAngle As String = "3336"
        Public Const MinimumSlopeArea As String = "1741"
        Public Const MinimumTrochoidalRadiusAbsolute As String = "6843"
        Public Const MinimumTrochoidRadius As String = "6616"
        Public Const MinimumTrochoidRadiusMM As String = "6843"
        Public Const MinimumVerticalCornerAngle As String = "3360"
        Public Const MinimumX As String = "3384"
        Public Const MinimumY As String = "3386"
        Public Const MinMoveLength As String = "7303"
        Public Const MinorDiameter As String = "1372"
        Public Const MinorDiameter_894 As String = "894"
        Public Const MinSpindleSpeedRPM As String = "1222"
        Public Const MirrorForMoldWork As String = "6249"
        Public Const ModelLimitOffset As String = "3271"
        Public Const MoldCutPassesMode As String = "3288"
        Public Const MoldFollowCurvedFloor As String = "6837"
        Public Const MoldLinearAxesMovement As String = "6967"
        Public Const MorphMove As String = "1420"
        Public Const MPartDirection As String = "3443"
        Public Const MTOL As String = "5331"
        Public Const MultitheadSpiral As String = "6883"
        Public Const MultiThreadCuttingMode As String = "942"
        Public Const NcCode As String = "3451"
        Public Const NcCode_616 As String = "616"
        Public Const NCOutputUnit As String = "141"
        Public Const NegativeAllowanceMode As String = "1239"
        Public Const NewCoolant As String = "7254"
        Public Const NewHorizontalToolID As String = "711"
        Public Const NewToolForHorizontal As String = "1246"
        Public Const NominalDiameter As String = "2205"
        Public Const NonCrossPocketFeatures As String = "3161"
        Public Const NormalEntryDistance As String = "226"
        Public Const NormalLeadInDistance As String = "227"
        Public Const NozzleFlowRate As String = "214"
        Public Const NozzleGasRate As String = "6938"
        Public Const NullBand As String = "2224"
        Public Const NumberOfBlades As String = "3453"
        Public Const NumberOfFinishPasses As String = "941"
        Public Const NumberOfFlutes As String = "111"
        Public Const NumberOfInserts As String = "111"
        Public Const NumberOfLeads As String = "735"
        Public Const NumberOfOperations As String = "5402"
        ''' <summary>
        ''' NumberOfPasses, NumberOfRotations and NumberOfRoughPasses are one code, 218.
        ''' </summary>
        Public Const NumberOfPasses As String = "218"
        Public Const NumberOfRepetitions As String = "640"
        Public Const NumberOfRotations As String = "218"
        Public Const NumberOfRoughPasses As String = "218"
        Public Const NumberOfTouches As String = "5015"
        Public Const ObjectFilename As String = "604"
        ''' <summary>
        ''' Offset 225 is also FinishOffsetRegisterValue and OffsetRegisterValue. Offset_233 belongs
        ''' to the 233 stock allowance group.
        ''' </summary>
        Public Const Offset As String = "225"
        Public Const Offset_233 As String = "233"
        Public Const OffsetCornerBlend As String = "236"
        Public Const OffsetCornerBlend_5056 As String = "5056"
        Public Const OffsetCornerBlend2 As String = "5056"
        Public Const OffsetCurve As String = "6018"
        Public Const OffsetDistance As String = "6019"
        Public Const OffsetDrillingSpindleSpeedRPM As String = "540"
        Public Const OffsetDrillingSpindleSpeedSPM As String = "541"
        Public Const OffsetDrillingZFeedratePM As String = "538"
        Public Const OffsetDrillingZFeedratePR As String = "539"
        Public Const OffsetForFinish As String = "232"
        Public Const OffsetForRough As String = "233"
        Public Const OffsetFromWall As String = "2009"
        Public Const OffsetOutputType As String = "939"
        Public Const OffsetRegisterNC As String = "122"
        Public Const OffsetRegisterValue As String = "225"
        Public Const OffsetSide As String = "1207"
        Public Const OffsetSide_6882 As String = "6882"
        Public Const OffsetSideComputer As String = "234"
        Public Const OffsetStrategy As String = "5230"
        Public Const OffsetToolpath As String = "5252"
        Public Const OffsetToolRadius As String = "780"
        Public Const OffsetType As String = "549"
        Public Const OffsetValue As String = "6847"
        Public Const OldApproachCoolant As String = "3678"
        Public Const OldRetractCoolant As String = "3681"
        Public Const OpenEdgeOffset As String = "1094"
        Public Const OpenPocketLeadIn As String = "1095"
        Public Const OpenPocketLeadInOutNormalDistance As String = "1783"
        Public Const OpenPocketLeadInOutTangentDistance As String = "1782"
        Public Const OpenPocketLeadInOutType As String = "1781"
        Public Const OpenPocketLeadOut As String = "1096"
        Public Const OpenPocketPattern As String = "3276"
        Public Const OperationName As String = "613"
        Public Const OperationName_6917 As String = "6917"
        Public Const OptimalCuttingAngle As String = "1700"
        Public Const OptimizationMode As String = "3323"
        Public Const OptimizeRetract As String = "6881"
        Public Const Orientation As String = "842"
        Public Const Orientation_1370 As String = "1370"
        Public Const Orientation_7403 As String = "7403"
        Public Const OrientationAngle As String = "2544"
        Public Const OrientationEndPointX As String = "6642"
        Public Const OrientationEndPointY As String = "6643"
        Public Const OrientationEndPointZ As String = "6644"
        Public Const OrientationFromMidFoilSurface As String = "6520"
        Public Const OrientationProfile As String = "3265"
        Public Const OrientationSmoothingFactor As String = "6522"
        Public Const OrientationStartPointX As String = "6639"
        Public Const OrientationStartPointY As String = "6640"
        Public Const OrientationStartPointZ As String = "6641"
        Public Const OrientationStrategy As String = "3246"
        Public Const OutArcAngle As String = "3402"
        Public Const OutArcRadius As String = "3400"
        Public Const OutputLandAIC As String = "716"
        Public Const OutputLandSFCC As String = "714"
        Public Const OutputPrimaryAIC As String = "716"
        Public Const OutputPrimaryAIC_717 As String = "717"
        ''' <summary>
        ''' OutputPrimarySFCC shares 714 with OutputLandSFCC and AutoHardSync, and
        ''' OutputPrimarySFCC_715 shares 715 with AutoSoftSync. The AIC pair follows the same
        ''' pattern with 716 and 717.
        ''' </summary>
        Public Const OutputPrimarySFCC As String = "714"
        Public Const OutputPrimarySFCC_715 As String = "715"
        Public Const OutputRoughPasses As String = "1396"
        Public Const OutputScreenMessages As String = "5023"
        Public Const OutputTaperCodes As String = "441"
        Public Const OutputTaperedEntryLine As String = "148"
        Public Const OutputTwistCodes As String = "437"
        Public Const OutputZPlanes As String = "545"
        Public Const OutputZValue As String = "1218"
        Public Const OutRampAngle As String = "3398"
        Public Const OutRampLength As String = "3396"
        Public Const OutsideProfile As String = "3157"
        Public Const OverallLength As String = "852"
        Public Const Overhang As String = "1373"
        Public Const OverhangDirection As String = "1749"
        Public Const OverlapDistance As String = "3373"
        Public Const OverTravelDistance As String = "2220"
        Public Const PalletChangeMode As String = "5049"
        Public Const PalletNumber As String = "5047"
        Public Const PalletSwivelSeconds As String = "5048"
        Public Const ParametricAdjustment As String = "1360"
        Public Const ParametricDirection As String = "6009"
        Public Const ParametricDirection_6015 As String = "6015"
        Public Const ParkAxisModeX As String = "6503"
        Public Const ParkAxisModeY As String = "6504"
        Public Const ParkAxisModeZ As String = "6505"
        ''' <summary>
        ''' ParkPositionX/Y/Z and PositionX/Y/Z are the same codes, 425 to 427.
        ''' </summary>
        Public Const ParkPositionX As String = "425"
        Public Const ParkPositionY As String = "426"
        Public Const ParkPositionZ As String = "427"
        Public Const PartApproximation As String = "877"
        Public Const PartChute As String = "499"
        Public Const PartSurface As String = "396"
        Public Const PartType As String = "3011"
        Public Const PassAngle As String = "216"
        Public Const PassesDistance As String = "6902"
        Public Const PassesOnly As String = "532"
        Public Const PassHeight As String = "6901"
        Public Const PassMovement As String = "1361"
        Public Const PassOrder As String = "1361"
        Public Const PassPosition As String = "718"
        Public Const PassPositionPercent As String = "3409"
        Public Const PassPositionZ As String = "3325"
        Public Const PathLength As String = "5175"
        Public Const PeckClearance_3657 As String = "3657"
        Public Const PeckDecrement As String = "3655"
        Public Const PeckIncrement As String = "180"
        Public Const PeckingDistance As String = "943"
        Public Const PeckingMode As String = "3654"
        Public Const PeckOrder As String = "1425"
        Public Const PenetrationDistance As String = "3217"
        Public Const PercentageOfElimination As String = "6693"
        Public Const PercentageOfRadius As String = "1099"
        Public Const PercentOfCalculatedFeed As String = "492"
        ''' <summary>
        ''' PercentOfSecondRotation, PercentOfThirdRotation and PercentOfFourthRotation are the same
        ''' codes as SecondDepth, ThirdDepth and FourthDepth (359 to 361). PercentOfFirstRotation is
        ''' 444, not FirstDepth.
        ''' </summary>
        Public Const PercentOfFirstRotation As String = "444"
        Public Const PercentOfFourthRotation As String = "361"
        Public Const PercentOfSecondRotation As String = "359"
        Public Const PercentOfThirdRotation As String = "360"
        Public Const PercentOfToolOverhang As String = "1363"
        Public Const PhysicalWireOffset As String = "6737"
        Public Const PickupAxis As String = "7246"
        Public Const PickUpCycle As String = "6740"
        Public Const PickupMode As String = "5025"
        Public Const PickupReferencePositionGlobalX As String = "7243"
        Public Const PickupReferencePositionGlobalY As String = "7244"
        Public Const PickupReferencePositionGlobalZ As String = "7245"
        Public Const PickupReferencePositionX As String = "7234"
        Public Const PickupReferencePositionY As String = "7235"
        Public Const PickupReferencePositionZ As String = "7236"
        Public Const PickupWorkpieceAdapterPositionX As String = "7237"
        Public Const PickupWorkpieceAdapterPositionY As String = "7238"
        Public Const PickupWorkpieceAdapterPositionZ As String = "7239"
        Public Const PieceHeight As String = "176"
        Public Const PieceLength As String = "220"
        Public Const PieceWidth As String = "219"
        Public Const PinchMilling As String = "3465"
        Public Const PinchTurningMode As String = "2516"
        Public Const Pitch As String = "1856"
        Public Const Pitch_1269 As String = "1269"
        Public Const PitchPercentAbovePart As String = "1269"
        Public Const PitchPercentAbovePartSecondary As String = "1085"
        Public Const PlaneName As String = "3233"
        Public Const PlaneStartPointX As String = "3234"
        Public Const PlaneStartPointY As String = "3235"
        Public Const PlaneStartPointZ As String = "3236"
        Public Const PLeftTaperRegister As String = "342"
        Public Const PlungeAlongProfile As String = "6704"
        Public Const PlungeFeedRatePercent As String = "3202"
        Public Const PlungePattern As String = "1423"
        Public Const PlungeStrategy As String = "1424"
        Public Const PocketStrategy As String = "403"
        Public Const PocketType As String = "760"
        Public Const Point1 As String = "6004"
        Public Const Point2 As String = "6006"
        Public Const PointNumber As String = "5027"
        Public Const PointNumber_593 As String = "593"
        Public Const PointSelectionOnProfile As String = "3290"
        Public Const PolarInterpolation As String = "672"
        Public Const PositioningWithoutErosion As String = "455"
        Public Const PositionOnBoundaryProfile As String = "3275"
        Public Const PositionOnCheckSurface As String = "3272"
        Public Const PositionOnModelLimit As String = "1022"
        Public Const PositionX As String = "425"
        Public Const PositionY As String = "426"
        Public Const PositionZ As String = "427"
        Public Const PowderRate1 As String = "6940"
        Public Const PowderRate2 As String = "6941"
        Public Const PowderRate3 As String = "6942"
        Public Const PowderRate4 As String = "6943"
        Public Const PowderState As String = "6948"
        Public Const Power As String = "281"
        Public Const PowerDownDistance As String = "551"
        Public Const PowerMaster As String = "295"
        Public Const PowerOutputType As String = "939"
        Public Const PowerUpDistance As String = "531"
        Public Const PowerZ As String = "395"
        Public Const PowerZ_565 As String = "565"
        Public Const PredefinedPoints As String = "3351"
        Public Const PredefinedPoints_3395 As String = "3395"
        Public Const PreFinish As String = "1394"
        Public Const PreFinishCuttingDirection As String = "6896"
        Public Const PreFinishMode As String = "6893"
        Public Const PreFinishPassesNumber As String = "6894"
        Public Const PreFinishSpiralMove As String = "6895"
        Public Const PreserveRadialWall As String = "1739"
        Public Const PreserveSharpEdges As String = "3342"
        Public Const PreventBackwardRotation As String = "6524"
        Public Const PreventPlungingControl As String = "6801"
        Public Const PreventToolCenterCut As String = "3415"
        Public Const PreviousOperations As String = "3153"
        Public Const PreviousToolDiameter As String = "1282"
        Public Const PRightTaperRegister As String = "341"
        Public Const PrimaryAxisClamp As String = "3957"
        Public Const PrimaryClearance As String = "6724"
        Public Const PrimaryClearance_6723 As String = "6723"
        Public Const PrimaryCompactDataString As String = "7019"
        Public Const PrimaryCut As String = "5052"
        Public Const PrimaryCutEffectivePartHeight As String = "5068"
        Public Const PrimaryCutInitialFeedratePM As String = "5136"
        Public Const PrimaryCutInitialOffset As String = "5147"
        Public Const PrimaryCutInitialPower As String = "5125"
        Public Const PrimaryCutInlineG11 As String = "611"
        ''' <summary>
        ''' In each PrimaryCut pair, the suffixed constant holds the code written in its suffix. For
        ''' example, PrimaryCutRoughEpack is 5071, the same as LandCutRoughEpack, while
        ''' PrimaryCutRoughEpack_5126 is 5126.
        ''' </summary>
        Public Const PrimaryCutRoughCCWRadius As String = "5170"
        Public Const PrimaryCutRoughCCWRadius_5115 As String = "5115"
        Public Const PrimaryCutRoughCWRadius As String = "5159"
        Public Const PrimaryCutRoughCWRadius_5104 As String = "5104"
        Public Const PrimaryCutRoughEpack As String = "5071"
        Public Const PrimaryCutRoughEpack_5126 As String = "5126"
        Public Const PrimaryCutRoughFeedratePM As String = "5082"
        Public Const PrimaryCutRoughFeedratePM_5137 As String = "5137"
        Public Const PrimaryCutRoughFlush As String = "5082"
        Public Const PrimaryCutRoughFlush_5137 As String = "5137"
        Public Const PrimaryCutRoughOffset As String = "5093"
        Public Const PrimaryCutRoughOffset_5148 As String = "5148"
        Public Const PrimaryCutRoughPower As String = "5071"
        Public Const PrimaryCutRoughPower_5126 As String = "5126"
        Public Const PrimaryCutRoughPowerE As String = "5071"
        Public Const PrimaryCutRoughPowerE_5126 As String = "5126"
        Public Const PrimaryCutRoughRegister As String = "5193"
        Public Const PrimaryCutRoughRegister_5181 As String = "5181"
        Public Const PrimaryCutRoughRegisterContent As String = "5093"
        Public Const PrimaryCutRoughRegisterContent_5148 As String = "5148"
        Public Const PrimaryCutRoughRegisterD As String = "5181"
        Public Const PrimaryCutRoughRegisterD_5193 As String = "5193"
        Public Const PrimaryCutRoughReverseRegister As String = "5104"
        Public Const PrimaryCutRoughReverseRegister_5159 As String = "5159"
        Public Const PrimaryCutSkim1CCWRadius As String = "5116"
        Public Const PrimaryCutSkim1CCWRadius_5171 As String = "5171"
        Public Const PrimaryCutSkim1CWRadius As String = "5105"
        Public Const PrimaryCutSkim1CWRadius_5160 As String = "5160"
        Public Const PrimaryCutSkim1Epack As String = "5072"
        Public Const PrimaryCutSkim1Epack_5127 As String = "5127"
        Public Const PrimaryCutSkim1FeedratePM As String = "5083"
        Public Const PrimaryCutSkim1FeedratePM_5138 As String = "5138"
        Public Const PrimaryCutSkim1Flush As String = "5083"
        Public Const PrimaryCutSkim1Flush_5138 As String = "5138"
        Public Const PrimaryCutSkim1Offset As String = "5094"
        Public Const PrimaryCutSkim1Offset_5149 As String = "5149"
        Public Const PrimaryCutSkim1Power As String = "5072"
        Public Const PrimaryCutSkim1Power_5127 As String = "5127"
        Public Const PrimaryCutSkim1PowerE As String = "5072"
        Public Const PrimaryCutSkim1PowerE_5127 As String = "5127"
        Public Const PrimaryCutSkim1Register As String = "5182"
        Public Const PrimaryCutSkim1Register_5194 As String = "5194"
        Public Const PrimaryCutSkim1RegisterContent As String = "5094"
        Public Const PrimaryCutSkim1RegisterContent_5149 As String = "5149"
        Public Const PrimaryCutSkim1RegisterD As String = "5182"
        Public Const PrimaryCutSkim1RegisterD_5194 As String = "5194"
        Public Const PrimaryCutSkim1ReverseRegister As String = "5105"
        Public Const PrimaryCutSkim1ReverseRegister_5160 As String = "5160"
        Public Const PrimaryCutSkim2CCWRadius As String = "5117"
        Public Const PrimaryCutSkim2CCWRadius_5172 As String = "5172"
        Public Const PrimaryCutSkim2CWRadius As String = "5106"
        Public Const PrimaryCutSkim2CWRadius_5161 As String = "5161"
        Public Const PrimaryCutSkim2Epack As String = "5073"
        Public Const PrimaryCutSkim2Epack_5128 As String = "5128"
        Public Const PrimaryCutSkim2FeedratePM As String = "5084"
        Public Const PrimaryCutSkim2FeedratePM_5139 As String = "5139"
        Public Const PrimaryCutSkim2Flush As String = "5084"
        Public Const PrimaryCutSkim2Flush_5139 As String = "5139"
        Public Const PrimaryCutSkim2Offset As String = "5095"
        Public Const PrimaryCutSkim2Offset_5150 As String = "5150"
        Public Const PrimaryCutSkim2Power As String = "5073"
        Public Const PrimaryCutSkim2Power_5128 As String = "5128"
        Public Const PrimaryCutSkim2PowerE As String = "5073"
        Public Const PrimaryCutSkim2PowerE_5128 As String = "5128"
        Public Const PrimaryCutSkim2Register As String = "5183"
        Public Const PrimaryCutSkim2Register_5195 As String = "5195"
        Public Const PrimaryCutSkim2RegisterContent As String = "5095"
        Public Const PrimaryCutSkim2RegisterContent_5150 As String = "5150"
        Public Const PrimaryCutSkim2RegisterD As String = "5183"
        Public Const PrimaryCutSkim2RegisterD_5195 As String = "5195"
        Public Const PrimaryCutSkim2ReverseRegister As String = "5106"
        Public Const PrimaryCutSkim2ReverseRegister_5161 As String = "5161"
        Public Const PrimaryCutSkim3CCWRadius As String = "5118"
        Public Const PrimaryCutSkim3CCWRadius_5173 As String = "5173"
        Public Const PrimaryCutSkim3CWRadius As String = "5107"
        Public Const PrimaryCutSkim3CWRadius_5162 As String = "5162"
        Public Const PrimaryCutSkim3Epack As String = "5074"
        Public Const PrimaryCutSkim3Epack_5129 As String = "5129"
        Public Const PrimaryCutSkim3FeedratePM As String = "5085"
        Public Const PrimaryCutSkim3FeedratePM_5140 As String = "5140"
        Public Const PrimaryCutSkim3Flush As String = "5085"
        Public Const PrimaryCutSkim3Flush_5140 As String = "5140"
        Public Const PrimaryCutSkim3Offset As String = "5096"
        Public Const PrimaryCutSkim3Offset_5151 As String = "5151"
        Public Const PrimaryCutSkim3Power As String = "5074"
        Public Const PrimaryCutSkim3Power_5129 As String = "5129"
        Public Const PrimaryCutSkim3PowerE As String = "5074"
        Public Const PrimaryCutSkim3PowerE_5129 As String = "5129"
        Public Const PrimaryCutSkim3Register As String = "5184"
        Public Const PrimaryCutSkim3Register_5196 As String = "5196"
        Public Const PrimaryCutSkim3RegisterContent As String = "5096"
        Public Const PrimaryCutSkim3RegisterContent_5151 As String = "5151"
        Public Const PrimaryCutSkim3RegisterD As String = "5184"
        Public Const PrimaryCutSkim3RegisterD_5196 As String = "5196"
        Public Const PrimaryCutSkim3ReverseRegister As String = "5107"
        Public Const PrimaryCutSkim3ReverseRegister_5162 As String = "5162"
        Public Const PrimaryCutSkim4CCWRadius As String = "5119"
        Public Const PrimaryCutSkim4CCWRadius_5174 As String = "5174"
        Public Const PrimaryCutSkim4CWRadius As String = "5108"
        Public Const PrimaryCutSkim4CWRadius_5163 As String = "5163"
        Public Const PrimaryCutSkim4Epack As String = "5075"
        Public Const PrimaryCutSkim4Epack_5130 As String = "5130"
        Public Const PrimaryCutSkim4FeedratePM As String = "5086"
        Public Const PrimaryCutSkim4FeedratePM_5141 As String = "5141"
        Public Const PrimaryCutSkim4Flush As String = "5086"
        Public Const PrimaryCutSkim4Flush_5141 As String = "5141"
        Public Const PrimaryCutSkim4Offset As String = "5097"
        Public Const PrimaryCutSkim4Offset_5152 As String = "5152"
        Public Const PrimaryCutSkim4Power As String = "5075"
        Public Const PrimaryCutSkim4Power_5130 As String = "5130"
        Public Const PrimaryCutSkim4PowerE As String = "5075"
        Public Const PrimaryCutSkim4PowerE_5130 As String = "5130"
        Public Const PrimaryCutSkim4Register As String = "5185"
        Public Const PrimaryCutSkim4Register_5197 As String = "5197"
        Public Const PrimaryCutSkim4RegisterContent As String = "5097"
        Public Const PrimaryCutSkim4RegisterContent_5152 As String = "5152"
        Public Const PrimaryCutSkim4RegisterD As String = "5185"
        Public Const PrimaryCutSkim4RegisterD_5197 As String = "5197"
        Public Const PrimaryCutSkim4ReverseRegister As String = "5108"
        Public Const PrimaryCutSkim4ReverseRegister_5163 As String = "5163"
        Public Const PrimaryCutSkim5CCWRadius As String = "5120"
        Public Const PrimaryCutSkim5CCWRadius_5175 As String = "5175"
        Public Const PrimaryCutSkim5CWRadius As String = "5109"
        Public Const PrimaryCutSkim5CWRadius_5164 As String = "5164"
        Public Const PrimaryCutSkim5Epack As String = "5076"
        Public Const PrimaryCutSkim5Epack_5131 As String = "5131"
        Public Const PrimaryCutSkim5FeedratePM As String = "5087"
        Public Const PrimaryCutSkim5FeedratePM_5142 As String = "5142"
        Public Const PrimaryCutSkim5Flush As String = "5087"
        Public Const PrimaryCutSkim5Flush_5142 As String = "5142"
        Public Const PrimaryCutSkim5Offset As String = "5098"
        Public Const PrimaryCutSkim5Offset_5153 As String = "5153"
        Public Const PrimaryCutSkim5Power As String = "5076"
        Public Const PrimaryCutSkim5Power_5131 As String = "5131"
        Public Const PrimaryCutSkim5PowerE As String = "5076"
        Public Const PrimaryCutSkim5PowerE_5131 As String = "5131"
        Public Const PrimaryCutSkim5Register As String = "5186"
        Public Const PrimaryCutSkim5Register_5198 As String = "5198"
        Public Const PrimaryCutSkim5RegisterContent As String = "5098"
        Public Const PrimaryCutSkim5RegisterContent_5153 As String = "5153"
        Public Const PrimaryCutSkim5RegisterD As String = "5186"
        Public Const PrimaryCutSkim5RegisterD_5198 As String = "5198"
        Public Const PrimaryCutSkim5ReverseRegister As String = "5109"
        Public Const PrimaryCutSkim5ReverseRegister_5164 As String = "5164"
        Public Const PrimaryCutSkim6CCWRadius As String = "5121"
        Public Const PrimaryCutSkim6CCWRadius_5176 As String = "5176"
        Public Const PrimaryCutSkim6CWRadius As String = "5110"
        Public Const PrimaryCutSkim6CWRadius_5165 As String = "5165"
        Public Const PrimaryCutSkim6Epack As String = "5077"
        Public Const PrimaryCutSkim6Epack_5132 As String = "5132"
        Public Const PrimaryCutSkim6FeedratePM As String = "5088"
        Public Const PrimaryCutSkim6FeedratePM_5143 As String = "5143"
        Public Const PrimaryCutSkim6Flush As String = "5088"
        Public Const PrimaryCutSkim6Flush_5143 As String = "5143"
        Public Const PrimaryCutSkim6Offset As String = "5099"
        Public Const PrimaryCutSkim6Offset_5154 As String = "5154"
        Public Const PrimaryCutSkim6Power As String = "5077"
        Public Const PrimaryCutSkim6Power_5132 As String = "5132"
        Public Const PrimaryCutSkim6PowerE As String = "5077"
        Public Const PrimaryCutSkim6PowerE_5132 As String = "5132"
        Public Const PrimaryCutSkim6Register As String = "5187"
        Public Const PrimaryCutSkim6Register_5199 As String = "5199"
        Public Const PrimaryCutSkim6RegisterContent As String = "5099"
        Public Const PrimaryCutSkim6RegisterContent_5154 As String = "5154"
        Public Const PrimaryCutSkim6RegisterD As String = "5187"
        Public Const PrimaryCutSkim6RegisterD_5199 As String = "5199"
        Public Const PrimaryCutSkim6ReverseRegister As String = "5110"
        Public Const PrimaryCutSkim6ReverseRegister_5165 As String = "5165"
        Public Const PrimaryCutSkim7CCWRadius As String = "5122"
        Public Const PrimaryCutSkim7CCWRadius_5177 As String = "5177"
        Public Const PrimaryCutSkim7CWRadius As String = "5111"
        Public Const PrimaryCutSkim7CWRadius_5166 As String = "5166"
        Public Const PrimaryCutSkim7Epack As String = "5078"
        Public Const PrimaryCutSkim7Epack_5133 As String = "5133"
        Public Const PrimaryCutSkim7FeedratePM As String = "5089"
        Public Const PrimaryCutSkim7FeedratePM_5144 As String = "5144"
        Public Const PrimaryCutSkim7Flush As String = "5089"
        Public Const PrimaryCutSkim7Flush_5144 As String = "5144"
        Public Const PrimaryCutSkim7Offset As String = "5100"
        Public Const PrimaryCutSkim7Offset_5155 As String = "5155"
        Public Const PrimaryCutSkim7Power As String = "5078"
        Public Const PrimaryCutSkim7Power_5133 As String = "5133"
        Public Const PrimaryCutSkim7PowerE As String = "5078"
        Public Const PrimaryCutSkim7PowerE_5133 As String = "5133"
        Public Const PrimaryCutSkim7Register As String = "5188"
        Public Const PrimaryCutSkim7Register_5200 As String = "5200"
        Public Const PrimaryCutSkim7RegisterContent As String = "5100"
        Public Const PrimaryCutSkim7RegisterContent_5155 As String = "5155"
        Public Const PrimaryCutSkim7RegisterD As String = "5188"
        Public Const PrimaryCutSkim7RegisterD_5200 As String = "5200"
        Public Const PrimaryCutSkim7ReverseRegister As String = "5111"
        Public Const PrimaryCutSkim7ReverseRegister_5166 As String = "5166"
        Public Const PrimaryCutSkim8CCWRadius As String = "5123"
        Public Const PrimaryCutSkim8CCWRadius_5178 As String = "5178"
        Public Const PrimaryCutSkim8CWRadius As String = "5112"
        Public Const PrimaryCutSkim8CWRadius_5167 As String = "5167"
        Public Const PrimaryCutSkim8Epack As String = "5079"
        Public Const PrimaryCutSkim8Epack_5134 As String = "5134"
        Public Const PrimaryCutSkim8FeedratePM As String = "5090"
        Public Const PrimaryCutSkim8FeedratePM_5145 As String = "5145"
        Public Const PrimaryCutSkim8Flush As String = "5090"
        Public Const PrimaryCutSkim8Flush_5145 As String = "5145"
        Public Const PrimaryCutSkim8Offset As String = "5101"
        Public Const PrimaryCutSkim8Offset_5156 As String = "5156"
        Public Const PrimaryCutSkim8Power As String = "5079"
        Public Const PrimaryCutSkim8Power_5134 As String = "5134"
        Public Const PrimaryCutSkim8PowerE As String = "5079"
        Public Const PrimaryCutSkim8PowerE_5134 As String = "5134"
        Public Const PrimaryCutSkim8Register As String = "5189"
        Public Const PrimaryCutSkim8Register_5201 As String = "5201"
        Public Const PrimaryCutSkim8RegisterContent As String = "5101"
        Public Const PrimaryCutSkim8RegisterContent_5156 As String = "5156"
        Public Const PrimaryCutSkim8RegisterD As String = "5189"
        Public Const PrimaryCutSkim8RegisterD_5201 As String = "5201"
        Public Const PrimaryCutSkim8ReverseRegister As String = "5112"
        Public Const PrimaryCutSkim8ReverseRegister_5167 As String = "5167"
        Public Const PrimaryCutSkim9CCWRadius As String = "5124"
        Public Const PrimaryCutSkim9CCWRadius_5179 As String = "5179"
        Public Const PrimaryCutSkim9CWRadius As String = "5113"
        Public Const PrimaryCutSkim9CWRadius_5168 As String = "5168"
        Public Const PrimaryCutSkim9Epack As String = "5080"
        Public Const PrimaryCutSkim9Epack_5135 As String = "5135"
        Public Const PrimaryCutSkim9FeedratePM As String = "5091"
        Public Const PrimaryCutSkim9FeedratePM_5146 As String = "5146"
        Public Const PrimaryCutSkim9Flush As String = "5091"
        Public Const PrimaryCutSkim9Flush_5146 As String = "5146"
        Public Const PrimaryCutSkim9Offset As String = "5102"
        Public Const PrimaryCutSkim9Offset_5157 As String = "5157"
        Public Const PrimaryCutSkim9Power As String = "5080"
        Public Const PrimaryCutSkim9Power_5135 As String = "5135"
        Public Const PrimaryCutSkim9PowerE As String = "5080"
        Public Const PrimaryCutSkim9PowerE_5135 As String = "5135"
        Public Const PrimaryCutSkim9Register As String = "5190"
        Public Const PrimaryCutSkim9Register_5202 As String = "5202"
        Public Const PrimaryCutSkim9RegisterContent As String = "5102"
        Public Const PrimaryCutSkim9RegisterContent_5157 As String = "5157"
        Public Const PrimaryCutSkim9RegisterD As String = "5190"
        Public Const PrimaryCutSkim9RegisterD_5202 As String = "5202"
        Public Const PrimaryCutSkim9ReverseRegister As String = "5113"
        Public Const PrimaryCutSkim9ReverseRegister_5168 As String = "5168"
        Public Const PrimaryCutStartupDistance As String = "531"
        Public Const PrimaryCutStartupEpack As String = "5070"
        Public Const PrimaryCutStartupEpack_5125 As String = "5125"
        Public Const PrimaryCutStartupFeedrate As String = "5081"
        Public Const PrimaryCutStartupFeedrate_5136 As String = "5136"
        Public Const PrimaryCutStrategy As String = "5011"
        Public Const PrimaryCutStrategy_5001 As String = "5001"
        Public Const PrimaryCutTechnologyFile As String = "602"
        Public Const PrimaryDistance As String = "90"
        Public Const PrimarySequenceName As String = "751"
        Public Const PrimaryStop As String = "5226"
        Public Const PrimaryTechnology As String = "602"
        Public Const PrimaryTechnologyFile As String = "602"
        Public Const PrintOutput As String = "2225"
        Public Const Priority As String = "3005"
        Public Const PriorityCode As String = "596"
        Public Const ProbeCycleType As String = "2200"
        Public Const ProbeFaces As String = "2201"
        Public Const ProbePoints As String = "2226"
        Public Const ProbeReference As String = "2228"
        Public Const ProbeToolManufacturer As String = "7255"
        Public Const ProbeX As String = "2202"
        Public Const ProbeY As String = "2203"
        Public Const ProbeZ As String = "2204"
        Public Const ProcessAsCommand As String = "700"
        Public Const ProcessMainAndSubFiles As String = "700"
        Public Const ProcessOrder As String = "1398"
        Public Const Profile As String = "3154"
        Public Const ProfileLocation As String = "5407"
        Public Const ProfileOffsetPercent As String = "1276"
        Public Const ProfilesSynchronization As String = "3418"
        Public Const ProfilesSynchronization_6810 As String = "6810"
        Public Const ProfitMillingIncrementalDepth As String = "6722"
        Public Const ProfitMillingSpindleSpeedRPM As String = "6720"
        Public Const ProfitMillingSpindleSpeedSPM As String = "6721"
        Public Const ProfitMillingXYFeedratePM As String = "6718"
        Public Const ProfitMillingXYFeedratePT As String = "6719"
        Public Const ProgramName As String = "620"
        Public Const ProgramName_605 As String = "605"
        Public Const ProgramNumber As String = "155"
        ''' <summary>
        ''' 297 is shared by ContourHeight, LowerContourXY, ProgramPlane, ProgramPlaneJ,
        ''' ProgramPlaneP, ProgramPlaneXY, ReferencePlane, ReferencePlaneXYZ1 and ReferencePlaneZ1.
        ''' </summary>
        Public Const ProgramPlane As String = "297"
        ''' <summary>
        ''' 179 is shared by ProgramPlaneI, ProgramPlaneUV_179, ReferencePlaneUVZ5, SubPlaneQ,
        ''' UpperContourUV, WorkpieceThickness and WorkpieceTop. ProgramPlaneUV itself is 473, the
        ''' same as TableToNext.
        ''' </summary>
        Public Const ProgramPlaneI As String = "179"
        Public Const ProgramPlaneJ As String = "297"
        Public Const ProgramPlaneP As String = "297"
        Public Const ProgramPlaneUV As String = "473"
        Public Const ProgramPlaneUV_179 As String = "179"
        Public Const ProgramPlaneXY As String = "297"
        Public Const ProjectElement As String = "3159"
        Public Const ProjectionDistance As String = "3232"
        Public Const ProjectToolPathDown As String = "6501"
        Public Const ProtectionMode As String = "1235"
        Public Const ProtectionStrategy As String = "296"
        Public Const PullOutAngle As String = "430"
        Public Const PullOutMode As String = "783"
        Public Const PunchAndDieClearance As String = "592"
        Public Const QAngle As String = "3433"
        ''' <summary>
        ''' QualityTarget 618 is also LandQualityTarget and ExpertPath. UpperQualityTarget is 617,
        ''' and LowerQualityTarget 620 is also ProgramName and String620.
        ''' </summary>
        Public Const QualityTarget As String = "618"
        Public Const RadialOffsetFactor As String = "3448"
        Public Const Radius As String = "6245"
        Public Const RaiseHeight As String = "5170"
        Public Const RampAngle As String = "1013"
        Public Const RampAngle_3381 As String = "3381"
        Public Const RampAngleSecondary As String = "1084"
        Public Const RampHeight As String = "3382"
        Public Const RampLinkMaxDistance As String = "6618"
        Public Const RAngle As String = "3420"
        Public Const RapidConcaveAreas As String = "1364"
        Public Const RapidLinksStrategies As String = "3211"
        Public Const RapidLinkType As String = "3305"
        Public Const RapidOver As String = "1364"
        Public Const RapidPartialDepth As String = "1389"
        Public Const RCorner As String = "3434"
        Public Const ReadTaperFromFeature As String = "2548"
        Public Const ReconnectionDistance As String = "3341"
        Public Const ReducedP As String = "5172"
        Public Const ReferenceAxis As String = "3255"
        Public Const ReferenceAxis_3431 As String = "3431"
        Public Const ReferenceAxisSync As String = "3472"
        Public Const ReferenceDepthOfCut As String = "1768"
        Public Const ReferenceDiameter As String = "103"
        Public Const ReferenceDirection As String = "6892"
        Public Const ReferencePlane As String = "297"
        Public Const ReferencePlaneUVZ5 As String = "179"
        Public Const ReferencePlaneXYZ1 As String = "297"
        Public Const ReferencePlaneZ1 As String = "297"
        Public Const ReferencePlaneZ2 As String = "178"
        Public Const ReferenceTool As String = "3354"
        Public Const ReferenceToolRadius As String = "3461"
        Public Const Register As String = "122"
        Public Const ReliefAngle As String = "115"
        Public Const ReliefClearance As String = "6740"
        Public Const RemachiningEndOffset As String = "6654"
        Public Const RemachiningEndPercentage As String = "6656"
        Public Const RemachiningLimitOptions As String = "6652"
        Public Const RemachiningStartOffset As String = "6653"
        Public Const RemachiningStartPercentage As String = "6655"
        Public Const RemoveBackwardRotation As String = "6700"
        Public Const RemoveFinalIncompletePasses As String = "3414"
        Public Const RepositionDistance As String = "790"
        ''' <summary>
        ''' The channel, bit, port and time-out codes in 5105 to 5125 coincide with wire skim radius
        ''' codes. For example, TimeOut 5121 is also LandCutSkim6CCWRadius.
        ''' </summary>
        Public Const ResetBitFromChannelID As String = "5105"
        Public Const ResetBitToChannelID As String = "5106"
        Public Const RetractBetweenCuts As String = "1397"
        Public Const RetractChamferAngle As String = "352"
        Public Const RetractChamferDist As String = "353"
        Public Const RetractCoolant As String = "3676"
        Public Const RetractCoolantPressure As String = "3677"
        Public Const RetractDistance As String = "411"
        Public Const RetractFeed As String = "6714"
        Public Const RetractFeedMove As String = "698"
        Public Const RetractFeedratePercent As String = "3659"
        Public Const RetractForBridge As String = "1018"
        Public Const RetractForCheckSurface As String = "1021"
        Public Const RetractForIdepth As String = "433"
        Public Const RetractForIdepth_1018 As String = "1018"
        Public Const RetractHeight As String = "443"
        Public Const Retraction As String = "6677"
        Public Const RetractLength As String = "5231"
        Public Const RetractMode As String = "730"
        Public Const RetractMoveBetweenCuts As String = "5235"
        Public Const RetractMoveType As String = "5235"
        Public Const RetractOffSurface As String = "5019"
        Public Const RetractOptimization As String = "3203"
        Public Const RetractPercentOfDepth As String = "736"
        Public Const RetractPlane As String = "935"
        Public Const RetractPlane_1024 As String = "1024"
        Public Const RetractProbeBetweenTouches As String = "2231"
        Public Const RetractSpindleDirection As String = "3675"
        ''' <summary>
        ''' RetractSpindleSpeedRPM and RetractSpindleSpeedSPM are the FloorFinish spindle speed
        ''' codes, 1709 and 1713.
        ''' </summary>
        Public Const RetractSpindleSpeedRPM As String = "1709"
        Public Const RetractSpindleSpeedSPM As String = "1713"
        Public Const ReturnLevel As String = "5315"
        Public Const ReturnMode As String = "428"
        Public Const ReturnPlane As String = "177"
        Public Const ReverseCut As String = "229"
        Public Const ReverseCutStrategy As String = "5036"
        Public Const ReverseCuttingDirection As String = "3229"
        Public Const ReverseDirection As String = "6645"
        Public Const ReverseHoleOrder As String = "229"
        Public Const ReverseOffsetDirection As String = "6020"
        Public Const ReverseProjectionSide As String = "3231"
        Public Const ReverseRegister As String = "457"
        Public Const ReverseStepOverDirection As String = "3230"
        Public Const ReverseToolDirection As String = "1775"
        Public Const RigidTapping As String = "3658"
        Public Const RollAroundEdges As String = "3458"
        ''' <summary>
        ''' RollInOutFeedratePercent shares 6840 with DepthStrategy.
        ''' </summary>
        Public Const RollInOutFeedratePercent As String = "6840"
        Public Const RollInOutRadiusAbsolute As String = "6838"
        Public Const RollInOutRadiusPercent As String = "6839"
        Public Const RotaryMachining As String = "3664"
        Public Const RotateEntryPoint As String = "5274"
        Public Const Rotation As String = "5306"
        Public Const RotationCenterX As String = "3344"
        Public Const RotationCenterY As String = "3345"
        Public Const Rough5AxisEndPointX As String = "6661"
        Public Const Rough5AxisEndPointY As String = "6662"
        Public Const Rough5AxisEndPointZ As String = "6663"
        Public Const Rough5AxisStartPointX As String = "6658"
        Public Const Rough5AxisStartPointY As String = "6659"
        Public Const Rough5AxisStartPointZ As String = "6660"
        Public Const Rough5DriveEntityType As String = "6680"
        Public Const Rough5InvertNormal As String = "6679"
        Public Const Rough5RevolutionCurve As String = "6678"
        Public Const Rough5SeamPointX As String = "6664"
        Public Const Rough5SeamPointY As String = "6665"
        Public Const Rough5SeamPointZ As String = "6666"
        Public Const RoughClearanceGroove As String = "6702"
        Public Const RoughEPack As String = "281"
        Public Const RoughFeedrate As String = "191"
        Public Const RoughingDirection As String = "3287"
        Public Const RoughnessUnit As String = "5043"
        Public Const RoughOffsetValue As String = "5093"
        Public Const RoughPass As String = "238"
        Public Const RoughPasses As String = "238"
        Public Const RoughPattern As String = "270"
        Public Const RoughReverseSurfaceNormal As String = "6686"
        Public Const RoughStock As String = "272"
        Public Const RoughStockAllowance As String = "233"
        Public Const RoughToDiameter As String = "307"
        Public Const RoundAllCorners As String = "3329"
        Public Const RoundContactCorners As String = "3327"
        Public Const Rounding As String = "6886"
        Public Const RuledFeature As String = "3204"
        Public Const RuledFeatureLeftMain As String = "3280"
        Public Const RuledFeatureLeftSplitter As String = "3283"
        Public Const RuledFeatureRightMain As String = "3281"
        Public Const RuledFeatureRightSplitter As String = "3284"
        Public Const RuledThresholdTolerance As String = "3459"
        Public Const RunTimeLandQualityName As String = "7252"
        Public Const RunTimeLowerQualityName As String = "7253"
        Public Const RunTimeQualityName As String = "7252"
        Public Const RunTimeUpperQualityName As String = "7251"
        Public Const SaveAreaContour As String = "1229"
        Public Const SaveCover As String = "2000"
        Public Const SaveFeatureCircle As String = "2006"
        Public Const SaveFeatureContour As String = "2001"
        Public Const SaveProfile As String = "1277"
        Public Const SaveTopFeatureContour As String = "1229"
        Public Const ScaleFactor As String = "537"
        Public Const ScallopHeight As String = "392"
        Public Const ScallopHeightForHorizontalAreas As String = "392"
        Public Const ScallopHeightForZMachining As String = "2702"
        Public Const SearchAngle As String = "3026"
        Public Const SearchFactor As String = "1232"
        Public Const SearchFactorFeature As String = "2026"
        Public Const SecondAngle As String = "2208"
        Public Const SecondAngleLimitation As String = "6975"
        Public Const SecondaryAxisClamp As String = "3958"
        Public Const SecondaryDistance As String = "5223"
        Public Const SecondaryStop As String = "5227"
        Public Const SecondDepth As String = "359"
        Public Const SecondFixedAngle As String = "6974"
        Public Const SecondMaximumAngle As String = "6973"
        Public Const SecondMinimumAngle As String = "6972"
        Public Const SecondNumberOfPasses As String = "364"
        Public Const SecondProfile As String = "6013"
        Public Const SecondReferenceAxis As String = "6971"
        Public Const SecondWireType As String = "619"
        Public Const SectionsType As String = "1362"
        Public Const SecurityLevel As String = "5314"
        Public Const SelectApproachPoint As String = "794"
        Public Const SelectRetractPoint As String = "795"
        Public Const SelectTool As String = "6502"
        Public Const SemiFinishingAllowance As String = "2517"
        Public Const SemiFinishingTool As String = "711"
        Public Const SemiFinishStock As String = "232"
        Public Const SeparationCutClearance As String = "5323"
        Public Const SeparationCutDistance As String = "90"
        Public Const SequenceName As String = "950"
        Public Const SetBitFromChannelID As String = "5108"
        Public Const SetBitStateEnabled As String = "5109"
        Public Const SetLimits As String = "3391"
        Public Const SetPulseChannelID As String = "5124"
        Public Const SetPulseImpulseLength As String = "5114"
        Public Const SetPulseStateEnabled As String = "5125"
        ''' <summary>
        ''' SetUpWorkCoordinate 6739 is InternalCornerStyle, and StartWorkCoordinate 6738 is
        ''' DieCornerReliefEnable.
        ''' </summary>
        Public Const SetUpWorkCoordinate As String = "6739"
        Public Const ShankAllowance As String = "2525"
        Public Const ShankAngle As String = "2524"
        Public Const ShankAxB As String = "6709"
        Public Const ShankBottomLength As String = "2522"
        Public Const ShankClearance As String = "3225"
        Public Const ShankDiameter As String = "851"
        Public Const ShankExtension As String = "2533"
        Public Const ShankGeometry As String = "2546"
        Public Const ShankTopDiameter As String = "2521"
        Public Const ShankType As String = "2520"
        Public Const SharpCornerMode As String = "293"
        Public Const SharpCornerPockets As String = "2028"
        Public Const SharpEdgeClearance As String = "3343"
        Public Const ShellTolerance As String = "5461"
        Public Const ShieldGasRate As String = "6939"
        Public Const ShiftDistance As String = "1740"
        Public Const ShiftDistance_233 As String = "233"
        Public Const ShowUncutAreas As String = "1211"
        Public Const ShroudProfile As String = "3377"
        Public Const SideClearance As String = "3320"
        Public Const SideReliefAngle As String = "816"
        Public Const SimulateThreadHole As String = "5320"
        Public Const SimulationColor As String = "1356"
        Public Const SingleCut As String = "3207"
        Public Const SingleFinalPass As String = "6694"
        Public Const SinglePass As String = "718"
        Public Const SinglePass_6699 As String = "6699"
        Public Const SinglePassPositionValueX As String = "6803"
        Public Const SinglePassPositionValueY As String = "6806"
        Public Const SinglePassPositionValueZ As String = "6690"
        Public Const SingleStrokeFontName As String = "6234"
        Public Const SkimCutOff As String = "5222"
        Public Const SkimReentryIncrement As String = "5275"
        Public Const SliceShift As String = "6970"
        Public Const SliceThickness As String = "6904"
        Public Const SlopeLimitOffset As String = "3338"
        Public Const SlopeMachining As String = "1288"
        Public Const SlopeThresholdTolerance As String = "3353"
        Public Const SlotMillType As String = "2532"
        Public Const SlotWidth As String = "6763"
        Public Const SlugEvacuation As String = "409"
        Public Const SlugRemoved As String = "514"
        Public Const SlugStop As String = "5228"
        Public Const SlugStop_223 As String = "223"
        Public Const SlugStrategy As String = "5338"
        Public Const SmoothBridge As String = "722"
        Public Const SmoothBridge_1401 As String = "1401"
        Public Const SmoothingDistance As String = "3405"
        Public Const SmoothSharpCorner As String = "722"
        Public Const SmoothTransitions As String = "6841"
        ''' <summary>
        ''' Each Sodick name reuses a generic code: the feedrates use 191 like FeedratePM, the
        ''' powers use 281 like Power, and the registers use 122 like OffsetRegisterNC.
        ''' </summary>
        Public Const SodickCutoffFeedrate As String = "191"
        Public Const SodickCutOffPower As String = "281"
        Public Const SodickCutOffRegister As String = "122"
        Public Const SodickRegister As String = "122"
        Public Const SodickRoughFeedrate As String = "191"
        Public Const SodickRoughPower As String = "281"
        Public Const SodickSkimFeedrate As String = "191"
        Public Const SodickSkimPower As String = "281"
        Public Const SodickSkimRegister As String = "122"
        Public Const SparkGap As String = "5304"
        Public Const SpeedOfPositioning As String = "191"
        Public Const SpeedRPM As String = "5406"
        Public Const SpeedUnit As String = "196"
        Public Const SpikeLengthTolerance As String = "5464"
        Public Const SpindleDirection As String = "195"
        Public Const SpindleOrientationAngle As String = "3668"
        Public Const SpindlePriority As String = "118"
        Public Const SpindleRange As String = "197"
        Public Const SpindleRPM As String = "3663"
        Public Const SpindleSpeedRPM As String = "194"
        Public Const SpindleSpeedRPM_6922 As String = "6922"
        Public Const SpindleSpeedSPM As String = "418"
        Public Const SpindleSpeedSPM_6921 As String = "6921"
        Public Const SpindleSynchronization As String = "733"
        Public Const SpineCurve As String = "6638"
        Public Const SpineEndPointX As String = "3243"
        Public Const SpineEndPointY As String = "3244"
        Public Const SpineEndPointZ As String = "3245"
        Public Const SpineProfile As String = "3238"
        Public Const SpineStartPointX As String = "3240"
        Public Const SpineStartPointZ As String = "3242"
        Public Const SpineStartPoinY As String = "3241"
        Public Const SpiralCenterX As String = "3349"
        Public Const SpiralCenterY As String = "3350"
        Public Const SpiralExpand As String = "1392"
        Public Const Spiraling As String = "6880"
        Public Const SpiralMove As String = "1399"
        Public Const SpiralMoveDepth As String = "6929"
        Public Const SpiralMoveLateral As String = "6930"
        Public Const SpiralRampAngle As String = "6926"
        Public Const SpiralRampHeight As String = "6927"
        Public Const SpiralRampStart As String = "6925"
        Public Const SpiralTolerance As String = "1046"
        Public Const SplitFace As String = "6010"
        Public Const SplitterBlade As String = "3282"
        Public Const SplitType As String = "6001"
        Public Const SpringPasses As String = "1371"
        Public Const StartAngle As String = "6246"
        Public Const StartAngle_216 As String = "216"
        Public Const StartAngle_895 As String = "895"
        Public Const StartArcAngle As String = "3315"
        Public Const StartArcRadius As String = "3313"
        Public Const StartCondition As String = "241"
        Public Const StartCondition_674 As String = "674"
        Public Const StartDeltaZ As String = "3369"
        Public Const StartDepth As String = "174"
        Public Const Startegy As String = "6824"
        Public Const StartElement As String = "3181"
        Public Const StartEndCenterHole As String = "2547"
        Public Const StartEndSurfaces As String = "3447"
        Public Const StartExtension As String = "5342"
        Public Const StartExtension_2927 As String = "2927"
        Public Const StartExtensionIn As String = "2927"
        Public Const StartExtensionLeads As String = "896"
        Public Const StartFromOutside As String = "6500"
        Public Const StartingDepth As String = "174"
        Public Const StartingDepth_3369 As String = "3369"
        Public Const StartLowerPointX As String = "6984"
        Public Const StartLowerPointY As String = "6985"
        Public Const StartLowerZ As String = "6986"
        Public Const StartOffsetPositioningType As String = "7231"
        Public Const StartOvercut As String = "6758"
        Public Const StartOvercutPercentage As String = "678"
        Public Const StartPassPositionValueX As String = "6804"
        Public Const StartPassPositionValueY As String = "6807"
        Public Const StartPassPositionValueZ As String = "6691"
        Public Const StartPointDefined As String = "1297"
        Public Const StartPointType As String = "394"
        ''' <summary>
        ''' The start point codes form several separate runs: 3332/3333 with no Z here, 3167/3168,
        ''' 6239 to 6241, and 3261 to 3263. Take X, Y and Z from the same run.
        ''' </summary>
        Public Const StartPointX As String = "3332"
        Public Const StartPointX_6239 As String = "6239"
        Public Const StartPointX_3167 As String = "3167"
        ''' <summary>
        ''' StartPointX_3393 and EndPointX_3393 are the same code, as are StartPointY_3394 and
        ''' EndPointY_3394.
        ''' </summary>
        Public Const StartPointX_3393 As String = "3393"
        Public Const StartPointX_3261 As String = "3261"
        Public Const StartPointY As String = "3333"
        Public Const StartPointY_6240 As String = "6240"
        Public Const StartPointY_3168 As String = "3168"
        Public Const StartPointY_3394 As String = "3394"
        Public Const StartPointY_3261 As String = "3262"
        Public Const StartPointZ As String = "6241"
        Public Const StartPointZ_3263 As String = "3263"
        ''' <summary>
        ''' StartPositionX/Y/Z are 152 to 154, the same codes as DistanceMPtoPRX/Y/Z.
        ''' </summary>
        Public Const StartPositionX As String = "152"
        Public Const StartPositionY As String = "153"
        Public Const StartPositionZ As String = "154"
        Public Const StartProfile As String = "3376"
        Public Const StartProfileOffset As String = "3216"
        Public Const StartRadius As String = "3346"
        Public Const StartupDistance As String = "531"
        Public Const StartupEPack As String = "280"
        Public Const StartupFeedrate As String = "533"
        Public Const StartUpperPointX As String = "6978"
        Public Const StartUpperPointY As String = "6979"
        Public Const StartUpperPointZ As String = "6980"
        Public Const StartWorkCoordinate As String = "6738"
        Public Const StationID As String = "6760"
        Public Const StayInsideFeature As String = "6262"
        Public Const SteadyRestFollowWorkpiece As String = "6772"
        Public Const SteadyRestID As String = "799"
        Public Const SteadyRestPositioningType As String = "6771"
        Public Const StepChangeInRPM As String = "1220"
        Public Const StepEndingAngle As String = "1209"
        Public Const StepIncrement As String = "217"
        Public Const StepOver As String = "217"
        Public Const StepOver_7305 As String = "7305"
        Public Const StepOverControl As String = "1750"
        Public Const StepOverMode As String = "1422"
        Public Const StepPercentOfDiameter As String = "444"
        Public Const StepPercentOfWidth As String = "444"
        Public Const StepStartSurfaceRatio As String = "1234"
        Public Const StepTolerance As String = "182"
        ''' <summary>
        ''' StockAllowance and StockAllowanceFloors are 272 (also RoughStock). StockAllowanceWalls
        ''' and StockAllowance_233 are 233 (also OffsetForRough, RoughStockAllowance, Offset_233 and
        ''' ShiftDistance_233).
        ''' </summary>
        Public Const StockAllowance As String = "272"
        Public Const StockAllowance_233 As String = "233"
        Public Const StockAllowance_5400 As String = "5400"
        Public Const StockAllowance_6907 As String = "6907"
        Public Const StockAllowance_6754 As String = "6754"
        Public Const StockAllowanceFloors As String = "272"
        Public Const StockAllowanceFloors_3218 As String = "3218"
        Public Const StockAllowanceWalls As String = "233"
        Public Const StockAllPreviousOperations As String = "1854"
        Public Const StockAutomation As String = "1851"
        Public Const StockClearance As String = "500"
        Public Const StockDiameter As String = "434"
        Public Const StockForFinish As String = "351"
        Public Const StockGridValue As String = "1852"
        Public Const StockLength As String = "2901"
        Public Const StockMinimumArea As String = "1853"
        Public Const StockOffset As String = "3369"
        Public Const StockOffsetX As String = "504"
        Public Const StockOffsetZ As String = "503"
        Public Const StockType As String = "2931"
        Public Const StopAfterCycle As String = "555"
        Public Const StopAtFloor As String = "3205"
        Public Const StopBeforeCycle As String = "554"
        Public Const StopCode As String = "213"
        Public Const StopCode_5226 As String = "5226"
        Public Const StopperReposition As String = "6762"
        Public Const Strategy As String = "1361"
        Public Const Strategy_1374 As String = "1374"
        Public Const Strategy_304 As String = "304"
        ''' <summary>
        ''' Each StringNNN holds the code in its name, so String605 is 605, the same as IsoFileName
        ''' and ProgramName_605.
        ''' </summary>
        Public Const String604 As String = "604"
        Public Const String605 As String = "605"
        Public Const String606 As String = "606"
        Public Const String607 As String = "607"
        Public Const String608 As String = "608"
        Public Const String609 As String = "609"
        Public Const String611 As String = "611"
        Public Const String612 As String = "612"
        Public Const String614 As String = "614"
        Public Const String615 As String = "615"
        Public Const String616 As String = "616"
        Public Const String617 As String = "617"
        Public Const String619 As String = "619"
        Public Const String620 As String = "620"
        Public Const SubFeatureName As String = "7402"
        Public Const SubFeatureParameter As String = "7401"
        Public Const SubFeatureSolids As String = "7404"
        Public Const SubGrooveOrder As String = "1426"
        Public Const SubmergedTank As String = "511"
        Public Const SubPlaneQ As String = "179"
        Public Const SubPocketsOrder As String = "244"
        Public Const SubRegionLink As String = "1385"
        Public Const SubTechno As String = "6913"
        Public Const SupportRequired As String = "7302"
        Public Const SuppressLandCutRough As String = "5242"
        Public Const SuppressPrimaryCutRough As String = "5243"
        Public Const SurfaceAccuracy As String = "3474"
        Public Const SurfaceSideDefined As String = "1231"
        Public Const SwarfBestFit As String = "6811"
        Public Const SwarfIncrementStrategy As String = "6857"
        Public Const SwarfInput As String = "6813"
        Public Const SwarfStartFromOffsetConstantHeight As String = "6858"
        Public Const SwarfStartFromOffsetMorph As String = "6846"
        Public Const SwitchingMachiningOn As String = "5054"
        Public Const SwitchingMachiningOn_300 As String = "300"
        Public Const SynchronizationReferenceAxis As String = "3419"
        Public Const TableToNext As String = "473"
        Public Const TailStock As String = "278"
        ''' <summary>
        ''' TailstockDisengagement shares 3960 with BaseCurveStartExtension.
        ''' </summary>
        Public Const TailstockDisengagement As String = "3960"
        Public Const TailstockName As String = "6765"
        Public Const TangentArcOutput As String = "5272"
        Public Const TangentDistance As String = "3446"
        Public Const TangentEntryDistance As String = "227"
        Public Const TangentExtension As String = "6891"
        Public Const TangentFeature As String = "2025"
        Public Const TangentPassExtension As String = "3324"
        Public Const TangentPassExtensionIn As String = "3324"
        Public Const TangentPassExtensionOut As String = "3450"
        Public Const TangentRampAngle As String = "6835"
        Public Const TankControl As String = "534"
        ''' <summary>
        ''' Taper, TaperRegister and PRightTaperRegister are one code, 341. PLeftTaperRegister is
        ''' 342.
        ''' </summary>
        Public Const Taper As String = "341"
        Public Const TaperAngle As String = "284"
        Public Const TaperAngle_108 As String = "108"
        Public Const TaperAngle_1375 As String = "1375"
        Public Const TaperAngleClearance As String = "6976"
        Public Const TaperedIslandAngle As String = "1384"
        Public Const TaperedWallAngle As String = "1375"
        Public Const TaperMode As String = "282"
        Public Const TaperRegister As String = "341"
        Public Const TaperValue As String = "284"
        Public Const TargetSurfacesSmoothingFactor As String = "6527"
        Public Const TCRBottomLeftVertexX As String = "6669"
        Public Const TCRBottomLeftVertexY As String = "6670"
        Public Const TCRBottomLeftVertexZ As String = "6671"
        Public Const TCRBottomRightVertexX As String = "6673"
        Public Const TCRBottomRightVertexY As String = "6674"
        Public Const TCRBottomRightVertexZ As String = "6675"
        Public Const TCRCuttingPasses As String = "6682"
        Public Const TCRLeftRightAutoSync As String = "6667"
        Public Const TCRSideSurfLeft As String = "6668"
        Public Const TCRSideSurfRight As String = "6672"
        ''' <summary>
        ''' Technology is 602, shared with PrimaryTechnology, PrimaryTechnologyFile,
        ''' PrimaryCutTechnologyFile and UserUpperQualityTarget. TechnologyFile and Technology_601
        ''' are 601, shared with the LandCut technology names and UserQualityTarget.
        ''' </summary>
        Public Const Technology As String = "602"
        Public Const Technology_601 As String = "601"
        Public Const TechnologyCode As String = "583"
        Public Const TechnologyFile As String = "601"
        Public Const TechnologyHeight As String = "176"
        Public Const TerminalType As String = "1022"
        Public Const TerminalZLevel As String = "1223"
        Public Const TertiaryAxisClamp As String = "3959"
        Public Const Text As String = "513"
        Public Const Text_6231 As String = "6231"
        Public Const TextDirection As String = "3691"
        Public Const TextPattern As String = "6251"
        Public Const ThermalOptimization As String = "7310"
        Public Const ThirdAngle As String = "2209"
        Public Const ThirdDepth As String = "360"
        Public Const ThirdNumberOfPasses As String = "365"
        Public Const ThreadAngle As String = "552"
        Public Const ThreadAngle_6884 As String = "6884"
        Public Const ThreadAngle_216 As String = "216"
        Public Const ThreadAngle_2531 As String = "2531"
        Public Const ThreadCuttingAngle As String = "216"
        Public Const ThreadCuttingMode As String = "354"
        Public Const ThreadDefinition As String = "891"
        ''' <summary>
        ''' The plain ThreadDepth is 892 and is not the first step of the numbered run that follows.
        ''' </summary>
        Public Const ThreadDepth As String = "892"
        ''' <summary>
        ''' ThreadDepthN is 2973 + N for N from 2 to 20, so ThreadDepth10 is 2983 and ThreadDepth20
        ''' is 2993.
        ''' </summary>
        Public Const ThreadDepth10 As String = "2983"
        Public Const ThreadDepth11 As String = "2984"
        Public Const ThreadDepth12 As String = "2985"
        Public Const ThreadDepth13 As String = "2986"
        Public Const ThreadDepth14 As String = "2987"
        Public Const ThreadDepth15 As String = "2988"
        Public Const ThreadDepth16 As String = "2989"
        Public Const ThreadDepth17 As String = "2990"
        Public Const ThreadDepth18 As String = "2991"
        Public Const ThreadDepth19 As String = "2992"
        Public Const ThreadDepth2 As String = "2975"
        Public Const ThreadDepth20 As String = "2993"
        Public Const ThreadDepth3 As String = "2976"
        Public Const ThreadDepth4 As String = "2977"
        Public Const ThreadDepth5 As String = "2978"
        Public Const ThreadDepth6 As String = "2979"
        Public Const ThreadDepth7 As String = "2980"
        Public Const ThreadDepth8 As String = "2981"
        Public Const ThreadDepth9 As String = "2982"
        Public Const ThreadDepthCalculation As String = "762"
        Public Const ThreadHoleDiameter As String = "5321"
        Public Const ThreadHoleDiameter_404 As String = "404"
        Public Const ThreadPerUnit As String = "491"
        Public Const ThreadsPerLead As String = "735"
        Public Const ThreadType As String = "2530"
        Public Const ThreadWithBathZ As String = "5319"
        Public Const ThroughDepth As String = "1395"
        Public Const ThroughPointX As String = "3247"
        Public Const ThroughPointY As String = "3248"
        Public Const ThroughPointZ As String = "3249"
        Public Const Thrust As String = "7201"
        Public Const THToolID As String = "6924"
        Public Const TiltedHoles As String = "2022"
        Public Const TiltedSurface As String = "1212"
        Public Const TiltingAngle As String = "6600"
        Public Const TiltReferenceAxis As String = "3413"
        Public Const TimeOut As String = "5121"
        Public Const TimeOutValue As String = "5122"
        Public Const TipAlreadyIncluded As String = "461"
        Public Const TipAngle As String = "108"
        Public Const TipDepth As String = "399"
        Public Const TipDiameter As String = "858"
        Public Const TipLength As String = "113"
        ''' <summary>
        ''' Tolerance and SpiralTolerance are one code, 1046.
        ''' </summary>
        Public Const Tolerance As String = "1046"
        Public Const Tolerance_7300 As String = "7300"
        Public Const Tolerance_6017 As String = "6017"
        ''' <summary>
        ''' Tool1ID is ToolID (498), Tool2ID is FinishToolID, SemiFinishingTool and TrailingToolID
        ''' (711), and Tool3ID is FloorFinishToolID (1707).
        ''' </summary>
        Public Const Tool1ID As String = "498"
        Public Const Tool1XStockForFinish As String = "422"
        Public Const Tool1ZStockForFinish As String = "421"
        Public Const Tool2ID As String = "711"
        Public Const Tool2XStockForFinish As String = "2518"
        Public Const Tool2ZStockForFinish As String = "2517"
        Public Const Tool3ID As String = "1707"
        Public Const ToolAngle As String = "414"
        Public Const ToolAngle_108 As String = "108"
        Public Const ToolAngle0 As String = "869"
        Public Const ToolAngle1 As String = "862"
        Public Const ToolAxisSmoothing As String = "6859"
        Public Const ToolBlend As String = "236"
        Public Const ToolCenterPercent As String = "3445"
        Public Const ToolChange As String = "6502"
        Public Const ToolCompensation As String = "1284"
        Public Const ToolCrossAngle As String = "6909"
        Public Const ToolCrossMax As String = "7309"
        Public Const ToolCrossMin As String = "7308"
        Public Const ToolDepth As String = "1274"
        Public Const ToolDiameter As String = "103"
        Public Const ToolDiameter_413 As String = "413"
        Public Const ToolDirection As String = "1774"
        Public Const ToolDirectionTowardThroughPoint As String = "3250"
        Public Const ToolFilletRadius As String = "863"
        Public Const ToolGeometry As String = "440"
        Public Const ToolID As String = "498"
        Public Const ToolInline As String = "7307"
        Public Const ToolInlineAngle As String = "6908"
        Public Const ToolLength As String = "105"
        Public Const ToolMaterial As String = "420"
        Public Const ToolMotionPattern As String = "760"
        Public Const ToolMotionPattern_1243 As String = "1243"
        Public Const ToolMotionPattern_1206 As String = "1206"
        Public Const ToolMotionPattern_1278 As String = "1278"
        Public Const ToolMovementType As String = "1272"
        Public Const ToolNoseCompensation As String = "412"
        Public Const ToolNoseRadius As String = "437"
        Public Const ToolNoseWidth As String = "861"
        Public Const ToolNumber As String = "101"
        Public Const ToolOffsetNumber As String = "2222"
        Public Const ToolpathColor As String = "6923"
        Public Const ToolPositionAngle As String = "3665"
        Public Const ToolPositionOnCurve As String = "3223"
        Public Const ToolPositionOnCurve_1273 As String = "1273"
        Public Const ToolRadius As String = "370"
        Public Const ToolReference As String = "6873"
        Public Const ToolRotationX As String = "6783"
        Public Const ToolRotationY As String = "6784"
        Public Const ToolRotationZ As String = "6785"
        Public Const ToolRPM As String = "3662"
        Public Const ToolShiftX As String = "526"
        Public Const ToolShiftY As String = "860"
        Public Const ToolShiftZ As String = "127"
        Public Const ToolStyle As String = "110"
        Public Const ToolThickness As String = "399"
        Public Const ToolTip As String = "113"
        Public Const ToolTrajectory As String = "1230"
        Public Const ToolUnit As String = "813"
        Public Const ToolUpperDiameter As String = "2528"
        Public Const ToolVectorX As String = "1089"
        Public Const ToolVectorY As String = "1090"
        Public Const ToolVectorZ As String = "1091"
        Public Const TopRadius As String = "2534"
        Public Const TopZLimit As String = "1293"
        Public Const TopZLimitFeature As String = "2002"
        Public Const TopZLimitRemapped As String = "6875"
        Public Const TotalBarLength As String = "726"
        Public Const TotalDepth As String = "176"
        ''' <summary>
        ''' TotalXStock and StockOffsetX are both 504, and TotalZStock and StockOffsetZ are both
        ''' 503.
        ''' </summary>
        Public Const TotalXStock As String = "504"
        Public Const TotalZStock As String = "503"
        Public Const TouchOffAngle As String = "2504"
        Public Const TowardProfile As String = "3449"
        Public Const TrackThickness As String = "6903"
        Public Const TrailingDistance As String = "713"
        Public Const TrailingHeadID As String = "841"
        Public Const TrailingToolID As String = "711"
        Public Const TrailingTurretID As String = "779"
        Public Const TransitionAngle As String = "885"
        Public Const TransitionClearance As String = "7230"
        Public Const TransitionStrategy As String = "5253"
        Public Const TransverseFeedratePercent As String = "2930"
        Public Const TravelMode As String = "5029"
        Public Const TraversePointTable As String = "619"
        Public Const TrimCollisionEnableJump As String = "6631"
        Public Const TrimCollisionReorganize As String = "6632"
        Public Const TrimFeature As String = "3169"
        Public Const TrimHolder As String = "6915"
        Public Const TrimHolderToolId As String = "6916"
        Public Const Trimming As String = "1026"
        Public Const TrimmingChain As String = "6851"
        Public Const TrimView As String = "6852"
        Public Const TrimViewKeepInside As String = "6849"
        Public Const TrinViewReorganize As String = "6856"
        Public Const TrochoidalMove As String = "1429"
        Public Const TrochoidalStrategy As String = "3326"
        ''' <summary>
        ''' TrochoidFeedratePM 1708 and TrochoidFeedratePT 1712 are the FloorFinish XY feedrate
        ''' codes. The _6607 and _6608 variants are separate.
        ''' </summary>
        Public Const TrochoidFeedratePM As String = "1708"
        Public Const TrochoidFeedratePM_6607 As String = "6607"
        Public Const TrochoidFeedratePT As String = "1712"
        Public Const TrochoidFeedratePT_6608 As String = "6608"
        Public Const TrochoidMaxRadiusPercentOfDiameter As String = "1726"
        Public Const TrochoidMaxRadiusPercentOfDiameter_6606 As String = "6606"
        Public Const TrochoidMinRadiusPercentOfDiameter As String = "1725"
        Public Const TrochoidMinRadiusPercentOfDiameter_6605 As String = "6605"
        Public Const TrochoidStepOver As String = "1743"
        Public Const TrochoidStepPercentOfDiameter As String = "1744"
        Public Const TrochoidTransitionFeedPercent As String = "492"
        Public Const TruePositionTolerance As String = "2219"
        Public Const TurretID As String = "792"
        Public Const TurretID_856 As String = "856"
        Public Const TurretTrailingDistance As String = "713"
        Public Const TwistHeight As String = "305"
        Public Const TwistRotate As String = "308"
        Public Const TwistScale As String = "309"
        Public Const TwistX As String = "306"
        Public Const TwistY As String = "307"
        Public Const TypeOfCut As String = "432"
        Public Const TypeOfMachining As String = "594"
        Public Const TypeOfPath As String = "3439"
        Public Const TypeOfPositioningMovements As String = "355"
        Public Const TypeOfWork As String = "262"
        Public Const TypeOfWork_261 As String = "261"
        Public Const UnderCutMachining As String = "868"
        Public Const UndercuttingMode As String = "2929"
        Public Const UpperContourUV As String = "179"
        Public Const UpperNozzle As String = "185"
        Public Const UpperProfile As String = "3416"
        Public Const UpperQualityTarget As String = "617"
        Public Const UpperTolerance As String = "2223"
        Public Const UpperWireGuideZ3 As String = "185"
        Public Const UseApproachPoint As String = "3260"
        Public Const UseAutomation As String = "3453"
        Public Const UseChamferDiameter As String = "1734"
        Public Const UseDecaPoint As String = "592"
        Public Const UseFeedSpeedKB As String = "1762"
        Public Const UseFoilSurface As String = "6968"
        Public Const UsePartCatcher As String = "499"
        Public Const UseReferenceTool As String = "3460"
        Public Const UserLandQualityTarget As String = "601"
        Public Const UserLowerQualityTarget As String = "603"
        Public Const UserQualityTarget As String = "601"
        Public Const UserUpperQualityTarget As String = "602"
        Public Const UseVerticalMode As String = "1773"
        Public Const UVPlaneHeight As String = "3021"
        Public Const VaryStepByScallop As String = "371"
        Public Const VaryStepByScallopForHorizontalAreas As String = "371"
        Public Const VaryStepByScallopForZMachining As String = "2701"
        Public Const VectorAttraction As String = "6932"
        Public Const VectorChains As String = "6928"
        Public Const VerticalAlignment As String = "6253"
        Public Const VerticalCornerCuttingStrategy As String = "1361"
        Public Const VerticalCornerStrategy As String = "3356"
        Public Const VerticalDistance As String = "3301"
        Public Const VerticalDistance_3318 As String = "3318"
        Public Const VerticalHoles As String = "2020"
        Public Const VerticalPockets As String = "2023"
        Public Const VerticalSpacingPercent As String = "3680"
        Public Const VerticalWallMachining As String = "1292"
        Public Const WaitBitChannelID As String = "5111"
        Public Const WaitBitStateEnabled As String = "5112"
        Public Const WaitBitTimeOut As String = "5113"
        Public Const WaitBitTimeOutValue As String = "5322"
        Public Const WaitPortID As String = "5119"
        Public Const WaitPortMask As String = "5120"
        Public Const WallAngleLimit As String = "3340"
        Public Const WallFinishPass As String = "3179"
        Public Const WallType As String = "1739"
        Public Const WAxisApproachSpeed As String = "191"
        Public Const WebPocketWidth As String = "2206"
        Public Const WidthOfCut As String = "6711"
        Public Const WindowsFontData As String = "6233"
        Public Const Wire As String = "3430"
        Public Const WireBreak As String = "5303"
        Public Const WireControl As String = "294"
        Public Const WireDiameter As String = "103"
        Public Const WireDiameter_7313 As String = "7313"
        Public Const WireFeedSpeed As String = "7312"
        Public Const WireFile As String = "603"
        Public Const WireSpecification As String = "5062"
        Public Const WireSpeed As String = "5302"
        Public Const WorkingDiameter As String = "274"
        Public Const WorkOffsetNumber As String = "2221"
        Public Const WorkOffsetRotationPlane As String = "3906"
        Public Const WorkOffsetRotationPlaneUx As String = "3950"
        Public Const WorkOffsetRotationPlaneUy As String = "3951"
        Public Const WorkOffsetRotationPlaneUz As String = "3952"
        Public Const WorkOffsetRotationPlaneVx As String = "3953"
        Public Const WorkOffsetRotationPlaneVy As String = "3954"
        Public Const WorkOffsetRotationPlaneVz As String = "3955"
        Public Const WorkOffsetTable As String = "603"
        Public Const WorkOffsetTransformation As String = "3901"
        Public Const WorkpieceBottom As String = "178"
        ''' <summary>
        ''' 176 is also DrillingDepth, FeedLength, HeightOfCut, PieceHeight, TechnologyHeight,
        ''' TotalDepth and ZAxisSave.
        ''' </summary>
        Public Const WorkpieceHeight As String = "176"
        Public Const WorkpieceMaterial As String = "5060"
        Public Const WorkpieceName As String = "597"
        Public Const WorkpiecePosition As String = "6733"
        ''' <summary>
        ''' WorkpieceBottom 178 is also ReferencePlaneZ2. WorkpieceHeight is 176 and
        ''' WorkpieceThickness is 179, which are the shared codes listed above.
        ''' </summary>
        Public Const WorkpieceThickness As String = "179"
        Public Const WorkpieceTop As String = "179"
        Public Const WorkplaneName As String = "6870"
        Public Const WorkplaneOverride As String = "6860"
        Public Const WorkplaneUX As String = "6864"
        Public Const WorkplaneUY As String = "6865"
        Public Const WorkplaneUZ As String = "6866"
        Public Const WorkplaneVX As String = "6867"
        Public Const WorkplaneVY As String = "6868"
        Public Const WorkplaneVZ As String = "6869"
        Public Const WorkplaneX As String = "6861"
        Public Const WorkplaneY As String = "6862"
        Public Const WorkplaneZ As String = "6863"
        Public Const Wrap As String = "6255"
        Public Const WrapFeature As String = "3601"
        Public Const WrapLeadinMove As String = "1736"
        Public Const WrapLeadoutMove As String = "1737"
        Public Const WrapMoveType As String = "1738"
        Public Const WStepRatio As String = "5466"
        Public Const X As String = "5013"
        Public Const XClearanceAbsolute As String = "357"
        Public Const XCoordinateAxis As String = "1357"
        Public Const XDistance As String = "6741"
        Public Const XStepForRough As String = "502"
        ''' <summary>
        ''' XStock 269 is also FinishStockX, XStockForRough and YTaperComponent. ZStock 268 is also
        ''' FinishStockZ, ZStockForRough and XTaperComponent.
        ''' </summary>
        Public Const XStock As String = "269"
        ''' <summary>
        ''' XStockForFinish 422 and ZStockForFinish 421 are the same codes as Tool1XStockForFinish,
        ''' Tool1ZStockForFinish, InternalCornersSectors and ExternalCornersSectors.
        ''' </summary>
        Public Const XStockForFinish As String = "422"
        Public Const XStockForRough As String = "269"
        Public Const XTaperComponent As String = "268"
        Public Const XYFeedratePM As String = "191"
        Public Const XYFeedratePT As String = "416"
        Public Const XYPlaneHeight As String = "3020"
        Public Const Y As String = "5014"
        Public Const YCoordinateAxis As String = "1358"
        Public Const YDistance As String = "6742"
        Public Const YTaperComponent As String = "269"
        Public Const ZAxisSave As String = "176"
        ''' <summary>
        ''' 1422 is also DepthCalculation_1422, DepthFromFeature, DepthVariation_1422 and
        ''' StepOverMode. DepthVariation is 355, the same as InfeedPattern and
        ''' TypeOfPositioningMovements.
        ''' </summary>
        Public Const ZCalculation As String = "1422"
        Public Const ZClearanceAbsolute As String = "356"
        Public Const ZCoordinateAxis As String = "1359"
        ''' <summary>
        ''' Writing through ZFeedratePM_191 changes the same code as XYFeedratePM, while ZFeedratePM
        ''' changes 192.
        ''' </summary>
        Public Const ZFeedratePM As String = "192"
        Public Const ZFeedratePM_191 As String = "191"
        Public Const ZFeedratePR As String = "416"
        Public Const ZFeedratePT As String = "417"
        Public Const ZFeedratePT_416 As String = "416"
        Public Const ZigzagDiagonalPattern As String = "6706"
        Public Const ZLevelCutOnVerticalCorners As String = "3355"
        Public Const ZOffset As String = "3368"
        Public Const ZOffset_7462 As String = "7462"
        Public Const ZPosition As String = "3325"
        Public Const ZStepForRough As String = "501"
        Public Const ZStock As String = "268"
        Public Const ZStockForFinish As String = "421"
        Public Const ZStockForRough As String = "268"
    End Class

    ''' <summary>
    ''' Maps each operation-setting name to its numeric code. Every member has an explicit
    ''' value, so the order of entries only helps reading: inserting, removing or sorting names
    ''' never changes any other code. The underlying type is Integer, and the codes run from 7
    ''' (Comment) to 7462. Many names share a code, so a name always gives one number but a
    ''' number does not give one name. ToString or [Enum].GetName on a shared code returns one
    ''' of its names with no promise which, so keep and compare the number rather than the text.
    ''' [Enum].Parse accepts every alias and returns the same number for each. Renaming a member
    ''' breaks any stored text that is parsed back this way.
    ''' </summary>
    Public Enum CL
        ''' <summary>
        ''' Step is a Visual Basic keyword, so the declaration needs brackets; qualified use as
        ''' CL.Step does not. Its code, 281, is also Criterion, Power and RoughEPack.
        ''' </summary>
        [Step] = 281
        AboveClearance = 3319
        AccelerationControl = 6521
        AccelerationDistance = 1413
        AccelerationReductionFactor = 6523
        ACCornerRoundingValue = 563
        ActivateThreadingExpert = 5276
        AdaptiveControl = 147
        AdaptOrientationToCurvature = 3208
        AdditionalAngle = 3438
        AdditionToOffset = 5336
        AdditiveSubFeatures = 7400
        AddSpringPass = 6518
        AdvancedStrategies = 5460
        AdvancedUserMode = 746
        AECIBehaviorAtThreading = 5164 'faussement marqué comme deprecated
        ''' <summary>
        ''' The AEFA codes lie inside 5104 to 5125, the same range as the land-cut and
        ''' primary-cut radius and register members. For example, AEFAResetBit and
        ''' LandCutRoughCWRadius are both 5104, and AEFASetPort and LandCutRoughCCWRadius are
        ''' both 5115. A value in this range read back from an operation does not say which of
        ''' these names it came from.
        ''' </summary>
        AEFAMask = 5117
        AEFAPortID = 5116
        AEFAResetBit = 5104
        AEFASetBit = 5107
        AEFASetLevel = 5165
        AEFASetPort = 5115
        AEFASetPulse = 5123
        AEFAWaitBit = 5110
        AEFAWaitPort = 5118
        AEROBehaviorAtUndercut = 5166
        AERPReturnCutTechnology = 5167
        AERRAfterReturnTechnology = 5168
        AESFDropOutState = 5169
        AgieVisionCollarType = 514
        AgieVisionCorner = 236
        AgieVisionHQ1 = 5049
        AgieVisionHQ2 = 5035
        AgieVisionHQ3 = 5051
        AgieVisionHS1 = 5048
        AgieVisionHS2 = 5034
        AgieVisionHS3 = 5050
        AgieVisionQuality = 302
        AgieVisionRa1 = 581
        AgieVisionRa2 = 587
        AgieVisionTe1 = 586
        AgieVisionTe2 = 588
        AgieVisionTe3 = 598
        AgieVisionTkm1 = 584
        AgieVisionTkm2 = 589
        AgieVisionTkm3 = 599
        AIControlledApproach = 940
        AICornerControl = 559
        AirFlowSpeed = 7314
        AlignmentCycle = 3432
        AllContoursClosed = 1240
        AllowanceForRapid = 1855
        AllowInexactModel = 2935
        AllowOffsetOverlap = 5251
        AlternateCutDirection = 1705
        AlternateIndexes = 5403
        AlternatePasses = 3379
        AlwaysCutRethreadWire = 5221
        ''' <summary>
        ''' Angle is 216, the same code as AngleOfPasses, PassAngle, StartAngle_216,
        ''' ThreadAngle_216 and ThreadCuttingAngle. The bare StartAngle and ThreadAngle names
        ''' have other codes.
        ''' </summary>
        Angle = 216
        AngleBetweenAlignment = 3437
        AngleBetweenPasses = 217
        AngleLimitation = 3254
        AngleOfPasses = 216
        AngleTolerance = 2215
        ApplyRetractCondition = 3673
        ApplySmoothLinks = 3364
        ApproachAngle = 1237
        ApproachChamferAngle = 731
        ApproachChamferDist = 732 'Super_CL_Annex.txt line979 contains Type="real" while Esprit documentation give Type="integer"
        ApproachCoolant = 3671
        ApproachCoolantPressure = 3672
        ApproachInsideBoundary = 3277
        ApproachMode = 729
        ApproachSpindleDirection = 3670
        ''' <summary>
        ''' ApproachSpindleSpeedRPM and ApproachSpindleSpeedSPM are the same codes as
        ''' ProfitMillingSpindleSpeedRPM and ProfitMillingSpindleSpeedSPM (6720 and 6721).
        ''' </summary>
        ApproachSpindleSpeedRPM = 6720
        ApproachSpindleSpeedSPM = 6721
        ApproachType = 3028
        ArcAngle = 3303
        ArcRadius = 3302
        AreaOffset = 1257
        AreasToRemachine = 1279
        AsTechnoAgie = 747
        AutoAxisAngleCheck = 1262
        AutoCornerRounding = 237
        AutoHardSync = 714
        AutoHub = 6831
        AutoMatchLineStrategy = 3006
        AutomaticEndPassPosition = 6697
        AutomaticIndexer = 5404
        AutomaticStartPassPosition = 6696
        AutomaticWireThreader = 5055
        ''' <summary>
        ''' This is a separate code from AutomaticWireThreader (5055), not an alias of it.
        ''' </summary>
        AutomaticWireThreader_510 = 510
        AutomaticWorkOffsetRotation = 3905
        AutoPositioning = 401
        AutoShroud = 6832
        AutoSoftSync = 715
        AutoSpindleSpeed = 1219
        AutoTilt = 3410
        AutoTiltMode = 3411
        AxialLength = 3307
        Axis = 5308
        Axis1Angle = 215
        Axis1Parked = 2512
        Axis2Angle = 768
        Axis2Parked = 2513
        AxisPositionZ = 535
        AxisRotation = 6698
        AxisValue = 3422
        BackClearanceAngle = 180
        BackClearanceDistance = 876
        BackwardDistance = 3429
        BAngle = 3427
        BarDiameter = 276
        BarfeedSpindleID = 778
        BarFeedType = 782
        BaseCurveEndExtension = 3961
        BaseCurveStartExtension = 3960
        BeginTangentPassPercent = 6634
        BiDirectional = 168
        BladeRoughingStrategy = 6695
        BladeRoughReferenceAxis = 6818
        BladeStockAllowance = 6647
        BMethodOfCalculation = 3444
        BoreDepth = 3652
        BoringBarType = 2529
        BottomClearance = 2543
        BottomClearance_3651 = 3651
        BottomConditionDistance = 3674
        BottomRadius = 370
        BottomWallExtension = 3206
        BottomZLimit = 1294
        BottomZLimitFeature = 2003
        BottomZLimitRemapped = 6876
        BoundaryContour = 1228
        BoundaryCut = 532
        BoundaryFeature = 3151
        BoundaryIslandFeatures = 3152
        BoundaryProfiles = 3274
        BridgeMovement = 1362
        BridgePercentFeedrate = 1704
        BurnToExitPoint = 230
        CaclulateStock = 7233
        CannedCycle = 271
        CannedCycleNCOutput = 267
        CarrierGasRate1 = 6944
        CarrierGasRate2 = 6945
        CarrierGasRate3 = 6946
        CarrierGasRate4 = 6947
        CastingFeature = 1761
        CavityMovement = 1233
        ''' <summary>
        ''' CCWBlendRadius, CCWRadius and InternalCornersRadiusValue_248 all hold 248. The
        ''' clockwise counterparts, CWBlendRadius, CWRadius and ExternalCornersRadiusValue_247,
        ''' hold 247.
        ''' </summary>
        CCWBlendRadius = 248
        CCWRadius = 248
        CenterOfRotation = 3156
        CenterPassDepthIncrement = 1393
        CenterPassMovement = 6877
        CenterPointX = 6242
        CenterPointY = 6243
        CenterPointZ = 6244
        ChamferAngle = 3455
        ChamferAngle_370 = 370 'AVE3_Station.txt  line 4678 and AVE3_StationMoves.txt line 770
        ChamferDiameter = 429
        ChamferDistance = 3456
        ChamferedHoles = 2021
        ChamferedPockets = 2024
        ChamferLengthLeadIn = 889
        ChamferLengthLeadOut = 890
        ChamferShape = 2527
        ChangeDepth = 212
        ChangePassStartPosition = 3269
        ''' <summary>
        ''' ChannelID and HeadID are the same code, 797.
        ''' </summary>
        ChannelID = 797
        CharacterAngle = 6247
        CharacterHeight = 6236
        CharacterSlant = 6248
        CharacterWidth = 6237
        CharacterWidthPercent = 6238
        CheckStockAllowance = 6688
        CheckSurfaceMovement = 1045
        CheckSurfaceOffset = 3273
        CheckSurfaceStockAllowance = 1023
        ChoiceOfEndPosition = 3440
        ChoiceOfFace = 3441
        ChuckNumber = 5310
        CleanUpStock = 232
        Clearance = 172
        Clearance_303 = 303
        Clearance_886 = 886
        Clearance_5028 = 5028
        ClearanceAlongCut = 407
        ClearanceMode = 375
        ClearanceOffEdge = 5018
        ClearancePattern = 5339
        ClearanceStrategy = 5341
        ''' <summary>
        ''' ClearingStep is 217. That code is also AngleBetweenPasses, DepthOfCut,
        ''' LateralPassIncrement, MaxDepthOfCut, StepIncrement and StepOver. StepOver_7305 is a
        ''' separate code.
        ''' </summary>
        ClearingStep = 217
        ClippingDistance = 6992
        ClippingEntity = 6991
        ''' <summary>
        ''' 604 is shared by CmdFileName, CompensationTable, MainProgramNumber, ObjectFilename
        ''' and String604. Each StringNNN member carries the code in its own name.
        ''' </summary>
        CmdFileName = 604
        CodeSequence = 751
        COEMode = 5332
        CollarAlpha1 = 5041
        CollarAlpha2 = 5043
        CollarZ1 = 5040
        CollarZ2 = 5042
        CollisionAngle = 879
        CollisionChecking = 442
        CollisionDetection = 6630
        CollisionDetection_235 = 235
        CollisionDetection_725 = 725 '"Super_CL_Annex.txt" line266963 has type="check" but "SETTINGS.xml" has type="integer"
        CollisionDistance = 878
        CollisionTolerance = 3471
        CombineArcsTolerance = 5463
        CombineElements = 2028
        Comment = 7
        CompensationTable = 604
        ConcentricFrom = 3374
        ''' <summary>
        ''' Condition1 is 194, the same code as SpindleSpeedRPM. Condition2 is 640, the same
        ''' code as CustomSetting10 and NumberOfRepetitions.
        ''' </summary>
        Condition1 = 194
        Condition2 = 640
        ConditionSwitch = 229
        ConicalCornerMode = 556
        ConicalCornerRounding = 237
        ConstantArea = 6712
        ConstantRemovalRate = 189
        ContactCornerRadius = 3328
        ContourDirection = 222
        ContourHeight = 297
        ContouringMode = 505
        ContourNumber = 6906
        ContourPassMovement = 3264
        ContourStrategy = 213
        ContourStrategy_5224 = 5224
        ''' <summary>
        ''' ContourStrategy1 and ContourStrategy_5224 are one code. The bare ContourStrategy is
        ''' 213, shared with StopCode, CutOffSequence and FirstRoughCutOn.
        ''' </summary>
        ContourStrategy1 = 5224
        ContourToExit = 5326
        ContourType = 594
        ContourType_7410 = 7410
        ControlDiameter = 6825
        ControlDiameter_103 = 103
        ControlEdge = 266
        ControlEdgeShift = 699
        ControlledApproach = 940
        ControlPoint = 7450
        ControlPointName = 7461
        ControlPoints = 7451
        ControlPointType = 7460
        ControlPointZOffset = 7462
        ConvertArcToPolygon = 5467
        Coolant = 214 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        ''' <summary>
        ''' The bare Coolant is 214, shared with Flush, Flushing_214 and NozzleFlowRate.
        ''' Coolant_7254, CoolantCode_7254 and NewCoolant form a separate code, and Flushing
        ''' alone is 298.
        ''' </summary>
        Coolant_7254 = 7254
        CoolantCode = 6761
        CoolantCode_7254 = 7254
        CoolantOverride = 7101
        CoolantPressure = 6775
        CoordinateMode = 142
        CoordinateSystem = 525
        CoreStrategy = 5337
        Corner = 5345
        CornerDraftAngle = 1290
        CornerMachining = 1283
        CornerRadius = 3330 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        CornerRadius_2538 = 2538
        CornerRadiusMode = 282
        CornerRadiusType = 372
        CornerRoundingTolerance = 3331
        CornerRoundingValue = 557
        CornerRoundingValue_5273 = 5273
        Corners = 295 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        ''' <summary>
        ''' CornerSlowDown, Corners and PowerMaster share 295.
        ''' </summary>
        CornerSlowDown = 295
        CreateCurve = 6011
        Criterion = 281
        CrossAngle = 1261
        CrossAngle_6022 = 6022
        CrossAngleSide = 6966
        CrossPocketFeatures = 3162
        CurvePositionPercent = 6025
        CurvePositionPercent_6016 = 6016
        CurveTolerance = 3029
        CurveType = 6707
        CustomAxisEndPointX = 3243
        CustomAxisEndPointY = 3244
        CustomAxisEndPointZ = 3245
        CustomAxisStartPointX = 3240
        CustomAxisStartPointY = 3241
        CustomAxisStartPointZ = 3242
        CustomCycleDefinition = 6750
        CustomCycleItemType = 6751
        ''' <summary>
        ''' CustomSetting n is 630 + n for n from 1 to 40; for example, CustomSetting25 is 655.
        ''' CustomSetting10 therefore lands on 640, which Condition2 and NumberOfRepetitions
        ''' also use. The entries are sorted as text, so 10 comes before 2.
        ''' </summary>
        CustomSetting1 = 631
        CustomSetting10 = 640
        ''' <summary>
        ''' CustomSetting n_Tool is 1750 + n for n from 1 to 10; for example,
        ''' CustomSetting7_Tool is 1757.
        ''' </summary>
        CustomSetting1_Tool = 1751
        CustomSetting10_Tool = 1760
        CustomSetting11 = 641
        CustomSetting12 = 642
        CustomSetting13 = 643
        CustomSetting14 = 644
        CustomSetting15 = 645
        CustomSetting16 = 646
        CustomSetting17 = 647
        CustomSetting18 = 648
        CustomSetting19 = 649
        CustomSetting2 = 632
        CustomSetting2_Tool = 1752
        CustomSetting20 = 650
        CustomSetting21 = 651
        CustomSetting22 = 652
        CustomSetting23 = 653
        CustomSetting24 = 654
        CustomSetting25 = 655
        CustomSetting26 = 656
        CustomSetting27 = 657
        CustomSetting28 = 658
        CustomSetting29 = 659
        CustomSetting3 = 633
        CustomSetting3_Tool = 1753
        CustomSetting30 = 660
        CustomSetting31 = 661
        CustomSetting32 = 662
        CustomSetting33 = 663
        CustomSetting34 = 664
        CustomSetting35 = 665
        CustomSetting36 = 666
        CustomSetting37 = 667
        CustomSetting38 = 668
        CustomSetting39 = 669
        CustomSetting4 = 634
        CustomSetting4_Tool = 1754
        CustomSetting40 = 670
        CustomSetting5 = 635
        CustomSetting5_Tool = 1755
        CustomSetting6 = 636
        CustomSetting6_Tool = 1756
        CustomSetting7 = 637
        CustomSetting7_Tool = 1757
        CustomSetting8 = 638
        CustomSetting8_Tool = 1758
        CustomSetting9 = 639
        CustomSetting9_Tool = 1759
        ''' <summary>
        ''' CustomSettingStr n is 1799 + n for n from 1 to 10; for example, CustomSettingStr1 is
        ''' 1800 and CustomSettingStr10 is 1809.
        ''' </summary>
        CustomSettingStr1 = 1800
        CustomSettingStr10 = 1809
        CustomSettingStr2 = 1801
        CustomSettingStr3 = 1802
        CustomSettingStr4 = 1803
        CustomSettingStr5 = 1804
        CustomSettingStr6 = 1805
        CustomSettingStr7 = 1806
        CustomSettingStr8 = 1807
        CustomSettingStr9 = 1808
        CustomType = 859
        CustomVectorrY = 3252
        CustomVectorX = 3251
        CustomVectorZ = 3253
        CutAcross = 3378
        CutAllBlades = 6525
        CutConcaveRegion = 3339
        CutConditions = 610
        CutHorizontalAreas = 1242
        CutOffAdditionalClearance = 6741
        CutOffDistance = 90
        CutOffSequence = 213
        CutOffStrategy = 5245
        CutterCompNC = 245
        CutTimes = 561
        CutTimes_515 = 515 'TFR< 'Cj_Name="CutTimes" Cj_Cl="515" Cj_Type="Integer" Cj_Command="MOLD"
        CuttingDirection = 3228
        CuttingDirectionAngleWrstU = 6650
        CuttingLength = 853
        CuttingProfiles = 3366
        CuttingSide = 234
        CuttingSide_6822 = 6822
        CuttingStrategy = 1361
        CuttingStrategy_1238 = 1238
        CuttingStrategy_1390 = 1390
        CuttingType = 3291
        CutTowardProfile = 3372
        CutType = 5052
        CutUpHillOnly = 3367
        CutWireBeforeFirstMove = 5022
        CWBlendRadius = 247
        CWRadius = 247
        CycleConfiguration = 803
        CycleDefinition = 6768
        CycleDefinitionItems = 6767
        CycleMode = 5301
        CycleMode_5025 = 5025
        CycleType = 211
        CylinderRadius = 3435
        CylindricalFeatureTolerance = 3602
        CylindricalInterpolation = 672
        DatabaseInputUnit = 512
        DataFromFeature = 5244
        DeburrActivate = 6730
        DeburrEndCutIndex = 6727
        DeburrEndDistance = 6729
        DeburrStartCutIndex = 6726
        DeburrStartDistance = 6728
        DeburrTechChange = 7014
        DecelerationDistance = 1414
        DecoratorsRespectLimits = 6850
        DefaultLeadValue = 3023
        DepartureAngle = 1236
        DepthCalculation = 6842
        DepthCalculation_1422 = 1422
        DepthCalculation_6879 = 6879
        ''' <summary>
        ''' 1422 is shared by DepthFromFeature, DepthCalculation_1422, DepthVariation_1422,
        ''' StepOverMode and ZCalculation. The bare DepthCalculation is 6842, and the bare
        ''' DepthVariation is 355.
        ''' </summary>
        DepthFromFeature = 1422
        DepthIncrement = 6830
        DepthMovementPlace = 1215
        DepthOfCut = 217
        DepthStrategy = 6840
        DepthVariation = 355
        DepthVariation_1422 = 1422
        DescentAngle = 6800
        Diameter = 103 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        DiamondAngle = 2542
        DieCornerReliefEnable = 6738
        DifferenceZFeature = 2004
        DigitizeInfo1 = 6005
        DigitizeInfo2 = 6007
        DimensionalTolerance = 2218
        Direction = 450
        Direction_222 = 222
        DirectionAngle = 5309
        DirectionOfToolAxis = 1225
        DisplayErrorMessages = 2027
        DisplayHoleUsage = 1227
        Distance = 5305
        Distance_5176 = 5176
        Distance_3421 = 3421
        Distance_531 = 531 'TFR< 'Cj_Name="Distance" Cj_Cl="531" Cj_Type="Decimal" Cj_Command="ARCSAWING"
        DistanceForTechChange = 6736
        DistanceMPtoPRX = 152
        DistanceMPtoPRY = 153
        DistanceMPtoPRZ = 154
        DoubleLaminarTrack = 6914
        DraftAngle = 6008
        DraftedCornerIncrementalDepth = 1291
        DrillDepth = 396
        DrillHoleDiameter = 1372
        ''' <summary>
        ''' 176 is shared by DrillingDepth, FeedLength, HeightOfCut, PieceHeight,
        ''' TechnologyHeight, TotalDepth, WorkpieceHeight and ZAxisSave. DrillDepth is a
        ''' different code, 396, shared with PartSurface.
        ''' </summary>
        DrillingDepth = 176
        DriveCurve = 3175
        DriveCurveEndExtension = 3963
        DriveCurveStartExtension = 3962
        DriveFeatureOnEdge = 3215
        DriveProfile = 3213
        DriveProfileOffset = 3216
        DriveSegment = 3155
        DriveSurface = 3224 ' .\ESPRIT 2012\lang\esp_eng.xml
        DriveSurface_6014 = 6014
        DrivingProfile = 3018
        DwellRevolution = 3653
        ''' <summary>
        ''' DwellTime is 212, the same code as ChangeDepth.
        ''' </summary>
        DwellTime = 212
        DX = 5044
        DY = 5045
        DynamicProgramZZeroOffset = 745
        EdgeClearance = 345
        EdgeCompRegister = 700
        EdgePositionX = 157
        EdgePositionY = 158
        EdgePositionZ = 159
        EdgeShiftRegister = 700
        EdgeShiftRegister_528 = 528
        EffectivePartHeight = 5030
        EliminateSmallRadius = 496
        EliminateSmallRadiusArcs = 494
        EnableCavityDipIn = 724
        EnableCheckCollisionsWithStock = 6633
        EnableEndBitangency = 6636
        EnablePartSurfacesSmoothing = 6526
        EnableRTCP = 3200
        EnableSmoothing = 3365
        EnableStartBitangency = 6637
        EnableZLimits = 6646
        EnableZLimitsRemapped = 6874
        EndArcAngle = 3316
        EndArcRadius = 3314
        EndCondition = 246
        EndCondition_675 = 675   ' AVE3.xml condition 246  AVE3_SettingsMapping.xml 246 and 675
        EndDeltaZ = 3370
        EndElement = 3182
        EndExtension = 5343
        EndExtension_2928 = 2928
        EndExtensionIn = 2928
        EndExtensionLeads = 897
        EndingDistance = 3237
        EndLowerPointY = 6988
        EndLowerPointZ = 6989
        EndLowerX = 6987
        EndOffsetPositioningType = 7232
        EndOvercut = 6759
        EndOvercutPercentage = 679
        EndPassPositionValueX = 6805
        EndPassPositionValueY = 6808
        EndPassPositionValueZ = 6692
        EndPointType = 395
        EndPointX = 3334
        EndPointX_3393 = 3393
        EndPointY = 3335
        EndPointY_3394 = 3394
        EndProfile = 3377
        EndRadius = 3347
        EndTangentPassPercent = 6635
        EndUpperPointX = 6981
        EndUpperPointY = 6982
        EndUpperPointZ = 6983
        EngagementAngle = 1769
        EngraveStrategy = 6254
        ''' <summary>
        ''' 227 is shared by EntryDistance, LeadInDistance, LeadInOutDistance,
        ''' FinishLeadInOutDistance, NormalLeadInDistance and TangentEntryDistance.
        ''' NormalEntryDistance is not in this group: it is 226, the lead-in radius code.
        ''' </summary>
        EntryDistance = 227
        EntryDistance_3666 = 3666
        EntryExitClearance = 500
        EntryExitRadius = 5044
        EntryExitStrategy = 5032
        EntryExitType = 5318
        EntryFailure = 1377
        EntryFeature = 6713
        EntryFeedratePercent = 1412
        EntryFeedratePercent_3667 = 3667
        EntryHeight = 6910
        EntryLength = 1295
        ''' <summary>
        ''' EntryMode and StartCondition share 241, and ExitMode and EndCondition share 246. The
        ''' _693 and _694 variants are EntryPositionMode and ExitPositionMode.
        ''' </summary>
        EntryMode = 241
        EntryMode_693 = 693
        EntryMode_1265 = 1265
        EntryMode_1020 = 1020
        EntryModeSecondary = 1083
        EntryModeSecondaryEnabled = 1088
        EntryMovesAngle = 3388
        EntryMovesStrategies = 3210
        EntryMovesType = 3300
        EntryPointX = 3163
        EntryPointX_2919 = 2919
        EntryPointY = 3164
        EntryPointZ = 2920
        EntryPointZ_3165 = 3165
        EntryPositionMode = 693
        EntryPositionX = 5277
        EntryPositionY = 5278
        EntryPositionZ = 5279
        EntryPtopFeature = 3150
        EntryRadius = 226
        EntryRadius_1267 = 1267
        EntryRadius_5044 = 5044
        EntryStrategy = 5032
        EntryToContour = 5325
        EntryType = 228
        EntryType_5318 = 5318
        EqualAnglesTolerance = 5465
        espChannelDefinitionMode = 6681
        espCustomAxisInputType = 6823
        espPriorityOfIncrement = 6828
        EvenPassesOnSteps = 554
        ExitDistance = 5238
        ExitHeight = 6911
        ExitLength = 1296
        ExitMode = 246
        ExitMode_694 = 694
        ExitMode_1266 = 1266
        ExitMovesStrategies = 6833
        ExitMovesType = 6834
        ExitPointX = 2921
        ExitPointX_3186 = 3186
        ExitPointY = 3187
        ExitPointZ = 2922
        ExitPointZ_3188 = 3188
        ExitPositionMode = 694
        ExitPositionX = 5280
        ExitPositionY = 5281
        ExitPositionZ = 5282
        ExitRadius = 5239
        ExitRadius_1268 = 1268
        ExitRadius_5303 = 5303
        ''' <summary>
        ''' ExitStrategy and CycleMode share 5301. EntryStrategy and EntryExitStrategy share
        ''' 5032.
        ''' </summary>
        ExitStrategy = 5301
        ExitType = 5237
        ExitType_5302 = 5302
        ExperienceValue = 2216
        ExpertPath = 618
        ExtendFeatureExtremities = 5344
        ExtensionDistance = 3457
        ExtensionDistance_6836 = 6836
        ExternalCorners = 5161
        ExternalCornersRadiusValue = 5162
        ExternalCornersRadiusValue_247 = 247 'AVE3_StationMoves.txt line 1001  VB code take "espCWBlendRadius = 247 '.\ESPRIT 2012\lang\esp_eng.xml
        ExternalCornersSectors = 421
        ExternalLinkClearance = 3193
        ExternalLinkTolerance = 3192
        ExternalLinkTransitionPointX = 3194
        ExternalLinkTransitionPointY = 3195
        ExternalLinkTransitionPointZ = 3196
        ExternalRapidLinksStrategies = 3191
        ExtraMoves = 409
        ExtraPlungeDepth = 6703
        Face = 6003
        Faces = 6002
        FastFeedClearance = 6845
        FastProcessing = 1241
        FeatureCovering = 3183
        FeatureKey = 2902
        Features = 6235
        FeedbackPercent = 2217
        FeedFromReturnPlane = 1545
        FeedLength = 176
        FeedLinks = 3214
        FeedLinkType = 3310
        FeedrateChangeDiameter = 2971
        FeedrateOptimization = 6933
        ''' <summary>
        ''' Each feedrate-optimization acceleration is its speed code plus 5, in the order X, Y,
        ''' Z, Angle1, Angle2. For example, XAxisSpeed 6955 pairs with XAxisAcceleration 6960,
        ''' and Angle2Speed 6959 pairs with Angle2Acceleration 6964.
        ''' </summary>
        FeedrateOptimizationAngle1Acceleration = 6963
        FeedrateOptimizationAngle1Speed = 6958
        FeedrateOptimizationAngle2Acceleration = 6964
        FeedrateOptimizationAngle2Speed = 6959
        FeedrateOptimizationDistance = 6952
        FeedrateOptimizationFeedPercent = 6951
        FeedrateOptimizationMinimumFeed = 6953
        FeedrateOptimizationMinimumFeedPercent = 6954
        FeedrateOptimizationXAxisAcceleration = 6960
        FeedrateOptimizationXAxisSpeed = 6955
        FeedrateOptimizationYAxisAcceleration = 6961
        FeedrateOptimizationYAxisSpeed = 6956 'Super_CL_Annex.txt line 101200  but document state 6955
        FeedrateOptimizationZAxisAcceleration = 6962
        FeedrateOptimizationZAxisSpeed = 6957
        FeedratePercentPastChangeDiameter = 2972
        ''' <summary>
        ''' 191 is shared by FeedratePM, RoughFeedrate, SpeedOfPositioning, WAxisApproachSpeed,
        ''' XYFeedratePM and ZFeedratePM_191. ZFeedratePM without the suffix is a separate code,
        ''' 192.
        ''' </summary>
        FeedratePM = 191
        FeedratePM_6918 = 6918
        ''' <summary>
        ''' 416 is shared by FeedratePR, FeedratePT, XYFeedratePT, ZFeedratePR and
        ''' ZFeedratePT_416. ZFeedratePT without the suffix is 417.
        ''' </summary>
        FeedratePR = 416
        FeedratePT = 416
        FeedratePT_6919 = 6919
        FeedReduction = 6887
        FeedReductionDistance = 6888
        FeedUnit = 193
        FeedUnit_6920 = 6920
        FeedVariation = 6950
        FifthDepth = 362
        FifthNumberOfPasses = 367
        FillingOffset = 7306
        FillingStrategy = 7304
        FillingType = 6912
        FinalAxisOrientation = 6872
        FinalDepth = 3370
        FinalRetractLength = 5232
        FinalRetractMoveBetweenCuts = 5236
        FinalRetractMoveType = 5236
        FinalS = 224
        FinalT = 210
        FinalTandS = 550
        FinalTankControl = 544
        FinalWireControl = 543
        FinishContouring = 1275
        FinishCutterCompNC = 245
        FinishCuttingStrategy = 1390
        FinishDirection = 1427
        FinishEnableExtraPlunge = 6701
        FinishFeedratePM = 538
        FinishFeedratePR = 539
        FinishLeadInDistance = 2917
        FinishLeadInNormalDistance = 2915
        FinishLeadInOutDistance = 227
        FinishLeadInOutRadius = 226
        FinishLeadInOutType = 228
        FinishLeadInRadius = 2911
        FinishLeadInTangentDistance = 2913
        FinishLeadInType = 1781
        FinishLeadInXOffset = 2923
        FinishLeadInZOffset = 2925
        FinishLeadOutDistance = 2918
        FinishLeadOutNormalDistance = 2916
        FinishLeadOutRadius = 2912
        FinishLeadOutTangentDistance = 2914
        FinishLeadOutType = 1784
        FinishLeadOutXOffset = 2924
        FinishLeadOutZOffset = 2926
        ''' <summary>
        ''' FinishMaximumFeedratePM is 544, the same code as FinalTankControl.
        ''' FinishMaximumFeedratePT is 545, the same as OutputZPlanes. FinishZFeedratePT is 543,
        ''' the same as FinalWireControl.
        ''' </summary>
        FinishMaximumFeedratePM = 544
        FinishMaximumFeedratePT = 545
        FinishMode = 505
        FinishOffsetRegisterNC = 122
        FinishOffsetRegisterValue = 225 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        ''' <summary>
        ''' FinishPass, FinishPasses and FinishSpringPasses are all 239. FinishPass_3180 is a
        ''' separate code, and RoughPass and RoughPasses share 238.
        ''' </summary>
        FinishPass = 239
        FinishPass_3180 = 3180
        FinishPasses = 239 ' .\ESPRIT 2012\lang\esp_eng.xml
        FinishPassesAfter = 1379
        FinishPassesAround = 1383
        FinishPassesExistAt = 1381
        FinishPassIncrement = 1393
        FinishSpindleSpeedRPM = 540
        FinishSpindleSpeedSPM = 541
        FinishSpringPasses = 239
        FinishStockAllowance = 232 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        FinishStockAllowanceFloor = 1732
        FinishStockAllowanceWalls = 1378
        FinishStockX = 269
        FinishStockZ = 268
        FinishToolID = 711
        FinishType = 1208
        FinishTypeOfCut = 1764
        FinishUseFeedSpeedKB = 1763
        ''' <summary>
        ''' 538 is shared by FinishFeedratePM, FinishXYFeedratePM, OffsetDrillingZFeedratePM and
        ''' InitialOffset_538. The PR/PT forms share 539 with OffsetDrillingZFeedratePR.
        ''' </summary>
        FinishXYFeedratePM = 538
        FinishXYFeedratePT = 539
        FinishZFeedratePM = 542
        FinishZFeedratePT = 543
        FirstAngle = 2207
        ''' <summary>
        ''' FirstDepth through FifthDepth are 358 to 362, and the matching pass counts are 5
        ''' higher, at 363 to 367; for example, ThirdDepth 360 pairs with ThirdNumberOfPasses
        ''' 365. SecondDepth, ThirdDepth and FourthDepth also share their codes with
        ''' PercentOfSecondRotation, PercentOfThirdRotation and PercentOfFourthRotation.
        ''' </summary>
        FirstDepth = 358
        FirstDepth_898 = 898
        FirstNumberOfPasses = 363
        FirstPassPercent = 3462
        FirstPeckIncrement = 183
        FirstProfile = 6012
        FirstRoughCutOn = 213
        FixedAngle = 3258
        FixedAngleSync = 3473
        FixtureName = 6732
        FloorFinishAccelerationDistance = 1415
        FloorFinishCuttingStrategy = 1716
        FloorFinishDecelerationDistance = 1416
        FloorFinishEdgeClearance = 1728
        FloorFinishEngagementAngle = 6612
        FloorFinishEntryFailure = 1729
        FloorFinishEntryLength = 1745
        FloorFinishEntryMode = 1724
        FloorFinishEntryRadius = 1746
        FloorFinishExitLength = 1747
        FloorFinishExitMode = 1730
        FloorFinishExitRadius = 1748
        FloorFinishIncrementalDepth = 1721
        FloorFinishMaximumFeedratePM = 1711
        FloorFinishMaximumFeedratePT = 1715
        FloorFinishMaximumHelixRadius = 1726
        FloorFinishMinimumHelixRadius = 1725
        FloorFinishOutputPasses = 1706
        FloorFinishPassesExistAt = 1720
        FloorFinishRampAngle = 1727
        FloorFinishRetractDistance = 1731
        FloorFinishSpindleSpeedRPM = 1709
        FloorFinishSpindleSpeedSPM = 1713
        FloorFinishSpiralExpand = 1733
        FloorFinishStepOver = 1717
        FloorFinishStepPercentOfDiameter = 1718
        FloorFinishStockAllowanceFloor = 1723
        FloorFinishStockAllowanceWalls = 1722
        FloorFinishToolID = 1707
        FloorFinishTypeOfCut = 1767
        FloorFinishUseFeedSpeedKB = 1766
        FloorFinishXYFeedratePM = 1708
        FloorFinishXYFeedratePT = 1712
        FloorFinishZFeedratePM = 1710
        FloorFinishZFeedratePT = 1714
        FloorSurface = 6685
        Flush = 214
        Flushing = 298
        Flushing_214 = 214
        FontType = 6250
        FourConditionsOn = 560
        FourthDepth = 361
        FourthNumberOfPasses = 366
        FromPredefinedPoints = 3348
        FromPredefinedPoints_3392 = 3392
        FrontClearanceAngle = 397
        FrontClearanceDistance = 875
        ''' <summary>
        ''' 443 is shared by FullClearance, GuideDetectionPlate and RetractHeight.
        ''' </summary>
        FullClearance = 443
        FullClearanceFrom = 7100
        FullClearanceReference = 7100
        FullEngageFeedPercent = 1363
        FullEngagePercentOfRadius = 1428
        FullRetracBetweenHoles = 507
        ''' <summary>
        ''' FullRetractIdepth is 397, the same code as FrontClearanceAngle.
        ''' </summary>
        FullRetractIdepth = 397
        G53Mode = 5021
        GapOrAngle = 5046
        GenerateAllCutsOneDir = 5020
        GFAllowFloatingToolpath = 6878
        GFRemoveFloatingZMinContours = 6885
        GOPMode = 5021
        GOPPointNumber = 5027
        GougeChecking = 1210
        GrooveType = 270
        GroupMachinedSurface = 1271
        GroupName = 595
        GroupToFolder = 2936
        GuideDetectionPlate = 443
        HatchRotation = 6905
        HeadID = 797 'AVE3_TechAnnex.txt line 885 (TURRET_ChannelID) and 888 (HEAD_ChannelID) can't fing constant "HEAD"
        HeightOfCut = 176
        HelicalEntryAngle = 1013
        HelicalEntryAngle2 = 1084
        HelixAngle = 3389
        HelixDiameter = 3390
        ''' <summary>
        ''' HelixRadius, HelixRadiusMax, MaximumEntryRadius and MinimumEntryRadius_1270 are all
        ''' 1270. HelixRadiusMin, MinimumEntryRadius and MaximumEntryRadius_1376 are all 1376. A
        ''' Minimum or Maximum word in a suffixed name does not pick the code; the digits do.
        ''' </summary>
        HelixRadius = 1270
        HelixRadiusMax = 1270
        HelixRadiusMaxSecondary = 1087
        HelixRadiusMin = 1376
        HelixRadiusMinSecondary = 1086
        HolderBoringBarType = 835
        HolderClampStyle = 824
        HolderClearance = 3470
        HolderClearanceAngle = 825
        HolderComment = 871
        HolderDiameter = 850
        HolderDimensionA = 827
        HolderDimensionB = 828
        HolderDimensionC = 829
        HolderDimensionD = 830
        HolderDimensionE = 831
        HolderDimensionF = 832
        HolderGeometry = 441
        HolderHand = 826
        HolderID = 820
        HolderLeadAngle = 819
        HolderShankDiameter = 834
        HolderStyle = 823
        HolderThickness = 828
        HolderType = 822
        HoleDiameter = 404
        HoleOrder = 3928
        HorizontalAlignment = 6252
        HorizontalAngleTolerance = 1298
        HorizontalCornerCuttingStrategy = 3359
        HorizontalCornerPassMovement = 3358
        HorizontalCornerStrategy = 3357
        HorizontalSpacingPercent = 3679
        HRegisterStrategy = 5256
        HSO_CuttingStrategy = 6657
        HubProfile = 3376
        HubStockAllowance = 6683
        ICDiameter = 2537
        IgnoreHoleGeometry = 3650
        IgnoreRoughRadius = 6725
        ImmediateOffsets = 145
        ImpellerAxis = 3220
        ImpellerStrategy = 3286
        InArcAngle = 3403
        InArcRadius = 3401
        IncludeGDMLFromCheck = 6826
        IncludeIslands = 1388 'TFR< "Cj_Name="IncludeIslands" Cj_Cl="1388" Cj_Type="Check" Cj_Command="GROUP,RECUT,EDIT_AREA_COMPUTER" Super_CL_Annex.txt has type="Integer"
        IncrDepthCalculation = 1391
        IncreasedISH = 5174
        IncreasedTd = 5173
        IncrementalDepth = 175
        IncrementalDepth_1014 = 1014
        IncrementalDistanceK = 5016
        IncrementalDistanceX = 2213
        IncrementalDistanceY = 2214
        IncrementalOffset = 6753
        IncrementalOffsetPercent = 6755
        IncrementCalculation = 6815
        IncrementDepthLimit = 1213
        IncrementDepthType = 1214
        IncrementOfEntries = 5317
        IndexAngle = 5401
        InfeedPattern = 355
        InitialAxisOrientation = 6871
        InitialClearance = 171
        InitialFeedratePM = 5081
        InitialFeedratePM_533 = 533
        InitialHRegister = 5067
        InitialMoveDirection = 3424
        InitialMoveValue = 3425
        InitialMoveValueAngle = 3442
        InitialOffset = 5092
        InitialOffset_538 = 538
        InitialOffset_6752 = 6752
        InitialPower = 5070
        InitialPower_290 = 290
        InitialS = 460
        InitialT = 458
        InitialTandS = 280
        InitialTankControl = 534
        InitialWireControl = 294
        Inline1 = 606
        Inline2 = 607
        Inline3 = 608
        Inline4 = 609
        InlineAngle = 1226
        InlineAngle_6021 = 6021
        InlineAngleSide = 6965
        InlineG11 = 610
        InnerDiameter = 855
        InputType = 3375
        InRampAngle = 3399
        InRampLength = 3397
        InsertComment = 872
        InsertCrossSectionType = 818
        InsertDimensionX = 838
        InsertDimensionY = 839 'old is L insert dimension
        InsertEdgeLength = 840
        InsertGeometry = 440
        InsertHand = 837
        InsertHeight = 2540
        InsertID = 811
        InsertLength = 105
        InsertShape = 814
        InsertSize = 836
        InsertThickness = 815
        InsertTolerance = 817
        InsertType = 383
        InsertType_2535 = 2535
        InsertWidth = 106
        InsertWidth_2539 = 2539
        InsertWidth_6708 = 6708
        InsideProfile = 3158
        IntermediateDirection = 3309
        InternalCavityProfile = 3160
        InternalCornerRounding = 5335
        InternalCorners = 5159
        InternalCornersRadiusValue = 5160
        InternalCornersRadiusValue_248 = 248 ' 248 can be "espCCWblendRadius" or "espInternalBlendRadius"  'resolved and replace in 254_Constants.vb
        InternalCornersSectors = 422
        InternalCornerStyle = 6739
        InterpolationMode = 522
        InvertToolDirection = 1775
        IslandCollisionCheck = 442
        IslandFeatures = 3160
        IsoFileName = 605
        IsoFileName_619 = 619
        IsStandardCycle = 2229
        KeepTAParallelToSyncLines = 6651
        ''' <summary>
        ''' LandClearance and PrimaryClearance are the same code, 6724. PrimaryClearance_6723 is
        ''' a separate one.
        ''' </summary>
        LandClearance = 6724
        ''' <summary>
        ''' The compact data strings are adjacent: land uses 7018 and primary uses 7019.
        ''' </summary>
        LandCompactDataString = 7018
        ''' <summary>
        ''' LandCutEffectivePartHeight shares 5030 with EffectivePartHeight.
        ''' PrimaryCutEffectivePartHeight has its own code, 5068.
        ''' </summary>
        LandCutEffectivePartHeight = 5030
        ''' <summary>
        ''' The startup values sit one code below the rough pass in each series. Epack runs 5070
        ''' then 5071, feedrate 5081 then 5082, and offset 5092 then 5093. They share these
        ''' codes with LandCutStartupEpack, LandCutStartupFeedrate, LandCutInitialPower,
        ''' LandCutInitialFeedratePM, LandCutInitialOffset and the bare Initial members.
        ''' </summary>
        LandCutInitialFeedratePM = 5081
        LandCutInitialOffset = 5092
        LandCutInitialPower = 5070
        LandCutInlineG11 = 610
        ''' <summary>
        ''' The land-cut block steps by one code per pass, from Rough through Skim1 to Skim9.
        ''' CCWRadius runs 5115 to 5124, CWRadius 5104 to 5113, Epack 5071 to 5080, FeedratePM
        ''' 5082 to 5091, Offset 5093 to 5102 and Register 5181 to 5190. Skim n therefore adds n
        ''' to the rough code: LandCutSkim3Offset is 5093 + 3 = 5096.
        ''' </summary>
        LandCutRoughCCWRadius = 5115
        ''' <summary>
        ''' Within each pass, several names share one code. Power, PowerE and Epack are one
        ''' code. Flush and FeedratePM are one code. RegisterContent and Offset are one code.
        ''' RegisterD and Register are one code. ReverseRegister and CWRadius are one code.
        ''' Writing through one name of a pair therefore reaches the same code as the other.
        ''' </summary>
        LandCutRoughCWRadius = 5104
        LandCutRoughEpack = 5071
        LandCutRoughFeedratePM = 5082
        LandCutRoughFlush = 5082
        LandCutRoughOffset = 5093
        LandCutRoughPower = 5071
        LandCutRoughPowerE = 5071
        LandCutRoughRegister = 5181
        LandCutRoughRegisterContent = 5093
        LandCutRoughRegisterD = 5181
        LandCutRoughReverseRegister = 5104
        LandCutSkim1CCWRadius = 5116
        LandCutSkim1CWRadius = 5105
        LandCutSkim1Epack = 5072
        LandCutSkim1FeedratePM = 5083
        LandCutSkim1Flush = 5083
        LandCutSkim1Offset = 5094
        LandCutSkim1Power = 5072
        LandCutSkim1PowerE = 5072
        LandCutSkim1Register = 5182
        LandCutSkim1RegisterContent = 5094
        LandCutSkim1RegisterD = 5182
        LandCutSkim1ReverseRegister = 5105
        LandCutSkim2CCWRadius = 5117
        LandCutSkim2CWRadius = 5106
        LandCutSkim2Epack = 5073
        LandCutSkim2FeedratePM = 5084
        LandCutSkim2Flush = 5084
        LandCutSkim2Offset = 5095
        LandCutSkim2Power = 5073
        LandCutSkim2PowerE = 5073
        LandCutSkim2Register = 5183
        LandCutSkim2RegisterContent = 5095
        LandCutSkim2RegisterD = 5183
        LandCutSkim2ReverseRegister = 5106
        LandCutSkim3CCWRadius = 5118
        LandCutSkim3CWRadius = 5107
        LandCutSkim3Epack = 5074
        LandCutSkim3FeedratePM = 5085
        LandCutSkim3Flush = 5085
        LandCutSkim3Offset = 5096
        LandCutSkim3Power = 5074
        LandCutSkim3PowerE = 5074
        LandCutSkim3Register = 5184
        LandCutSkim3RegisterContent = 5096
        LandCutSkim3RegisterD = 5184
        LandCutSkim3ReverseRegister = 5107
        LandCutSkim4CCWRadius = 5119
        LandCutSkim4CWRadius = 5108
        LandCutSkim4Epack = 5075
        LandCutSkim4FeedratePM = 5086
        LandCutSkim4Flush = 5086
        LandCutSkim4Offset = 5097
        LandCutSkim4Power = 5075
        LandCutSkim4PowerE = 5075
        LandCutSkim4Register = 5185
        LandCutSkim4RegisterContent = 5097
        LandCutSkim4RegisterD = 5185
        LandCutSkim4ReverseRegister = 5108
        LandCutSkim5CCWRadius = 5120
        LandCutSkim5CWRadius = 5109
        LandCutSkim5Epack = 5076
        LandCutSkim5FeedratePM = 5087
        LandCutSkim5Flush = 5087
        LandCutSkim5Offset = 5098
        LandCutSkim5Power = 5076
        LandCutSkim5PowerE = 5076
        LandCutSkim5Register = 5186
        LandCutSkim5RegisterContent = 5098
        LandCutSkim5RegisterD = 5186
        LandCutSkim5ReverseRegister = 5109
        LandCutSkim6CCWRadius = 5121
        LandCutSkim6CWRadius = 5110
        LandCutSkim6Epack = 5077
        LandCutSkim6FeedratePM = 5088
        LandCutSkim6Flush = 5088
        LandCutSkim6Offset = 5099
        LandCutSkim6Power = 5077
        LandCutSkim6PowerE = 5077
        LandCutSkim6Register = 5187
        LandCutSkim6RegisterContent = 5099
        LandCutSkim6RegisterD = 5187
        LandCutSkim6ReverseRegister = 5110
        LandCutSkim7CCWRadius = 5122
        LandCutSkim7CWRadius = 5111
        LandCutSkim7Epack = 5078
        LandCutSkim7FeedratePM = 5089
        LandCutSkim7Flush = 5089
        LandCutSkim7Offset = 5100
        LandCutSkim7Power = 5078
        LandCutSkim7PowerE = 5078
        LandCutSkim7Register = 5188
        LandCutSkim7RegisterContent = 5100
        LandCutSkim7RegisterD = 5188
        LandCutSkim7ReverseRegister = 5111
        LandCutSkim8CCWRadius = 5123
        LandCutSkim8CWRadius = 5112
        LandCutSkim8Epack = 5079
        LandCutSkim8FeedratePM = 5090
        LandCutSkim8Flush = 5090
        LandCutSkim8Offset = 5101
        LandCutSkim8Power = 5079
        LandCutSkim8PowerE = 5079
        LandCutSkim8Register = 5189
        LandCutSkim8RegisterContent = 5101
        LandCutSkim8RegisterD = 5189
        LandCutSkim8ReverseRegister = 5112
        LandCutSkim9CCWRadius = 5124
        LandCutSkim9CWRadius = 5113
        LandCutSkim9Epack = 5080
        LandCutSkim9FeedratePM = 5091
        LandCutSkim9Flush = 5091
        LandCutSkim9Offset = 5102
        LandCutSkim9Power = 5080
        LandCutSkim9PowerE = 5080
        LandCutSkim9Register = 5190
        LandCutSkim9RegisterContent = 5102
        LandCutSkim9RegisterD = 5190
        LandCutSkim9ReverseRegister = 5113
        LandCutStartupEpack = 5070
        LandCutStartupFeedrate = 5081
        ''' <summary>
        ''' 601 is shared by LandCutTechnology, LandCutTechnologyFile, LandTechnology,
        ''' TechnologyFile, Technology_601, UserLandQualityTarget and UserQualityTarget.
        ''' Technology itself is 602, so Technology and TechnologyFile address different codes.
        ''' </summary>
        LandCutTechnology = 601
        LandCutTechnologyFile = 601
        LandQualityTarget = 618
        LandSequenceName = 950
        LandTechnology = 601
        LaserFocalDistance = 6936
        LaserPower = 6937
        LaserSpotSize = 6935
        LaserState = 6949
        LastPassPercent = 3463
        LastPointReturnPlane = 507
        LateralAlternateDirection = 6827
        LateralClearance = 2210
        LateralDistance = 3304
        LateralDistance_1013 = 1013
        LateralDistanceX = 2211
        LateralDistanceY = 2212
        LateralFeedRatePercent = 3201
        LateralIncrement = 6829
        LateralPassIncrement = 217
        LateralSpringPass = 6931
        LatheChipBreakingIntervalDistance = 3966
        LatheChipBreakingMinimumIntervalDistance = 3967
        LatheChipBreakingMode = 3964
        LatheChipBreakingRetractDistance = 3965
        LatheToolDiameter = 6710
        LatheToolOrientation = 2502
        LatheToolOrientation_402 = 402
        LatheToolOrientationAngle = 2503
        LatheToolOrientationAngle_2501 = 2501
        LatheTrailingToolOrientation = 2514
        LatheTrailingToolOrientationAngle = 2515
        LayersHeight = 7301
        LBackwardDistance = 3429 'TFR< "Cj_Name="LBackwardDistance" Cj_Cl="3429" Cj_Type="Decimal" Cj_Command="PRDLINK"
        LeadInAngle = 1150
        LeadInClearance = 500
        LeadInDistance = 227
        LeadInNormalDistance = 2905
        LeadInOutDistance = 227
        LeadInOutType = 228
        LeadInPointX = 3170
        LeadInPointY = 3171
        LeadInPointZ = 3184
        ''' <summary>
        ''' 226 is shared by LeadInRadius, EntryRadius, FinishLeadInOutRadius and
        ''' NormalEntryDistance. LeadInType, LeadInOutType, EntryType and FinishLeadInOutType
        ''' share 228.
        ''' </summary>
        LeadInRadius = 226
        LeadInSide = 1152
        LeadInTangentDistance = 2903
        LeadInType = 228
        LeadInType_887 = 887
        LeadInXOffset = 2907
        LeadInZOffset = 2909
        LeadOutAngle = 1151
        LeadOutAngle_3454 = 3454
        ''' <summary>
        ''' LeadOutDistance, LeadOutDistance1 and RetractDistance are all 411. LeadOutDistance2
        ''' is a separate code, 695.
        ''' </summary>
        LeadOutDistance = 411
        LeadOutDistance1 = 411
        LeadOutDistance2 = 695
        LeadOutNormalDistance = 2906
        LeadOutPointX = 3172
        LeadOutPointY = 3173
        LeadOutPointZ = 3185
        LeadOutRadius = 673
        LeadOutSide = 1153
        LeadOutTangentDistance = 2904
        LeadOutType = 410
        LeadOutType_888 = 888
        LeadOutXOffset = 2908
        LeadOutZOffset = 2910
        LeadValue = 264
        LeadVariation = 277
        Length = 105
        LengthCompOverride = 7200
        LengthCompRegister = 121
        LengthCompRegister_527 = 527
        LengthCompRegister2 = 528
        LevelHeight = 5171
        LimitAngleBetweenPoints = 6511
        LimitDeviationOnToolAxisTrace = 6513
        LimitDistanceBetweenPoints = 3321
        LimitMaxAngle = 6816
        LimitPassesToStock = 3408
        LimitSlopeAngle = 3352
        LineAngle = 6621
        LinearityTolerance = 2026
        LinkDistance = 3311
        LinkRampAngle = 6619
        LinkRampHeight = 6620
        LocalShiftX = 3902
        LocalShiftY = 3903
        LocalShiftZ = 3904
        LookAhead = 235
        LoopAroundCorners = 3209
        LoopingFaces = 6969
        LowerContourXY = 297
        LowerNozzle = 184 'TFR< 'Cj_Name="LowerNozzle" Cj_Cl="184" Cj_Type="Polint" Cj_Command="ESPACE_TRAVAIL" esprit xml says LowerWireGuideZ4
        LowerProfile = 3417
        LowerQualityTarget = 620
        LowerWireGuideZ4 = 184
        LWireDiameter = 3428
        M106 = 294 'Since this M code does not exist in CL.txt file, the vb code declares a CL.M106 associated to CL.WireControl
        M71ApproachDistance = 531
        MachineAlong = 166
        MachineAwarenessSide = 6889
        MachineIndex = 5024
        ''' <summary>
        ''' MachineIndex, MachineModel and MachineType are one code, 5024.
        ''' </summary>
        MachineModel = 5024
        MachineNotRuledSurfaces = 6812
        MachineType = 5024
        MachiningArea = 2007
        MachiningAreaSearchFactor = 2008
        MachiningAreaType = 2007
        MachiningDirection = 1285
        MachiningDirection_1280 = 1280
        MachiningDirection_1288 = 1288
        MachiningDirection_1427 = 1427
        MachiningInsideStock = 6990
        MachiningPattern = 3222
        MachiningPriority = 1387 'TFR< 'Cj_Name="MachiningPriority" Cj_Cl="1387" Cj_Type="Integer" Cj_Command="EDIT_AREA_COMPUTER"  FTC documentation does not say that it is a CUTTERC or similars as it has no Superset.
        MachiningProfiles = 3366
        MachiningSequence = 1247
        MachiningStrategy = 1361
        MachiningStrategy_6809 = 6809
        MachiningStrategy_3661 = 3661
        MainProgramNumber = 604
        MajorDiameter = 307
        MajorDiameter_893 = 893
        MaterialType = 7311
        MaxAngleBetweenPoints = 6512
        MaxAngleFromReferenceAxis = 6817
        MaxAngleOnToolTrace = 6514
        MaxChamferAngleFeature = 2027
        MaxCornerTouchAngle = 1281
        MaxDepthOfCut = 217 ' an unused Max_depthOfCut too!
        MaxDistanceBetweenPoints = 3322
        MaxFeedratePercentage = 6689
        MaximumAngle = 3257
        MaximumAngle_3308 = 3308
        MaximumAngleFromNormal = 3219 'TFR< Cj_Name="MaximumAngleFromNormal" Cj_Cl="3219" Cj_Type="Integer"}@{ chages to Decimal} Cj_Command="ROUGHCYL" Esprit look like jode as type=angle and document state "Maximum angle between the drive surface's normal & the toolpath"
        MaximumBAngle = 882
        MaximumBAxisFeedrate = 1093
        MaximumCornerAngle = 1281
        MaximumDistance = 5307
        MaximumDistance_5177 = 5177
        MaximumEntryRadius = 1270
        MaximumEntryRadius_1376 = 1376
        MaximumEntryRadius2 = 1087
        MaximumFeedratePM = 190
        MaximumFeedratePR = 419
        MaximumFeedratePT = 419
        MaximumHoleDiameter = 2933
        MaximumHorizontalCornerAngle = 3363
        MaximumIncrementalDepth = 3380
        MaximumLateralOffset = 3371
        MaximumLeadAngle = 884
        MaximumLinkDistance = 3306
        MaximumLinkDistance_3311 = 3311
        MaximumRPM = 198
        MaximumSlopeAngle = 3337
        MaximumStepPercentOfDiameter = 444
        MaximumThreadDiameter = 3024
        MaximumTiltAngle = 3412
        MaximumVerticalCornerAngle = 3361
        MaximumX = 3385
        MaximumY = 3387
        MaxPassesDistance = 6687
        MaxRotaryFeedrate = 1263
        MaxSlopeAngle = 1287
        MaxSlopeAngle_1299 = 1299
        MaxSpindleSpeedRPM = 1221
        MaxStockTickness = 6814
        MaxTiltingAngle = 6649
        MaxTrochoidWidth = 7215
        ''' <summary>
        ''' The two spellings, Patio and Ratio, both hold 7216, so either name reaches the same
        ''' setting.
        ''' </summary>
        MaxTrochoidWidthPatio = 7216
        MaxTrochoidWidthRatio = 7216
        MaxVertPlunge = 6676
        MaxZDifference = 3407
        MaxZDifferenceAcross = 3406
        MeasureAxis = 5311
        MeasurementAxis = 3436
        MeasurePoint = 3423
        MeasuringTolerance = 5017
        MeasuringType = 5312
        MedianProfileTolerance = 5462
        MethodOfCompensation = 3426
        MidFoilSurface = 6515
        MinChamferAngleFeature = 2005
        MinDepthOfCut = 899
        MinDepthOfCut_2932 = 2932
        MiniBoringH = 867
        MiniBoringL0 = 864
        MiniBoringL1 = 865
        MiniBoringL2 = 866
        MinimizeChangeOf = 880 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        MinimizeRotation = 3464
        MinimizeRotation_6026 = 6026
        MinimumAngle = 3256
        MinimumAngle_1287 = 1287 'jode  "MinimumAngle" can be  Esprit xml OR   documention document state "espMinSlopeAngle"
        MinimumBAngle = 881
        MinimumCornerRadius = 6615
        MinimumEntryRadius = 1376
        MinimumEntryRadius_1270 = 1270
        MinimumEntryRadius2 = 1086
        MinimumHoleDiameter = 2934
        MinimumHorizontalArea = 1741
        MinimumHorizontalCornerAngle = 3362
        MinimumLeadAngle = 883
        MinimumLength = 1289
        MinimumLoopWidth = 3404
        MinimumMaterialThickness = 3466
        MinimumMaterialThicknessFloors = 6934
        MinimumMaterialThicknessWalls = 3466
        MinimumPeck = 3656
        MinimumRadiusLastCut = 5163
        MinimumRampWidth = 3383
        MinimumSlopeAngle = 3336
        MinimumSlopeArea = 1741
        MinimumTrochoidalRadiusAbsolute = 6843
        MinimumTrochoidRadius = 6616
        MinimumTrochoidRadiusMM = 6843
        MinimumVerticalCornerAngle = 3360
        MinimumX = 3384
        MinimumY = 3386
        MinMoveLength = 7303
        ''' <summary>
        ''' MinorDiameter is 1372, the same code as DrillHoleDiameter. MinorDiameter_894 is a
        ''' separate code.
        ''' </summary>
        MinorDiameter = 1372
        MinorDiameter_894 = 894
        MinSpindleSpeedRPM = 1222
        MirrorForMoldWork = 6249
        ModelLimitOffset = 3271
        MoldCutPassesMode = 3288
        MoldFollowCurvedFloor = 6837
        MoldLinearAxesMovement = 6967
        MorphMove = 1420
        MPartDirection = 3443
        MTOL = 5331
        MultitheadSpiral = 6883 'Super_CL_Annex.txt line 1515     "type="Check"" should be "type="integer"
        MultiThreadCuttingMode = 942
        NcCode = 3451
        NcCode_616 = 616
        NCOutputUnit = 141
        NegativeAllowanceMode = 1239
        NewCoolant = 7254
        NewHorizontalToolID = 711
        NewToolForHorizontal = 1246
        NominalDiameter = 2205
        NonCrossPocketFeatures = 3161
        NormalEntryDistance = 226
        NormalLeadInDistance = 227
        NozzleFlowRate = 214
        NozzleGasRate = 6938
        NullBand = 2224
        NumberOfBlades = 3453
        ''' <summary>
        ''' NumberOfFlutes and NumberOfInserts share 111.
        ''' </summary>
        NumberOfFinishPasses = 941
        NumberOfFlutes = 111
        NumberOfInserts = 111
        NumberOfLeads = 735
        NumberOfOperations = 5402
        ''' <summary>
        ''' NumberOfPasses, NumberOfRotations and NumberOfRoughPasses share 218.
        ''' </summary>
        NumberOfPasses = 218
        NumberOfRepetitions = 640
        NumberOfRotations = 218
        NumberOfRoughPasses = 218
        NumberOfTouches = 5015
        ObjectFilename = 604
        Offset = 225 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        Offset_233 = 233
        OffsetCornerBlend = 236
        OffsetCornerBlend_5056 = 5056
        OffsetCornerBlend2 = 5056
        OffsetCurve = 6018
        OffsetDistance = 6019
        OffsetDrillingSpindleSpeedRPM = 540
        OffsetDrillingSpindleSpeedSPM = 541
        OffsetDrillingZFeedratePM = 538
        OffsetDrillingZFeedratePR = 539
        ''' <summary>
        ''' OffsetForFinish is 232, the same code as FinishStockAllowance, CleanUpStock and
        ''' SemiFinishStock. Offset itself is 225, which it shares with OffsetRegisterValue and
        ''' FinishOffsetRegisterValue.
        ''' </summary>
        OffsetForFinish = 232
        OffsetForRough = 233
        OffsetFromWall = 2009
        OffsetOutputType = 939
        OffsetRegisterNC = 122
        OffsetRegisterValue = 225
        OffsetSide = 1207
        OffsetSide_6882 = 6882
        OffsetSideComputer = 234
        OffsetStrategy = 5230
        OffsetToolpath = 5252
        OffsetToolRadius = 780
        OffsetType = 549
        OffsetValue = 6847
        OldApproachCoolant = 3678
        OldRetractCoolant = 3681
        OpenEdgeOffset = 1094
        OpenPocketLeadIn = 1095
        OpenPocketLeadInOutNormalDistance = 1783
        OpenPocketLeadInOutTangentDistance = 1782
        OpenPocketLeadInOutType = 1781
        OpenPocketLeadOut = 1096
        OpenPocketPattern = 3276
        OperationName = 613 'The name of the operation is not a communicationCode    SADDLEC_Station.txt uses OPERATION="ROUGHCYL"
        OperationName_6917 = 6917
        OptimalCuttingAngle = 1700
        OptimizationMode = 3323
        OptimizeRetract = 6881
        Orientation = 842
        Orientation_1370 = 1370
        Orientation_7403 = 7403
        OrientationAngle = 2544
        OrientationEndPointX = 6642
        OrientationEndPointY = 6643
        OrientationEndPointZ = 6644
        OrientationFromMidFoilSurface = 6520
        OrientationProfile = 3265
        OrientationSmoothingFactor = 6522
        OrientationStartPointX = 6639
        OrientationStartPointY = 6640
        OrientationStartPointZ = 6641
        OrientationStrategy = 3246
        OutArcAngle = 3402
        OutArcRadius = 3400
        OutputLandAIC = 716
        ''' <summary>
        ''' OutputLandSFCC and OutputPrimarySFCC are 714, the same code as AutoHardSync.
        ''' OutputPrimarySFCC_715 is AutoSoftSync.
        ''' </summary>
        OutputLandSFCC = 714
        OutputPrimaryAIC = 716 '.\ESPRIT.eng.obj\ICONS\esp_eng.xml  (date 01-16-09 1:00 p.m.) assign 717 to espOutputPrimaryAIC while CL constant document indicate 717 (if key exist JODE)
        OutputPrimaryAIC_717 = 717
        OutputPrimarySFCC = 714
        OutputPrimarySFCC_715 = 715
        OutputRoughPasses = 1396
        OutputScreenMessages = 5023
        OutputTaperCodes = 441
        OutputTaperedEntryLine = 148
        OutputTwistCodes = 437
        OutputZPlanes = 545
        OutputZValue = 1218
        OutRampAngle = 3398
        OutRampLength = 3396 '"SHELL_TECH_Station.txt"  line 1945 contains OutRampLength="1000" and  "SHELL_TECH_StationMoves.txt" line 884 contains type="real"
        OutsideProfile = 3157
        OverallLength = 852
        Overhang = 1373
        OverhangDirection = 1749 'TFR< "Cj_Name="OverhangDirection" Cj_Cl="1749" Cj_Type="Check" Cj_Command="OVERHANG_PARAM"
        OverlapDistance = 3373
        OverTravelDistance = 2220 'TFR< "Cj_Name="OverTravelDistance" Cj_Cl="2220" Cj_Type="Decimal" Cj_Command="TOUCHIS,TOUCHOS,TOUCHSS"
        PalletChangeMode = 5049
        PalletNumber = 5047
        PalletSwivelSeconds = 5048
        ParametricAdjustment = 1360
        ParametricDirection = 6009
        ParametricDirection_6015 = 6015
        ParkAxisModeX = 6503 'TFR<
        ParkAxisModeY = 6504
        ParkAxisModeZ = 6505
        ParkPositionX = 425
        ParkPositionY = 426
        ParkPositionZ = 427
        PartApproximation = 877
        PartChute = 499
        PartSurface = 396
        PartType = 3011
        PassAngle = 216
        PassesDistance = 6902
        PassesOnly = 532
        PassHeight = 6901
        ''' <summary>
        ''' 1361 is shared by PassMovement, PassOrder, Strategy, MachiningStrategy,
        ''' CuttingStrategy and VerticalCornerCuttingStrategy.
        ''' </summary>
        PassMovement = 1361
        PassOrder = 1361
        PassPosition = 718
        PassPositionPercent = 3409
        PassPositionZ = 3325
        PathLength = 5175
        PeckClearance_3657 = 3657
        PeckDecrement = 3655
        PeckIncrement = 180
        PeckingDistance = 943
        PeckingMode = 3654
        PeckOrder = 1425
        PenetrationDistance = 3217 'PenetrationDistance"}@{"PenetrationDistance"}@{"PenetractionDistance"
        PercentageOfElimination = 6693
        PercentageOfRadius = 1099
        PercentOfCalculatedFeed = 492
        ''' <summary>
        ''' PercentOfFirstRotation is 444, not 358. It shares that code with
        ''' StepPercentOfDiameter, StepPercentOfWidth and MaximumStepPercentOfDiameter.
        ''' </summary>
        PercentOfFirstRotation = 444
        PercentOfFourthRotation = 361
        PercentOfSecondRotation = 359
        PercentOfThirdRotation = 360
        ''' <summary>
        ''' PercentOfToolOverhang is 1363, the same code as FullEngageFeedPercent.
        ''' </summary>
        PercentOfToolOverhang = 1363
        PhysicalWireOffset = 6737
        PickupAxis = 7246
        PickUpCycle = 6740
        PickupMode = 5025
        PickupReferencePositionGlobalX = 7243
        PickupReferencePositionGlobalY = 7244
        PickupReferencePositionGlobalZ = 7245
        PickupReferencePositionX = 7234
        PickupReferencePositionY = 7235
        PickupReferencePositionZ = 7236
        PickupWorkpieceAdapterPositionX = 7237
        PickupWorkpieceAdapterPositionY = 7238
        PickupWorkpieceAdapterPositionZ = 7239
        PieceHeight = 176
        PieceLength = 220
        PieceWidth = 219
        PinchMilling = 3465
        PinchTurningMode = 2516
        Pitch = 1856
        Pitch_1269 = 1269
        PitchPercentAbovePart = 1269
        PitchPercentAbovePartSecondary = 1085
        PlaneName = 3233
        PlaneStartPointX = 3234
        PlaneStartPointY = 3235
        PlaneStartPointZ = 3236
        PLeftTaperRegister = 342
        PlungeAlongProfile = 6704
        PlungeFeedRatePercent = 3202
        PlungePattern = 1423
        PlungeStrategy = 1424
        PocketStrategy = 403
        PocketType = 760
        Point1 = 6004
        Point2 = 6006
        PointNumber = 5027
        PointNumber_593 = 593
        PointSelectionOnProfile = 3290
        PolarInterpolation = 672 ' .\ESPRIT 2012\lang\esp_eng.xml
        PositioningWithoutErosion = 455
        PositionOnBoundaryProfile = 3275
        PositionOnCheckSurface = 3272
        PositionOnModelLimit = 1022
        ''' <summary>
        ''' PositionX, PositionY and PositionZ are the ParkPosition codes 425 to 427.
        ''' </summary>
        PositionX = 425
        PositionY = 426
        PositionZ = 427
        ''' <summary>
        ''' PowderRate n is 6939 + n and CarrierGasRate n is 6943 + n, for n from 1 to 4. For
        ''' example, PowderRate2 is 6941 and CarrierGasRate2 is 6945.
        ''' </summary>
        PowderRate1 = 6940
        PowderRate2 = 6941
        PowderRate3 = 6942
        PowderRate4 = 6943
        PowderState = 6948
        Power = 281
        PowerDownDistance = 551
        PowerMaster = 295
        PowerOutputType = 939
        PowerUpDistance = 531
        PowerZ = 395
        PowerZ_565 = 565 'TFR< 'Cj_Name="PowerZ" Cj_Cl="565" Cj_Type="Check" Cj_Command="ARCSAWING"
        PredefinedPoints = 3351
        PredefinedPoints_3395 = 3395
        PreFinish = 1394
        PreFinishCuttingDirection = 6896
        PreFinishMode = 6893
        PreFinishPassesNumber = 6894
        PreFinishSpiralMove = 6895
        PreserveRadialWall = 1739
        PreserveSharpEdges = 3342
        PreventBackwardRotation = 6524
        PreventPlungingControl = 6801
        PreventToolCenterCut = 3415
        PreviousOperations = 3153
        PreviousToolDiameter = 1282
        PRightTaperRegister = 341
        PrimaryAxisClamp = 3957
        PrimaryClearance = 6724
        PrimaryClearance_6723 = 6723
        PrimaryCompactDataString = 7019
        PrimaryCut = 5052
        ''' <summary>
        ''' The primary-cut block repeats the land-cut layout. Each bare name whose counterpart
        ''' in the land-cut block is an Epack, Power, FeedratePM, Flush, Offset or
        ''' RegisterContent member carries that land-cut code. For example, PrimaryCutRoughEpack
        ''' is 5071, the same as LandCutRoughEpack. The suffixed twin sits 55 higher:
        ''' PrimaryCutRoughEpack_5126 is 5071 + 55, and PrimaryCutSkim9Offset_5157 is 5102 + 55.
        ''' </summary>
        PrimaryCutEffectivePartHeight = 5068
        PrimaryCutInitialFeedratePM = 5136
        PrimaryCutInitialOffset = 5147
        PrimaryCutInitialPower = 5125
        PrimaryCutInlineG11 = 611
        ''' <summary>
        ''' For the rough pass, the bare and suffixed CCWRadius, CWRadius and Register names
        ''' hold the opposite codes to the skim passes. PrimaryCutRoughCCWRadius is 5170 and its
        ''' _5115 twin is 5115, while PrimaryCutSkim1CCWRadius is 5116 and its _5171 twin is
        ''' 5171. The digits, not the bare name, tell which code is used.
        ''' </summary>
        PrimaryCutRoughCCWRadius = 5170
        PrimaryCutRoughCCWRadius_5115 = 5115
        ''' <summary>
        ''' The suffixed CWRadius and ReverseRegister codes, 5159 to 5168, are the same numbers
        ''' as InternalCorners (5159), InternalCornersRadiusValue (5160), ExternalCorners
        ''' (5161), ExternalCornersRadiusValue (5162) and MinimumRadiusLastCut (5163). A code in
        ''' this range cannot be attributed by number alone.
        ''' </summary>
        PrimaryCutRoughCWRadius = 5159
        PrimaryCutRoughCWRadius_5104 = 5104
        PrimaryCutRoughEpack = 5071
        PrimaryCutRoughEpack_5126 = 5126
        PrimaryCutRoughFeedratePM = 5082
        PrimaryCutRoughFeedratePM_5137 = 5137
        PrimaryCutRoughFlush = 5082
        PrimaryCutRoughFlush_5137 = 5137
        PrimaryCutRoughOffset = 5093
        PrimaryCutRoughOffset_5148 = 5148
        PrimaryCutRoughPower = 5071
        PrimaryCutRoughPower_5126 = 5126
        PrimaryCutRoughPowerE = 5071
        PrimaryCutRoughPowerE_5126 = 5126
        ''' <summary>
        ''' Primary-cut registers use 5193 for the rough pass up to 5202 for skim 9, which is 12
        ''' above the land-cut registers 5181 to 5190. Skim n uses 5193 + n.
        ''' </summary>
        PrimaryCutRoughRegister = 5193
        PrimaryCutRoughRegister_5181 = 5181
        PrimaryCutRoughRegisterContent = 5093
        PrimaryCutRoughRegisterContent_5148 = 5148
        PrimaryCutRoughRegisterD = 5181
        PrimaryCutRoughRegisterD_5193 = 5193
        PrimaryCutRoughReverseRegister = 5104
        PrimaryCutRoughReverseRegister_5159 = 5159
        PrimaryCutSkim1CCWRadius = 5116
        PrimaryCutSkim1CCWRadius_5171 = 5171
        PrimaryCutSkim1CWRadius = 5105
        PrimaryCutSkim1CWRadius_5160 = 5160
        PrimaryCutSkim1Epack = 5072
        PrimaryCutSkim1Epack_5127 = 5127
        PrimaryCutSkim1FeedratePM = 5083
        PrimaryCutSkim1FeedratePM_5138 = 5138
        PrimaryCutSkim1Flush = 5083
        PrimaryCutSkim1Flush_5138 = 5138
        PrimaryCutSkim1Offset = 5094
        PrimaryCutSkim1Offset_5149 = 5149
        PrimaryCutSkim1Power = 5072
        PrimaryCutSkim1Power_5127 = 5127
        PrimaryCutSkim1PowerE = 5072
        PrimaryCutSkim1PowerE_5127 = 5127
        PrimaryCutSkim1Register = 5182
        PrimaryCutSkim1Register_5194 = 5194
        PrimaryCutSkim1RegisterContent = 5094
        PrimaryCutSkim1RegisterContent_5149 = 5149
        PrimaryCutSkim1RegisterD = 5182
        PrimaryCutSkim1RegisterD_5194 = 5194
        PrimaryCutSkim1ReverseRegister = 5105
        PrimaryCutSkim1ReverseRegister_5160 = 5160
        PrimaryCutSkim2CCWRadius = 5117
        PrimaryCutSkim2CCWRadius_5172 = 5172
        PrimaryCutSkim2CWRadius = 5106
        PrimaryCutSkim2CWRadius_5161 = 5161
        PrimaryCutSkim2Epack = 5073
        PrimaryCutSkim2Epack_5128 = 5128
        PrimaryCutSkim2FeedratePM = 5084
        PrimaryCutSkim2FeedratePM_5139 = 5139
        PrimaryCutSkim2Flush = 5084
        PrimaryCutSkim2Flush_5139 = 5139
        PrimaryCutSkim2Offset = 5095
        PrimaryCutSkim2Offset_5150 = 5150
        PrimaryCutSkim2Power = 5073
        PrimaryCutSkim2Power_5128 = 5128
        PrimaryCutSkim2PowerE = 5073
        PrimaryCutSkim2PowerE_5128 = 5128
        PrimaryCutSkim2Register = 5183
        PrimaryCutSkim2Register_5195 = 5195
        PrimaryCutSkim2RegisterContent = 5095
        PrimaryCutSkim2RegisterContent_5150 = 5150
        PrimaryCutSkim2RegisterD = 5183
        PrimaryCutSkim2RegisterD_5195 = 5195
        PrimaryCutSkim2ReverseRegister = 5106
        PrimaryCutSkim2ReverseRegister_5161 = 5161
        PrimaryCutSkim3CCWRadius = 5118
        PrimaryCutSkim3CCWRadius_5173 = 5173
        PrimaryCutSkim3CWRadius = 5107
        PrimaryCutSkim3CWRadius_5162 = 5162
        PrimaryCutSkim3Epack = 5074
        PrimaryCutSkim3Epack_5129 = 5129
        PrimaryCutSkim3FeedratePM = 5085
        PrimaryCutSkim3FeedratePM_5140 = 5140
        PrimaryCutSkim3Flush = 5085
        PrimaryCutSkim3Flush_5140 = 5140
        PrimaryCutSkim3Offset = 5096
        PrimaryCutSkim3Offset_5151 = 5151
        PrimaryCutSkim3Power = 5074
        PrimaryCutSkim3Power_5129 = 5129
        PrimaryCutSkim3PowerE = 5074
        PrimaryCutSkim3PowerE_5129 = 5129
        PrimaryCutSkim3Register = 5184
        PrimaryCutSkim3Register_5196 = 5196
        PrimaryCutSkim3RegisterContent = 5096
        PrimaryCutSkim3RegisterContent_5151 = 5151
        PrimaryCutSkim3RegisterD = 5184
        PrimaryCutSkim3RegisterD_5196 = 5196
        PrimaryCutSkim3ReverseRegister = 5107
        PrimaryCutSkim3ReverseRegister_5162 = 5162
        PrimaryCutSkim4CCWRadius = 5119
        PrimaryCutSkim4CCWRadius_5174 = 5174
        PrimaryCutSkim4CWRadius = 5108
        PrimaryCutSkim4CWRadius_5163 = 5163
        PrimaryCutSkim4Epack = 5075
        PrimaryCutSkim4Epack_5130 = 5130
        PrimaryCutSkim4FeedratePM = 5086
        PrimaryCutSkim4FeedratePM_5141 = 5141
        PrimaryCutSkim4Flush = 5086
        PrimaryCutSkim4Flush_5141 = 5141
        PrimaryCutSkim4Offset = 5097
        PrimaryCutSkim4Offset_5152 = 5152
        PrimaryCutSkim4Power = 5075
        PrimaryCutSkim4Power_5130 = 5130
        PrimaryCutSkim4PowerE = 5075
        PrimaryCutSkim4PowerE_5130 = 5130
        PrimaryCutSkim4Register = 5185
        PrimaryCutSkim4Register_5197 = 5197
        PrimaryCutSkim4RegisterContent = 5097
        PrimaryCutSkim4RegisterContent_5152 = 5152
        PrimaryCutSkim4RegisterD = 5185
        PrimaryCutSkim4RegisterD_5197 = 5197
        PrimaryCutSkim4ReverseRegister = 5108
        PrimaryCutSkim4ReverseRegister_5163 = 5163
        PrimaryCutSkim5CCWRadius = 5120
        PrimaryCutSkim5CCWRadius_5175 = 5175
        PrimaryCutSkim5CWRadius = 5109
        PrimaryCutSkim5CWRadius_5164 = 5164
        PrimaryCutSkim5Epack = 5076
        PrimaryCutSkim5Epack_5131 = 5131
        PrimaryCutSkim5FeedratePM = 5087
        PrimaryCutSkim5FeedratePM_5142 = 5142
        PrimaryCutSkim5Flush = 5087
        PrimaryCutSkim5Flush_5142 = 5142
        PrimaryCutSkim5Offset = 5098
        PrimaryCutSkim5Offset_5153 = 5153
        PrimaryCutSkim5Power = 5076
        PrimaryCutSkim5Power_5131 = 5131
        PrimaryCutSkim5PowerE = 5076
        PrimaryCutSkim5PowerE_5131 = 5131
        PrimaryCutSkim5Register = 5186
        PrimaryCutSkim5Register_5198 = 5198
        PrimaryCutSkim5RegisterContent = 5098
        PrimaryCutSkim5RegisterContent_5153 = 5153
        PrimaryCutSkim5RegisterD = 5186
        PrimaryCutSkim5RegisterD_5198 = 5198
        PrimaryCutSkim5ReverseRegister = 5109
        PrimaryCutSkim5ReverseRegister_5164 = 5164
        PrimaryCutSkim6CCWRadius = 5121
        PrimaryCutSkim6CCWRadius_5176 = 5176
        PrimaryCutSkim6CWRadius = 5110
        PrimaryCutSkim6CWRadius_5165 = 5165
        PrimaryCutSkim6Epack = 5077
        PrimaryCutSkim6Epack_5132 = 5132
        PrimaryCutSkim6FeedratePM = 5088
        PrimaryCutSkim6FeedratePM_5143 = 5143
        PrimaryCutSkim6Flush = 5088
        PrimaryCutSkim6Flush_5143 = 5143
        PrimaryCutSkim6Offset = 5099
        PrimaryCutSkim6Offset_5154 = 5154
        PrimaryCutSkim6Power = 5077
        PrimaryCutSkim6Power_5132 = 5132
        PrimaryCutSkim6PowerE = 5077
        PrimaryCutSkim6PowerE_5132 = 5132
        PrimaryCutSkim6Register = 5187
        PrimaryCutSkim6Register_5199 = 5199
        PrimaryCutSkim6RegisterContent = 5099
        PrimaryCutSkim6RegisterContent_5154 = 5154
        PrimaryCutSkim6RegisterD = 5187
        PrimaryCutSkim6RegisterD_5199 = 5199
        PrimaryCutSkim6ReverseRegister = 5110
        PrimaryCutSkim6ReverseRegister_5165 = 5165
        PrimaryCutSkim7CCWRadius = 5122
        PrimaryCutSkim7CCWRadius_5177 = 5177
        PrimaryCutSkim7CWRadius = 5111
        PrimaryCutSkim7CWRadius_5166 = 5166
        PrimaryCutSkim7Epack = 5078
        PrimaryCutSkim7Epack_5133 = 5133
        PrimaryCutSkim7FeedratePM = 5089
        PrimaryCutSkim7FeedratePM_5144 = 5144
        PrimaryCutSkim7Flush = 5089
        PrimaryCutSkim7Flush_5144 = 5144
        PrimaryCutSkim7Offset = 5100
        PrimaryCutSkim7Offset_5155 = 5155
        PrimaryCutSkim7Power = 5078
        PrimaryCutSkim7Power_5133 = 5133
        PrimaryCutSkim7PowerE = 5078
        PrimaryCutSkim7PowerE_5133 = 5133
        PrimaryCutSkim7Register = 5188
        PrimaryCutSkim7Register_5200 = 5200
        PrimaryCutSkim7RegisterContent = 5100
        PrimaryCutSkim7RegisterContent_5155 = 5155
        PrimaryCutSkim7RegisterD = 5188
        PrimaryCutSkim7RegisterD_5200 = 5200
        PrimaryCutSkim7ReverseRegister = 5111
        PrimaryCutSkim7ReverseRegister_5166 = 5166
        PrimaryCutSkim8CCWRadius = 5123
        PrimaryCutSkim8CCWRadius_5178 = 5178
        PrimaryCutSkim8CWRadius = 5112
        PrimaryCutSkim8CWRadius_5167 = 5167
        PrimaryCutSkim8Epack = 5079
        PrimaryCutSkim8Epack_5134 = 5134
        PrimaryCutSkim8FeedratePM = 5090
        PrimaryCutSkim8FeedratePM_5145 = 5145
        PrimaryCutSkim8Flush = 5090
        PrimaryCutSkim8Flush_5145 = 5145
        PrimaryCutSkim8Offset = 5101
        PrimaryCutSkim8Offset_5156 = 5156
        PrimaryCutSkim8Power = 5079
        PrimaryCutSkim8Power_5134 = 5134
        PrimaryCutSkim8PowerE = 5079
        PrimaryCutSkim8PowerE_5134 = 5134
        PrimaryCutSkim8Register = 5189
        PrimaryCutSkim8Register_5201 = 5201
        PrimaryCutSkim8RegisterContent = 5101
        PrimaryCutSkim8RegisterContent_5156 = 5156
        PrimaryCutSkim8RegisterD = 5189
        PrimaryCutSkim8RegisterD_5201 = 5201
        PrimaryCutSkim8ReverseRegister = 5112
        PrimaryCutSkim8ReverseRegister_5167 = 5167
        PrimaryCutSkim9CCWRadius = 5124
        PrimaryCutSkim9CCWRadius_5179 = 5179
        PrimaryCutSkim9CWRadius = 5113
        PrimaryCutSkim9CWRadius_5168 = 5168
        PrimaryCutSkim9Epack = 5080
        PrimaryCutSkim9Epack_5135 = 5135
        PrimaryCutSkim9FeedratePM = 5091
        PrimaryCutSkim9FeedratePM_5146 = 5146
        PrimaryCutSkim9Flush = 5091
        PrimaryCutSkim9Flush_5146 = 5146
        PrimaryCutSkim9Offset = 5102
        PrimaryCutSkim9Offset_5157 = 5157
        PrimaryCutSkim9Power = 5080
        PrimaryCutSkim9Power_5135 = 5135
        PrimaryCutSkim9PowerE = 5080
        PrimaryCutSkim9PowerE_5135 = 5135
        PrimaryCutSkim9Register = 5190
        PrimaryCutSkim9Register_5202 = 5202
        PrimaryCutSkim9RegisterContent = 5102
        PrimaryCutSkim9RegisterContent_5157 = 5157
        PrimaryCutSkim9RegisterD = 5190
        PrimaryCutSkim9RegisterD_5202 = 5202
        PrimaryCutSkim9ReverseRegister = 5113
        PrimaryCutSkim9ReverseRegister_5168 = 5168
        PrimaryCutStartupDistance = 531
        ''' <summary>
        ''' PrimaryCutStartupEpack keeps the land-cut startup code 5070. Its _5125 twin is
        ''' PrimaryCutInitialPower and SetPulseStateEnabled. In the same way,
        ''' PrimaryCutStartupFeedrate_5136 equals PrimaryCutInitialFeedratePM.
        ''' </summary>
        PrimaryCutStartupEpack = 5070
        PrimaryCutStartupEpack_5125 = 5125
        PrimaryCutStartupFeedrate = 5081
        PrimaryCutStartupFeedrate_5136 = 5136
        ''' <summary>
        ''' PrimaryCutStrategy (5011) and PrimaryCutStrategy_5001 are two separate codes, not
        ''' aliases.
        ''' </summary>
        PrimaryCutStrategy = 5011
        PrimaryCutStrategy_5001 = 5001
        PrimaryCutTechnologyFile = 602
        PrimaryDistance = 90
        PrimarySequenceName = 751
        PrimaryStop = 5226
        ''' <summary>
        ''' 602 is shared by PrimaryTechnology, PrimaryTechnologyFile, PrimaryCutTechnologyFile,
        ''' Technology and UserUpperQualityTarget. The next code, 603, is WireFile,
        ''' UserLowerQualityTarget and WorkOffsetTable.
        ''' </summary>
        PrimaryTechnology = 602
        PrimaryTechnologyFile = 602
        PrintOutput = 2225
        Priority = 3005 'TFR< 'Cj_Name="Priority" Cj_Cl="3005" Cj_Type="Integer" Cj_Command="HELIX_STRATEGY"
        PriorityCode = 596
        ProbeCycleType = 2200
        ProbeFaces = 2201
        ProbePoints = 2226
        ProbeReference = 2228
        ProbeToolManufacturer = 7255
        ProbeX = 2202
        ProbeY = 2203
        ProbeZ = 2204
        ProcessAsCommand = 700
        ProcessMainAndSubFiles = 700
        ProcessOrder = 1398
        Profile = 3154
        ProfileLocation = 5407
        ProfileOffsetPercent = 1276 'TFR< 'Cj_Name="ProfileOffsetPercent" Cj_Cl="1276" Cj_Type="Decimal" Cj_Command="EDGE,FINISH_BOTTOM,OFFSETWALL,ROUGHCUT"  esprit documentation says integer
        ProfilesSynchronization = 3418
        ProfilesSynchronization_6810 = 6810
        ProfitMillingIncrementalDepth = 6722
        ProfitMillingSpindleSpeedRPM = 6720
        ProfitMillingSpindleSpeedSPM = 6721
        ProfitMillingXYFeedratePM = 6718
        ProfitMillingXYFeedratePT = 6719
        ProgramName = 620
        ProgramName_605 = 605
        ProgramNumber = 155
        ''' <summary>
        ''' 297 is shared by ProgramPlane, ProgramPlaneJ, ProgramPlaneP, ProgramPlaneXY,
        ''' ReferencePlane, ReferencePlaneXYZ1, ReferencePlaneZ1, ContourHeight and
        ''' LowerContourXY.
        ''' </summary>
        ProgramPlane = 297
        ProgramPlaneI = 179
        ProgramPlaneJ = 297
        ''' <summary>
        ''' This member holds 297, the same as ProgramPlane and ProgramPlaneJ.
        ''' </summary>
        ProgramPlaneP = 297 'TFR< 'Cj_Name="ProgramPlaneJ" Cj_Cl="2806" Cj_Type="Real" Cj_Command="PARTBREAKIN,PARTBREAKIN+"
        ''' <summary>
        ''' ProgramPlaneUV is 473, the same code as TableToNext, not the 179 held by its
        ''' suffixed twin.
        ''' </summary>
        ProgramPlaneUV = 473
        ProgramPlaneUV_179 = 179
        ProgramPlaneXY = 297
        ProjectElement = 3159
        ProjectionDistance = 3232
        ProjectToolPathDown = 6501
        ProtectionMode = 1235
        ProtectionStrategy = 296
        PullOutAngle = 430
        PullOutMode = 783
        PunchAndDieClearance = 592
        QAngle = 3433
        QualityTarget = 618
        RadialOffsetFactor = 3448
        Radius = 6245
        ''' <summary>
        ''' RaiseHeight and PrimaryCutRoughCCWRadius are both 5170. LevelHeight (5171), ReducedP
        ''' (5172), IncreasedTd (5173) and IncreasedISH (5174) match the suffixed primary-cut
        ''' skim CCWRadius codes one for one.
        ''' </summary>
        RaiseHeight = 5170
        ''' <summary>
        ''' RampAngle is 1013, shared with HelicalEntryAngle and LateralDistance_1013.
        ''' RampAngleSecondary and HelicalEntryAngle2 share 1084.
        ''' </summary>
        RampAngle = 1013
        RampAngle_3381 = 3381
        RampAngleSecondary = 1084
        RampHeight = 3382
        RampLinkMaxDistance = 6618
        RAngle = 3420
        RapidConcaveAreas = 1364
        RapidLinksStrategies = 3211
        RapidLinkType = 3305
        RapidOver = 1364
        RapidPartialDepth = 1389 'TFR< 'Cj_Name="RapidPartialDepth" Cj_Cl="1389" Cj_Type="Check" Cj_Command="MP_OPTION_A"
        RCorner = 3434
        ReadTaperFromFeature = 2548
        ReconnectionDistance = 3341
        ReducedP = 5172
        ReferenceAxis = 3255
        ReferenceAxis_3431 = 3431
        ReferenceAxisSync = 3472
        ReferenceDepthOfCut = 1768
        ReferenceDiameter = 103
        ReferenceDirection = 6892
        ReferencePlane = 297
        ReferencePlaneUVZ5 = 179
        ReferencePlaneXYZ1 = 297
        ReferencePlaneZ1 = 297
        ReferencePlaneZ2 = 178
        ReferenceTool = 3354
        ReferenceToolRadius = 3461
        Register = 122
        ReliefAngle = 115
        ''' <summary>
        ''' ReliefClearance is 6740, the same code as PickUpCycle.
        ''' </summary>
        ReliefClearance = 6740
        RemachiningEndOffset = 6654
        RemachiningEndPercentage = 6656
        RemachiningLimitOptions = 6652
        RemachiningStartOffset = 6653
        RemachiningStartPercentage = 6655
        RemoveBackwardRotation = 6700
        RemoveFinalIncompletePasses = 3414
        RepositionDistance = 790
        ''' <summary>
        ''' The channel, bit, port, pulse and timeout members fill the rest of 5104 to 5125.
        ''' ResetBitFromChannelID is 5105, the same as LandCutSkim1CWRadius. WaitBitTimeOut is
        ''' 5113, the same as LandCutSkim9CWRadius. SetPulseStateEnabled is 5125, the same as
        ''' PrimaryCutInitialPower.
        ''' </summary>
        ResetBitFromChannelID = 5105
        ResetBitToChannelID = 5106
        RetractBetweenCuts = 1397
        RetractChamferAngle = 352
        RetractChamferDist = 353
        RetractCoolant = 3676
        RetractCoolantPressure = 3677
        RetractDistance = 411
        RetractFeed = 6714
        RetractFeedMove = 698 'not in CL.txt
        RetractFeedratePercent = 3659
        RetractForBridge = 1018
        RetractForCheckSurface = 1021
        RetractForIdepth = 433
        RetractForIdepth_1018 = 1018
        RetractHeight = 443
        Retraction = 6677
        RetractLength = 5231
        RetractMode = 730
        RetractMoveBetweenCuts = 5235
        RetractMoveType = 5235
        RetractOffSurface = 5019
        RetractOptimization = 3203
        RetractPercentOfDepth = 736
        RetractPlane = 935
        RetractPlane_1024 = 1024
        RetractProbeBetweenTouches = 2231
        RetractSpindleDirection = 3675
        ''' <summary>
        ''' RetractSpindleSpeedRPM and RetractSpindleSpeedSPM reuse the floor-finish spindle
        ''' codes 1709 and 1713.
        ''' </summary>
        RetractSpindleSpeedRPM = 1709
        RetractSpindleSpeedSPM = 1713
        ReturnLevel = 5315
        ReturnMode = 428
        ReturnPlane = 177
        ''' <summary>
        ''' ReverseCut, ReverseHoleOrder and ConditionSwitch share 229.
        ''' </summary>
        ReverseCut = 229
        ReverseCutStrategy = 5036
        ReverseCuttingDirection = 3229
        ReverseDirection = 6645
        ReverseHoleOrder = 229
        ReverseOffsetDirection = 6020
        ReverseProjectionSide = 3231
        ReverseRegister = 457
        ReverseStepOverDirection = 3230
        ReverseToolDirection = 1775
        RigidTapping = 3658
        RollAroundEdges = 3458 'TFR> "Cj_Name="RollAroundEdges" Cj_Cl="3458" Cj_Type="Check" Cj_Command="CAVITY_PARAM"  "Integer..."
        ''' <summary>
        ''' RollInOutFeedratePercent is 6840, the same code as DepthStrategy.
        ''' </summary>
        RollInOutFeedratePercent = 6840
        RollInOutRadiusAbsolute = 6838
        RollInOutRadiusPercent = 6839
        RotaryMachining = 3664 'Esprit  doc says the Communicationcode is open (not 3664)
        RotateEntryPoint = 5274
        Rotation = 5306
        RotationCenterX = 3344
        RotationCenterY = 3345
        Rough5AxisEndPointX = 6661
        Rough5AxisEndPointY = 6662
        Rough5AxisEndPointZ = 6663
        Rough5AxisStartPointX = 6658
        Rough5AxisStartPointY = 6659
        Rough5AxisStartPointZ = 6660
        Rough5DriveEntityType = 6680
        Rough5InvertNormal = 6679
        Rough5RevolutionCurve = 6678
        Rough5SeamPointX = 6664
        Rough5SeamPointY = 6665
        Rough5SeamPointZ = 6666
        RoughClearanceGroove = 6702
        RoughEPack = 281
        RoughFeedrate = 191 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        RoughingDirection = 3287
        ''' <summary>
        ''' RoughnessUnit is 5043, the same code as CollarAlpha2.
        ''' </summary>
        RoughnessUnit = 5043
        RoughOffsetValue = 5093
        RoughPass = 238 ' .\ESPRIT 2012\lang\esp_eng.xml
        RoughPasses = 238 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        RoughPattern = 270
        RoughReverseSurfaceNormal = 6686
        RoughStock = 272 ' .\ESPRIT 2012\lang\eng\maxscr.wtb
        RoughStockAllowance = 233
        ''' <summary>
        ''' RoughToDiameter is 307, shared with MajorDiameter and TwistY. MajorDiameter_893 is a
        ''' separate code.
        ''' </summary>
        RoughToDiameter = 307
        RoundAllCorners = 3329
        RoundContactCorners = 3327
        Rounding = 6886
        RuledFeature = 3204
        RuledFeatureLeftMain = 3280
        RuledFeatureLeftSplitter = 3283
        RuledFeatureRightMain = 3281
        RuledFeatureRightSplitter = 3284
        RuledThresholdTolerance = 3459
        ''' <summary>
        ''' RunTimeLandQualityName and RunTimeQualityName are one code, 7252. Upper is 7251 and
        ''' Lower is 7253.
        ''' </summary>
        RunTimeLandQualityName = 7252
        RunTimeLowerQualityName = 7253
        RunTimeQualityName = 7252
        RunTimeUpperQualityName = 7251
        SaveAreaContour = 1229
        SaveCover = 2000
        SaveFeatureCircle = 2006
        SaveFeatureContour = 2001
        SaveProfile = 1277
        SaveTopFeatureContour = 1229
        ScaleFactor = 537
        ScallopHeight = 392
        ScallopHeightForHorizontalAreas = 392
        ScallopHeightForZMachining = 2702
        SearchAngle = 3026
        SearchFactor = 1232
        SearchFactorFeature = 2026
        SecondAngle = 2208
        SecondAngleLimitation = 6975
        SecondaryAxisClamp = 3958
        SecondaryDistance = 5223
        SecondaryStop = 5227
        SecondDepth = 359
        SecondFixedAngle = 6974
        SecondMaximumAngle = 6973
        SecondMinimumAngle = 6972
        SecondNumberOfPasses = 364
        SecondProfile = 6013
        SecondReferenceAxis = 6971
        SecondWireType = 619
        SectionsType = 1362
        SecurityLevel = 5314
        SelectApproachPoint = 794
        SelectRetractPoint = 795
        SelectTool = 6502
        SemiFinishingAllowance = 2517
        SemiFinishingTool = 711
        SemiFinishStock = 232
        SeparationCutClearance = 5323
        SeparationCutDistance = 90 'TFR< 'Cj_Name="SeparationCutDistance" Cj_Cl="90" Cj_Type="Decimal" Cj_Command="CUT_OFF"
        SequenceName = 950
        SetBitFromChannelID = 5108
        SetBitStateEnabled = 5109
        SetLimits = 3391
        SetPulseChannelID = 5124
        SetPulseImpulseLength = 5114
        SetPulseStateEnabled = 5125
        SetUpWorkCoordinate = 6739
        ShankAllowance = 2525
        ShankAngle = 2524
        ShankAxB = 6709
        ShankBottomLength = 2522
        ShankClearance = 3225
        ShankDiameter = 851
        ShankExtension = 2533
        ShankGeometry = 2546
        ShankTopDiameter = 2521
        ShankType = 2520
        SharpCornerMode = 293
        SharpCornerPockets = 2028
        SharpEdgeClearance = 3343
        ShellTolerance = 5461
        ShieldGasRate = 6939
        ShiftDistance = 1740
        ShiftDistance_233 = 233
        ShowUncutAreas = 1211
        ShroudProfile = 3377
        SideClearance = 3320
        SideReliefAngle = 816
        SimulateThreadHole = 5320
        SimulationColor = 1356
        SingleCut = 3207
        SingleFinalPass = 6694
        SinglePass = 718
        SinglePass_6699 = 6699
        SinglePassPositionValueX = 6803
        SinglePassPositionValueY = 6806
        SinglePassPositionValueZ = 6690
        SingleStrokeFontName = 6234
        SkimCutOff = 5222
        SkimReentryIncrement = 5275
        SliceShift = 6970
        SliceThickness = 6904
        SlopeLimitOffset = 3338
        SlopeMachining = 1288
        SlopeThresholdTolerance = 3353
        SlotMillType = 2532
        SlotWidth = 6763
        ''' <summary>
        ''' SlugEvacuation is 409, the same code as ExtraMoves.
        ''' </summary>
        SlugEvacuation = 409
        SlugRemoved = 514
        SlugStop = 5228
        SlugStop_223 = 223
        SlugStrategy = 5338
        SmoothBridge = 722
        SmoothBridge_1401 = 1401
        SmoothingDistance = 3405
        ''' <summary>
        ''' SmoothSharpCorner and SmoothBridge share 722. SmoothBridge_1401 is a separate code.
        ''' </summary>
        SmoothSharpCorner = 722
        SmoothTransitions = 6841
        SodickCutoffFeedrate = 191
        SodickCutOffPower = 281
        SodickCutOffRegister = 122
        SodickRegister = 122
        SodickRoughFeedrate = 191
        SodickRoughPower = 281
        SodickSkimFeedrate = 191
        SodickSkimPower = 281
        SodickSkimRegister = 122
        SparkGap = 5304
        SpeedOfPositioning = 191 'TFR< 'Cj_Name="SpeedOfPositioning" Cj_Cl="191" Cj_Type="Decimal" Cj_Command="R_RANGE"
        SpeedRPM = 5406
        SpeedUnit = 196
        SpikeLengthTolerance = 5464
        SpindleDirection = 195
        SpindleOrientationAngle = 3668
        SpindlePriority = 118
        SpindleRange = 197
        SpindleRPM = 3663
        SpindleSpeedRPM = 194
        SpindleSpeedRPM_6922 = 6922
        SpindleSpeedSPM = 418
        SpindleSpeedSPM_6921 = 6921
        SpindleSynchronization = 733
        SpineCurve = 6638
        ''' <summary>
        ''' The spine end points are the same codes as CustomAxisEndPointX, Y and Z (3243 to
        ''' 3245). The spine start points share 3240 to 3242 with the CustomAxisStartPoint
        ''' members.
        ''' </summary>
        SpineEndPointX = 3243
        SpineEndPointY = 3244
        SpineEndPointZ = 3245
        SpineProfile = 3238
        SpineStartPointX = 3240
        SpineStartPointZ = 3242
        SpineStartPoinY = 3241
        SpiralCenterX = 3349
        SpiralCenterY = 3350
        SpiralExpand = 1392
        Spiraling = 6880
        SpiralMove = 1399
        SpiralMoveDepth = 6929
        SpiralMoveLateral = 6930
        SpiralRampAngle = 6926
        SpiralRampHeight = 6927
        SpiralRampStart = 6925
        SpiralTolerance = 1046
        SplitFace = 6010
        SplitterBlade = 3282
        SplitType = 6001
        SpringPasses = 1371
        StartAngle = 6246
        StartAngle_216 = 216
        StartAngle_895 = 895
        StartArcAngle = 3315
        StartArcRadius = 3313
        StartCondition = 241
        StartCondition_674 = 674 'AVE3.xml condition 241  AVE3_SettingsMapping.xml 241 and 674
        StartDeltaZ = 3369
        StartDepth = 174 'TFR< 'Cj_Name="StartDepth" Cj_Cl="174" Cj_Type="Decimal" Cj_Command="CHAMFER"
        Startegy = 6824
        StartElement = 3181
        StartEndCenterHole = 2547
        StartEndSurfaces = 3447
        StartExtension = 5342
        StartExtension_2927 = 2927
        StartExtensionIn = 2927
        StartExtensionLeads = 896
        StartFromOutside = 6500
        StartingDepth = 174
        StartingDepth_3369 = 3369
        StartLowerPointX = 6984
        StartLowerPointY = 6985
        StartLowerZ = 6986
        StartOffsetPositioningType = 7231
        StartOvercut = 6758
        StartOvercutPercentage = 678
        ''' <summary>
        ''' Pass-position codes are grouped by axis, not by pass. X uses 6803, 6804 and 6805 for
        ''' Single, Start and End; Y uses 6806, 6807 and 6808; Z uses 6690, 6691 and 6692.
        ''' StartPassPositionValueX and StartPassPositionValueY therefore differ by 3, not 1.
        ''' </summary>
        StartPassPositionValueX = 6804
        StartPassPositionValueY = 6807
        StartPassPositionValueZ = 6691
        StartPointDefined = 1297
        StartPointType = 394
        StartPointX = 3332
        StartPointX_6239 = 6239
        StartPointX_3167 = 3167
        StartPointX_3393 = 3393 ' .\ESPRIT 2012\lang\esp_eng.xml
        StartPointX_3261 = 3261
        StartPointY = 3333
        StartPointY_6240 = 6240
        StartPointY_3168 = 3168
        StartPointY_3394 = 3394 ' .\ESPRIT 2012\lang\esp_eng.xml
        StartPointY_3261 = 3262
        StartPointZ = 6241
        StartPointZ_3263 = 3263
        ''' <summary>
        ''' The StartPosition codes 152 to 154 are shared with DistanceMPtoPRX, DistanceMPtoPRY
        ''' and DistanceMPtoPRZ.
        ''' </summary>
        StartPositionX = 152
        StartPositionY = 153
        StartPositionZ = 154
        ''' <summary>
        ''' StartProfile and HubProfile share 3376. The next code, 3377, is EndProfile and
        ''' ShroudProfile.
        ''' </summary>
        StartProfile = 3376
        StartProfileOffset = 3216
        StartRadius = 3346
        StartupDistance = 531
        StartupEPack = 280
        StartupFeedrate = 533
        ''' <summary>
        ''' The upper and lower points take four blocks of three codes: StartUpper 6978 to 6980,
        ''' EndUpper 6981 to 6983, StartLower 6984 to 6986 and EndLower 6987 to 6989. Within
        ''' each block the order is X, Y, Z, even where a name drops the word Point.
        ''' </summary>
        StartUpperPointX = 6978
        StartUpperPointY = 6979
        StartUpperPointZ = 6980
        ''' <summary>
        ''' StartWorkCoordinate is 6738, the same code as DieCornerReliefEnable.
        ''' SetUpWorkCoordinate is 6739, the same as InternalCornerStyle.
        ''' </summary>
        StartWorkCoordinate = 6738
        StationID = 6760
        StayInsideFeature = 6262
        SteadyRestFollowWorkpiece = 6772
        SteadyRestID = 799
        SteadyRestPositioningType = 6771
        StepChangeInRPM = 1220
        StepEndingAngle = 1209
        StepIncrement = 217
        StepOver = 217
        StepOver_7305 = 7305
        StepOverControl = 1750
        StepOverMode = 1422
        StepPercentOfDiameter = 444
        StepPercentOfWidth = 444
        StepStartSurfaceRatio = 1234
        StepTolerance = 182
        ''' <summary>
        ''' StockAllowance, RoughStock and StockAllowanceFloors are all 272.
        ''' StockAllowanceFloors_3218 and the other suffixed StockAllowance members are each
        ''' their own code.
        ''' </summary>
        StockAllowance = 272
        StockAllowance_233 = 233
        StockAllowance_5400 = 5400
        StockAllowance_6907 = 6907
        StockAllowance_6754 = 6754
        StockAllowanceFloors = 272
        StockAllowanceFloors_3218 = 3218
        ''' <summary>
        ''' StockAllowanceWalls is 233, the same code as RoughStockAllowance, OffsetForRough,
        ''' Offset_233, ShiftDistance_233 and StockAllowance_233.
        ''' </summary>
        StockAllowanceWalls = 233
        StockAllPreviousOperations = 1854
        StockAutomation = 1851
        StockClearance = 500
        StockDiameter = 434
        StockForFinish = 351
        StockGridValue = 1852
        StockLength = 2901
        StockMinimumArea = 1853
        ''' <summary>
        ''' StockOffset is 3369, shared with StartDeltaZ and StartingDepth_3369. EndDeltaZ and
        ''' FinalDepth share the next code, 3370.
        ''' </summary>
        StockOffset = 3369
        StockOffsetX = 504
        StockOffsetZ = 503
        StockType = 2931
        StopAfterCycle = 555
        StopAtFloor = 3205
        StopBeforeCycle = 554
        ''' <summary>
        ''' StopCode_5226 equals PrimaryStop, while the bare StopCode is the 213 group.
        ''' </summary>
        StopCode = 213
        StopCode_5226 = 5226
        StopperReposition = 6762
        Strategy = 1361
        Strategy_1374 = 1374
        Strategy_304 = 304
        String604 = 604
        String605 = 605
        String606 = 606
        String607 = 607
        String608 = 608
        String609 = 609
        String611 = 611
        String612 = 612
        String614 = 614
        String615 = 615 'Super_CL_Annex.txt line 33899 ALLOWEDVALUES no longer include any BF model  Lathe_tech_Station.txt line 18224 contains Strategy_1361 = 97 like espROLLOVER ?
        String616 = 616
        String617 = 617
        String619 = 619
        String620 = 620
        SubFeatureName = 7402
        SubFeatureParameter = 7401
        SubFeatureSolids = 7404
        SubGrooveOrder = 1426
        SubmergedTank = 511
        SubPlaneQ = 179
        SubPocketsOrder = 244
        SubRegionLink = 1385 'TFR< "Cj_Name="SubRegionLink" Cj_Cl="1385" Cj_Type="Check" Cj_Command="EDIT_AREA_POCKET_SUBROTINE,EDIT_AREA_ROUND_SUBROTINE,EDIT_AREA_SUB_COMPUTER" Super_CL_Annex.txt has the commands usefull for this override.
        SubTechno = 6913
        SupportRequired = 7302
        SuppressLandCutRough = 5242
        SuppressPrimaryCutRough = 5243
        SurfaceAccuracy = 3474
        SurfaceSideDefined = 1231
        SwarfBestFit = 6811
        SwarfIncrementStrategy = 6857 ' AVE3_StationMoves.txt lines 5268 and 10801 contains "SwarfIncrementStrategy = 2")
        SwarfInput = 6813
        SwarfStartFromOffsetConstantHeight = 6858
        SwarfStartFromOffsetMorph = 6846
        SwitchingMachiningOn = 5054
        SwitchingMachiningOn_300 = 300
        SynchronizationReferenceAxis = 3419
        TableToNext = 473
        TailStock = 278
        ''' <summary>
        ''' TailstockDisengagement is 3960, the same code as BaseCurveStartExtension.
        ''' </summary>
        TailstockDisengagement = 3960
        TailstockName = 6765
        TangentArcOutput = 5272
        TangentDistance = 3446
        TangentEntryDistance = 227
        TangentExtension = 6891
        TangentFeature = 2025
        TangentPassExtension = 3324
        TangentPassExtensionIn = 3324
        TangentPassExtensionOut = 3450
        TangentRampAngle = 6835
        TankControl = 534
        Taper = 341 'TFR< 'Cj_Name="Taper" Cj_Cl="341" Cj_Type="Check" Cj_Command="HEXTAPER,ROUND_TAPER" SADDLEC_Station.txt line 1225 has TaperMode="1"
        TaperAngle = 284
        TaperAngle_108 = 108
        TaperAngle_1375 = 1375
        TaperAngleClearance = 6976
        TaperedIslandAngle = 1384
        TaperedWallAngle = 1375
        ''' <summary>
        ''' TaperMode is 282, the same code as CornerRadiusMode.
        ''' </summary>
        TaperMode = 282
        ''' <summary>
        ''' Taper, TaperRegister and PRightTaperRegister all hold 341. PLeftTaperRegister is the
        ''' next code, 342.
        ''' </summary>
        TaperRegister = 341
        TaperValue = 284
        TargetSurfacesSmoothingFactor = 6527
        TCRBottomLeftVertexX = 6669
        TCRBottomLeftVertexY = 6670
        TCRBottomLeftVertexZ = 6671
        TCRBottomRightVertexX = 6673
        TCRBottomRightVertexY = 6674
        TCRBottomRightVertexZ = 6675
        TCRCuttingPasses = 6682
        TCRLeftRightAutoSync = 6667
        TCRSideSurfLeft = 6668
        TCRSideSurfRight = 6672
        Technology = 602
        Technology_601 = 601
        TechnologyCode = 583
        TechnologyFile = 601
        TechnologyHeight = 176
        TerminalType = 1022
        TerminalZLevel = 1223
        TertiaryAxisClamp = 3959
        Text = 513
        Text_6231 = 6231
        TextDirection = 3691
        TextPattern = 6251
        ThermalOptimization = 7310
        ThirdAngle = 2209
        ThirdDepth = 360
        ThirdNumberOfPasses = 365
        ThreadAngle = 552
        ThreadAngle_6884 = 6884
        ThreadAngle_216 = 216
        ThreadAngle_2531 = 2531
        ThreadCuttingAngle = 216 'TFR< 'Cj_Name="ThreadCuttingAngle" Cj_Cl="216" Cj_Type="Anglereal" Cj_Command="THREAD_CUTTING"
        ThreadCuttingMode = 354
        ThreadDefinition = 891
        ThreadDepth = 892
        ''' <summary>
        ''' ThreadDepth n is 2973 + n for n from 2 to 20; for example, ThreadDepth12 is 2985.
        ''' The unnumbered ThreadDepth is 892 and does not belong to this run.
        ''' </summary>
        ThreadDepth10 = 2983
        ThreadDepth11 = 2984
        ThreadDepth12 = 2985
        ThreadDepth13 = 2986
        ThreadDepth14 = 2987
        ThreadDepth15 = 2988
        ThreadDepth16 = 2989
        ThreadDepth17 = 2990
        ThreadDepth18 = 2991
        ThreadDepth19 = 2992
        ThreadDepth2 = 2975
        ThreadDepth20 = 2993
        ThreadDepth3 = 2976
        ThreadDepth4 = 2977
        ThreadDepth5 = 2978
        ThreadDepth6 = 2979
        ThreadDepth7 = 2980
        ThreadDepth8 = 2981
        ThreadDepth9 = 2982
        ThreadDepthCalculation = 762
        ThreadHoleDiameter = 5321
        ThreadHoleDiameter_404 = 404
        ThreadPerUnit = 491
        ThreadsPerLead = 735
        ThreadType = 2530
        ThreadWithBathZ = 5319
        ThroughDepth = 1395
        ThroughPointX = 3247
        ThroughPointY = 3248
        ThroughPointZ = 3249
        Thrust = 7201
        THToolID = 6924
        TiltedHoles = 2022
        TiltedSurface = 1212
        TiltingAngle = 6600
        TiltReferenceAxis = 3413
        TimeOut = 5121
        TimeOutValue = 5122
        TipAlreadyIncluded = 461
        TipAngle = 108
        TipDepth = 399
        TipDiameter = 858
        TipLength = 113
        Tolerance = 1046
        Tolerance_7300 = 7300
        Tolerance_6017 = 6017
        ''' <summary>
        ''' Tool1ID is the same code as ToolID (498). Tool2ID is 711, shared with FinishToolID,
        ''' NewHorizontalToolID, SemiFinishingTool and TrailingToolID. Tool3ID is 1707, shared
        ''' with FloorFinishToolID.
        ''' </summary>
        Tool1ID = 498
        ''' <summary>
        ''' Tool1XStockForFinish is 422, the same as XStockForFinish and InternalCornersSectors.
        ''' Tool1ZStockForFinish is 421, the same as ZStockForFinish and ExternalCornersSectors.
        ''' Tool2ZStockForFinish is 2517, shared with SemiFinishingAllowance.
        ''' </summary>
        Tool1XStockForFinish = 422
        Tool1ZStockForFinish = 421
        Tool2ID = 711
        Tool2XStockForFinish = 2518
        Tool2ZStockForFinish = 2517
        Tool3ID = 1707
        ToolAngle = 414
        ToolAngle_108 = 108
        ToolAngle0 = 869
        ToolAngle1 = 862
        ToolAxisSmoothing = 6859
        ToolBlend = 236
        ToolCenterPercent = 3445
        ToolChange = 6502
        ToolCompensation = 1284
        ToolCrossAngle = 6909
        ToolCrossMax = 7309
        ToolCrossMin = 7308
        ToolDepth = 1274 'TFR< 'Cj_Name="ToolDepth" Cj_Cl="1274" Cj_Type="Cutterc" Cj_Command="WHIRLING"
        ''' <summary>
        ''' 103 is shared by ToolDiameter, Diameter, ReferenceDiameter, WireDiameter and
        ''' ControlDiameter_103. ToolDiameter_413, WireDiameter_7313 and the bare
        ''' ControlDiameter (6825) are separate codes.
        ''' </summary>
        ToolDiameter = 103
        ToolDiameter_413 = 413
        ToolDirection = 1774
        ToolDirectionTowardThroughPoint = 3250
        ToolFilletRadius = 863
        ToolGeometry = 440
        ToolID = 498
        ToolInline = 7307
        ToolInlineAngle = 6908
        ToolLength = 105
        ToolMaterial = 420
        ToolMotionPattern = 760
        ToolMotionPattern_1243 = 1243
        ToolMotionPattern_1206 = 1206
        ToolMotionPattern_1278 = 1278
        ToolMovementType = 1272 'TFR< 'Cj_Name="ToolMovementType" Cj_Cl="1272" Cj_Type="Decimal" Cj_Command="ROUGHDSS,ROUGHMIN,ROUGHVERT"  esp doc says Integer
        ToolNoseCompensation = 412
        ToolNoseRadius = 437
        ToolNoseWidth = 861
        ToolNumber = 101
        ToolOffsetNumber = 2222
        ToolpathColor = 6923
        ToolPositionAngle = 3665
        ToolPositionOnCurve = 3223
        ToolPositionOnCurve_1273 = 1273
        ''' <summary>
        ''' ToolRadius is 370, the same code as BottomRadius and ChamferAngle_370.
        ''' </summary>
        ToolRadius = 370
        ToolReference = 6873
        ToolRotationX = 6783
        ToolRotationY = 6784
        ToolRotationZ = 6785
        ToolRPM = 3662
        ToolShiftX = 526
        ToolShiftY = 860
        ToolShiftZ = 127
        ToolStyle = 110
        ToolThickness = 399
        ToolTip = 113
        ToolTrajectory = 1230
        ToolUnit = 813
        ToolUpperDiameter = 2528
        ToolVectorX = 1089
        ToolVectorY = 1090
        ToolVectorZ = 1091
        TopRadius = 2534
        TopZLimit = 1293
        TopZLimitFeature = 2002
        TopZLimitRemapped = 6875
        TotalBarLength = 726
        TotalDepth = 176
        ''' <summary>
        ''' TotalXStock equals StockOffsetX (504), and TotalZStock equals StockOffsetZ (503).
        ''' </summary>
        TotalXStock = 504
        TotalZStock = 503
        TouchOffAngle = 2504
        TowardProfile = 3449
        TrackThickness = 6903
        TrailingDistance = 713
        TrailingHeadID = 841
        TrailingToolID = 711
        TrailingTurretID = 779
        TransitionAngle = 885 ' found in Super_CL_Annex.txt line 126088 (no such token found in *esp.xml *ui0.xml)
        TransitionClearance = 7230
        TransitionStrategy = 5253
        TransverseFeedratePercent = 2930
        TravelMode = 5029
        TraversePointTable = 619
        TrimCollisionEnableJump = 6631
        TrimCollisionReorganize = 6632
        TrimFeature = 3169
        TrimHolder = 6915
        TrimHolderToolId = 6916
        Trimming = 1026
        TrimmingChain = 6851
        TrimView = 6852
        TrimViewKeepInside = 6849
        TrinViewReorganize = 6856
        TrochoidalMove = 1429 ' "TrochoidalMove" comm="PASSSMOOTH" type="Integer"
        TrochoidalStrategy = 3326
        ''' <summary>
        ''' The trochoid feed and radius members without a suffix reuse floor-finish codes.
        ''' TrochoidFeedratePM is 1708, TrochoidFeedratePT is 1712, and the max and min radius
        ''' members are 1726 and 1725 (the floor-finish helix radii). Each suffixed twin has its
        ''' own code in the 6605 to 6608 range.
        ''' </summary>
        TrochoidFeedratePM = 1708
        TrochoidFeedratePM_6607 = 6607
        TrochoidFeedratePT = 1712
        TrochoidFeedratePT_6608 = 6608
        TrochoidMaxRadiusPercentOfDiameter = 1726
        TrochoidMaxRadiusPercentOfDiameter_6606 = 6606
        TrochoidMinRadiusPercentOfDiameter = 1725
        TrochoidMinRadiusPercentOfDiameter_6605 = 6605
        TrochoidStepOver = 1743
        TrochoidStepPercentOfDiameter = 1744
        ''' <summary>
        ''' TrochoidTransitionFeedPercent is 492, the same code as PercentOfCalculatedFeed.
        ''' </summary>
        TrochoidTransitionFeedPercent = 492
        TruePositionTolerance = 2219
        TurretID = 792
        TurretID_856 = 856
        TurretTrailingDistance = 713
        TwistHeight = 305
        TwistRotate = 308
        TwistScale = 309
        TwistX = 306
        TwistY = 307
        TypeOfCut = 432
        TypeOfMachining = 594 'TFR< "Cj_Name="OffsetType" Cj_Cl="594" Cj_Type="Integer" Cj_Command="WHIRLING"
        TypeOfPath = 3439
        TypeOfPositioningMovements = 355
        TypeOfWork = 262
        TypeOfWork_261 = 261
        UnderCutMachining = 868
        UndercuttingMode = 2929
        UpperContourUV = 179
        UpperNozzle = 185 'TFR< 'Cj_Name="UpperNozzle" Cj_Cl="185" Cj_Type="Polint" Cj_Command="ESPACE_TRAVAIL"  A point is integer here in SPLIT2PRT app
        UpperProfile = 3416
        UpperQualityTarget = 617
        UpperTolerance = 2223
        UpperWireGuideZ3 = 185 'TFR> 'Cj_Name="UpperWireGuideZ3" Cj_Cl="185" Cj_Type="Integer" can be renamed UpperNozzle in sinker command but in wire it is UpperwireguideZ3
        UseApproachPoint = 3260
        ''' <summary>
        ''' UseAutomation is 3453, the same code as NumberOfBlades.
        ''' </summary>
        UseAutomation = 3453
        UseChamferDiameter = 1734
        UseDecaPoint = 592
        UseFeedSpeedKB = 1762
        UseFoilSurface = 6968
        UsePartCatcher = 499 'TFR< 'Cj_Name="PartChute" Cj_Cl="499" Cj_Type="Length" Cj_Command="MISC_SPINDLE_PARAM"
        UseReferenceTool = 3460
        ''' <summary>
        ''' The User quality targets use 601 to 603. The plain targets use other codes:
        ''' UpperQualityTarget is 617, LandQualityTarget and QualityTarget are 618, and
        ''' LowerQualityTarget is 620, shared with ProgramName. Going from a User name to its
        ''' plain name is not a fixed offset.
        ''' </summary>
        UserLandQualityTarget = 601
        UserLowerQualityTarget = 603
        UserQualityTarget = 601
        UserUpperQualityTarget = 602
        UseVerticalMode = 1773
        UVPlaneHeight = 3021
        VaryStepByScallop = 371
        VaryStepByScallopForHorizontalAreas = 371
        VaryStepByScallopForZMachining = 2701
        VectorAttraction = 6932
        VectorChains = 6928
        VerticalAlignment = 6253
        VerticalCornerCuttingStrategy = 1361 'TFR< 'Cj_Name="VerticalCornerCuttingStrategy" Cj_Cl="1361" Cj_Type="Decimal" Cj_Command="PENCIL_CORNER"
        VerticalCornerStrategy = 3356
        VerticalDistance = 3301
        VerticalDistance_3318 = 3318
        VerticalHoles = 2020
        VerticalPockets = 2023
        VerticalSpacingPercent = 3680
        VerticalWallMachining = 1292
        WaitBitChannelID = 5111
        WaitBitStateEnabled = 5112
        WaitBitTimeOut = 5113
        WaitBitTimeOutValue = 5322
        WaitPortID = 5119
        WaitPortMask = 5120
        WallAngleLimit = 3340
        WallFinishPass = 3179 'TFR< 'Cj_Name="WallFinishPass" Cj_Cl="3179" Cj_Type="Decimal" Cj_Command="MOLD_ROUGH_PARAM"
        WallType = 1739
        WAxisApproachSpeed = 191
        WebPocketWidth = 2206 'TFR< 'Cj_Name="WebPocketWidth" Cj_Cl="2206" Cj_Type="Length" Cj_Command="GROOVES_PARAM"
        WidthOfCut = 6711
        WindowsFontData = 6233
        Wire = 3430
        WireBreak = 5303
        WireControl = 294
        WireDiameter = 103
        WireDiameter_7313 = 7313
        WireFeedSpeed = 7312
        WireFile = 603
        WireSpecification = 5062  'TFR< "Cj_Name="EDMWireSpecification" Cj_Cl="5062" Cj_Type="Char30" Cj_Command="TECH_STATION"
        WireSpeed = 5302
        WorkingDiameter = 274
        WorkOffsetNumber = 2221
        WorkOffsetRotationPlane = 3906
        ''' <summary>
        ''' The work-offset rotation plane uses 3950 to 3952 for Ux, Uy, Uz and 3953 to 3955 for
        ''' Vx, Vy, Vz.
        ''' </summary>
        WorkOffsetRotationPlaneUx = 3950
        WorkOffsetRotationPlaneUy = 3951
        WorkOffsetRotationPlaneUz = 3952
        WorkOffsetRotationPlaneVx = 3953
        WorkOffsetRotationPlaneVy = 3954
        WorkOffsetRotationPlaneVz = 3955
        WorkOffsetTable = 603
        WorkOffsetTransformation = 3901
        WorkpieceBottom = 178
        WorkpieceHeight = 176
        WorkpieceMaterial = 5060
        WorkpieceName = 597
        WorkpiecePosition = 6733
        WorkpieceThickness = 179
        ''' <summary>
        ''' 179 is shared by WorkpieceTop, WorkpieceThickness, ProgramPlaneI,
        ''' ProgramPlaneUV_179, ReferencePlaneUVZ5, SubPlaneQ and UpperContourUV.
        ''' WorkpieceBottom is 178, the same code as ReferencePlaneZ2.
        ''' </summary>
        WorkpieceTop = 179
        WorkplaneName = 6870
        WorkplaneOverride = 6860
        ''' <summary>
        ''' The workplane origin is 6861 to 6863. The U vector is 6864 to 6866 and the V vector
        ''' is 6867 to 6869, each in X, Y, Z order.
        ''' </summary>
        WorkplaneUX = 6864
        WorkplaneUY = 6865
        WorkplaneUZ = 6866
        WorkplaneVX = 6867
        WorkplaneVY = 6868
        WorkplaneVZ = 6869
        WorkplaneX = 6861
        WorkplaneY = 6862
        WorkplaneZ = 6863
        Wrap = 6255
        WrapFeature = 3601
        WrapLeadinMove = 1736
        WrapLeadoutMove = 1737
        WrapMoveType = 1738
        WStepRatio = 5466
        X = 5013
        XClearanceAbsolute = 357
        XCoordinateAxis = 1357
        ''' <summary>
        ''' XDistance is 6741, the same code as CutOffAdditionalClearance.
        ''' </summary>
        XDistance = 6741
        XStepForRough = 502
        ''' <summary>
        ''' XStock, FinishStockX, XStockForRough and YTaperComponent are all 269. ZStock,
        ''' FinishStockZ, ZStockForRough and XTaperComponent are all 268. The axis letter in a
        ''' taper-component name does not match the stock name with the same letter, so go by
        ''' the code.
        ''' </summary>
        XStock = 269
        XStockForFinish = 422 'TFR< 'Cj_Name="XStockForFinish" Cj_Cl="422" Cj_Type="Diameter" Cj_Command="CUTATERM,DIEBLOC,LATHE_SPRING,ROUGH_MOLD,ROUGHCYL,ROUGHLAT,ROUGHOFF,SHROUD,TAPER,TECH_MOLD"
        XStockForRough = 269
        XTaperComponent = 268
        XYFeedratePM = 191
        XYFeedratePT = 416
        XYPlaneHeight = 3020
        Y = 5014
        YCoordinateAxis = 1358
        YDistance = 6742
        YTaperComponent = 269
        ZAxisSave = 176
        ZCalculation = 1422
        ZClearanceAbsolute = 356
        ZCoordinateAxis = 1359
        ZFeedratePM = 192
        ''' <summary>
        ''' This member is the XY feedrate code 191, not 192 like ZFeedratePM. The two Z feed
        ''' names select different settings.
        ''' </summary>
        ZFeedratePM_191 = 191
        ZFeedratePR = 416
        ZFeedratePT = 417
        ZFeedratePT_416 = 416
        ZigzagDiagonalPattern = 6706
        ZLevelCutOnVerticalCorners = 3355
        ZOffset = 3368
        ''' <summary>
        ''' ZOffset_7462 equals ControlPointZOffset. The bare ZOffset is 3368.
        ''' </summary>
        ZOffset_7462 = 7462
        ''' <summary>
        ''' ZPosition is 3325, the same code as PassPositionZ.
        ''' </summary>
        ZPosition = 3325
        ZStepForRough = 501
        ZStock = 268
        ZStockForFinish = 421 'TFR< 'Cj_Name="ZStockForFinish" Cj_Cl="421" Cj_Type="Length" Cj_Command="CUTATERM,DIEBLOC,LATHE_SPRING,ROUGH_MOLD,ROUGHCYL,ROUGHLAT,ROUGHOFF,SHROUD,TAPER,TECH_MOLD"
        ZStockForRough = 268
    End Enum
End Class
