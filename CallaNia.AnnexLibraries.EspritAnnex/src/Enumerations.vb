''' <summary>
''' Integer-valued enumerations for license identifiers, ribbon tabs and a technology filter. Each
''' LicensedAccessory member shares its name and number with a LicensedFeature member, except
''' WilleminMacodel. That lets a value be converted between the two enums by its number.
''' TechnologyTypeFilter uses single bits that combine with Or into the grouped members.
''' </summary>
Public Enum LicensedAccessory As Integer
    BaseLicense = 1
    VBA = 29
    MachiningCloudConnection = 81
    AccessoriesAddIn = 82
    ExcelReport = 83
    eMerge = 84
    MeasurePlus = 85
    SolidProperties = 86
    PostTestAutomation = 87
    AdvancedTimeStudy = 88
    AdvancedSorting = 89
    RenumberTools = 90
    ToolEditor = 91
    SteadyRestEditor = 92
    TombstoneManager = 93
    JawSpinner = 94
    StationSolidSimulation = 95
    CustomSettingCaptionManager = 96
    PartConfigurationManager = 97
    TurningWorkCoordinates = 98
    Probing = 801
    ProfileThreading = 101
    UAxisTurning = 102
    ''' <summary>
    ''' No LicensedFeature member has the value 103.
    ''' </summary>
    WilleminMacodel = 103
End Enum

''' <summary>
''' The numbering has gaps, for example 43 to 45, 62 and 67 to 70. Values 81 to 102 and 801 repeat
''' the accessory numbers.
''' </summary>
Public Enum LicensedFeature As Integer
    BaseLicense = 1
    Editor = 2
    Dnc = 3
    SolidWireGold = 4
    SolidWirePlatinum = 5
    SolidMillTraditional = 6
    SolidMillFreeForm3Axis = 7
    SolidMillProduction = 8
    SolidMillFreeForm5Axis = 9
    SurfaceModeler = 10
    SolidTurnTraditional = 11
    SolidMillTurnTraditional = 12
    SolidTurnMultiSpindle = 13
    KnowledgeBase = 14
    CutData = 15
    GearGenerator = 16
    CamGenerator = 17
    CatiaV4 = 18
    Unigraphics = 19
    ProEngineer = 20
    PostProcessor = 21
    DWG_DXF = 22
    IGES = 23
    StepFile = 24
    VDA_FS = 25
    CatiaV5 = 26
    SolidModeler = 27
    FormTool = 28
    VBA = 29
    MachineSimulation = 30
    STL = 31
    SolidMillTurnAdvanced = 32
    SolidMillTurnProduction = 33
    SolidMillTurnFreeForm3Axis = 34
    SolidMillTurnFreeForm5Axis = 35
    CuttingToolKB = 36
    DefaultKBManager = 37
    Parasolid = 38
    MiscellaneousTechnology = 39
    CT_Expert = 40
    FreeForm3Axis = 41
    FreeForm5Axis = 42
    SolidTurnMultiTurrets = 46
    ReadEvaluationFiles = 47
    ReadAcademicFiles = 48
    SaveFile = 49
    DefineTools = 50
    JTReader = 51
    ACIS = 52
    ReportGenerator = 53
    FeatureExchange = 54
    SlugRetention = 55
    SolidDraftFeature = 56
    Citizen = 57
    Mold3Axis = 58
    Mold5Axis = 59
    MoldMillTurn3Axis = 60
    MoldMillTurn5Axis = 61
    SolidWireTurnAndBurn = 63
    LicensedPosts = 64
    ToolSimulation = 65
    ThirdRotaryAxis = 66
    MachineToolBuilder = 71
    Kompas3D = 72
    AccessoresPack = 80
    MachiningCloudConnection = 81
    AccessoriesAddIn = 82
    ExcelReport = 83
    eMerge = 84
    MeasurePlus = 85
    SolidProperties = 86
    PostTestAutomation = 87
    AdvancedTimeStudy = 88
    AdvancedSorting = 89
    RenumberTools = 90
    ToolEditor = 91
    SteadyRestEditor = 92
    TombstoneManager = 93
    JawSpinner = 94
    StationSolidSimulation = 95
    CustomSettingCaptionManager = 96
    PartConfigurationManager = 97
    TurningWorkCoordinates = 98
    Probing = 801
    ProfileThreading = 101
    UAxisTurning = 102
End Enum

''' <summary>
''' The members run from 0 to 13 in declaration order, so each value can serve as a zero-based tab
''' position.
''' </summary>
Public Enum MainRibbonTab As Integer
    Home = 0
    Manipulation = 1
    Geometry = 2
    Dimensioning = 3
    Modeling = 4
    Feature = 5
    Tooling = 6
    Turning = 7
    Milling = 8
    FreeForm = 9
    EDM = 10
    Additive = 11
    Analysis = 12
    Simulation = 13
End Enum

''' <summary>
''' Apart from All and Createable, each single member is a distinct power of two. That lets a filter
''' be built with Or and tested with And.
''' </summary>
Public Enum TechnologyTypeFilter As Integer
    ''' <summary>
    ''' In two's complement, -1 has every bit set, so it contains every other flag in this enum.
    ''' </summary>
    All = -1
    ''' <summary>
    ''' Zero has no bits, so And with it is always zero.
    ''' </summary>
    Createable = 0
    NotCreateable = 1
    EdmMaster = 2
    EdmSubordinate = 4
    LatheMillOperations = 8
    LatheMoldOperations = 16
    LatheTurningOperations = 32
    MillOperations = 64
    MillMoldOperations = 128
    CustomCycles = 256
    CustomTools = 512
    LatheTools = 1024
    MillTools = 2048
    ''' <summary>
    ''' EdmMaster Or EdmSubordinate gives 2 + 4 = 6.
    ''' </summary>
    AllEdmOperations = 6
    ''' <summary>
    ''' Combines 8 + 16 + 32, the three Lathe operation flags.
    ''' </summary>
    AllLatheOperations = 56
    LatheMillAndMillOperations = 72
    MillAndMillMoldOperations = 192
    MillTurnOperations = 24
    AllMoldOperations = 144
    ''' <summary>
    ''' The value 216 is 8 + 16 + 64 + 128, so it includes LatheMoldOperations as well as the
    ''' milling flags.
    ''' </summary>
    AllMillOperations = 216
    ''' <summary>
    ''' LatheTools Or MillTools gives 1024 + 2048 = 3072.
    ''' </summary>
    AllTools = 3072
End Enum
