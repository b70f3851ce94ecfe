''' <summary>
''' The ways TechnologyTypeDescriptorUtilities.TechnologyTypeDescriptors narrows its catalog:
''' by menu category, by a group of categories or by wire EDM machine.
''' </summary>
Public Enum TechnologyTypeDescriptorFilter
    All
    AllOperations
    AllTools
    SolidMill
    SolidMillTurn
    SolidMillAndSolidMillTurn
    SolidTurnAndSolidMillTurn
    SolidMold
    SolidWire
    CommonMachiningSolidMill
    CommonMachiningSolidTurn
    CommonMachiningSolidWire
    MillingTools
    TurningTools
    SolidMillTraditional
    SolidMillProduction
    SolidMillFreeForm
    SolidMillMold
    SolidMillMold5Axis
    SolidTurn
    SolidMillTurnTraditionalAndProduction
    SolidMillTurnFreeForm
    SolidMillTurnMold
    SolidMillTurnMold5Axis
    SolidWireGold
    SolidWirePlatinum
    SolidWirePartSetup
    SolidWireAgie
    SolidWireAgieVision
    SolidWireCharmilles
    SolidWireCharmillesFanuc
    SolidWireCharmillesMillennium
    SolidWireCharmillesOrange
    SolidWireFanuc
    SolidWireGeneric
    SolidWireMakino
    SolidWireMitsubishi
    SolidWireOnaArionAricut
    SolidWireOnaPrima
    SolidWireSodick
End Enum
