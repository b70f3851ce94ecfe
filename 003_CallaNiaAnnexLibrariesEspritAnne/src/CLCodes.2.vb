Imports System.Runtime.InteropServices
Imports ESPRIT

Partial Public Class CLCodes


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
