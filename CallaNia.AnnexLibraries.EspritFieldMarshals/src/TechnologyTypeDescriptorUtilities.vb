' Builds one shared table of technology type descriptors and offers ways to cut it down. Each row
' pairs an espTechnologyType with a menu category and a label, and the wire EDM rows also carry a
' machine type. The TechnologyTypeDescriptors property is the entry point. It builds the All table
' once from literals, derives any other filter from it through the filter-based GetTypeDescriptors
' overload, and stores each result in a shared dictionary, so a repeat request gets the stored
' list. The other overloads narrow a list by category, machine type, command text or a set of
' technology types. Two lazily built dictionaries supply display names for machine types and
' categories.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports EspritConstants
''' <summary>
''' Every member is Shared, so the class keeps its state in three private shared fields: the
''' per-filter cache and the two name dictionaries. No code here ever clears or rebuilds them, so
''' whatever they hold lasts for the life of the process.
''' </summary>
Public Class TechnologyTypeDescriptorUtilities
    ''' <summary>
    ''' A dictionary containing a list of TechnologyTypeDescriptors based on a specified filter.
    ''' </summary>
    Private Shared technologyTypeDescriptorDictionary As New Dictionary(Of TechnologyTypeDescriptorFilter, List(Of TechnologyTypeDescriptor))

    ''' <summary>
    ''' Wire EDM machine types that the descriptor table is split by, with the implicit values 0 to
    ''' 12 in declared order. Each member has its own block of rows in the All table, its own case
    ''' in the filter Select Case and its own entry in EdmMachineTypeNames. A member added here
    ''' without all three gets no rows, and reading its name through the EdmMachineTypeNames indexer
    ''' throws KeyNotFoundException.
    ''' </summary>
    Public Enum EdmMachineType
        Agie
        AgieVision
        Charmilles
        CharmillesFanuc
        CharmillesMillennium
        CharmillesOrange
        Fanuc
        ''' <summary>
        ''' Generic's block uses the technology types that carry no machine name, such as
        ''' espTechPartSetupEDM and espTechContouringEDM.
        ''' </summary>
        Generic
        Makino
        Mitsubishi
        OnaArionAricut
        OnaPrima
        Sodick
    End Enum

    ''' <summary>
    ''' Returns the descriptor list for filter and computes it only on the first request. A cache
    ''' hit returns the stored instance itself. The All case builds the master table from literals.
    ''' Any other filter fetches the All table through a recursive call and then filters it. The
    ''' result is stored under filter before it is returned, so every caller asking for the same
    ''' filter shares one List instance, and any change a caller makes to it is seen by later
    ''' callers.
    ''' </summary>
    Public Shared ReadOnly Property TechnologyTypeDescriptors(Optional filter As TechnologyTypeDescriptorFilter = TechnologyTypeDescriptorFilter.All) As List(Of TechnologyTypeDescriptor)
        Get
            ' TryGetValue fills this ByRef and leaves it Nothing on a miss, so one of the branches
            ' below must assign it before it is cached.
            Dim ttdList As List(Of TechnologyTypeDescriptor) = Nothing
            If technologyTypeDescriptorDictionary.TryGetValue(filter, ttdList) Then
                Return ttdList
            End If
            ' Only All is built from literals, and every other filter is derived from it. A row
            ' added to the table therefore reaches every filter whose categories or machine type
            ' include it, with no other change needed.
            If filter = TechnologyTypeDescriptorFilter.All Then
                ' The table holds 287 rows: 130 for milling, turning and their tools, then 157
                ' wire EDM rows in thirteen machine blocks. Row order matters, because every
                ' filtered list and binding list keeps the order of this table.
                ttdList = New List(Of TechnologyTypeDescriptor)
                With ttdList
                    'Common Machining macro cycles (these actually appear as Operations below)
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycle, MenuCategory.CommonMachiningSolidMill, "Custom Cycle (SolidMill)", True))
                    ' The SolidMill filter leaves out the CommonMachiningSolidMill rows.
                    ' AllOperations keeps them, because it excludes only the two tool categories.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espCommonMachiningTech, MenuCategory.CommonMachiningSolidMill, "Insert Technology (SolidMill Drill Cycles)"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechnologyToInsert, MenuCategory.CommonMachiningSolidMill, "Insert Technology (SolidMill)"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPark, MenuCategory.CommonMachiningSolidMill, "Park Cycle (SolidMill)"))
                    ' No combined filter lists CommonMachiningSolidTurn, so these five rows come
                    ' back only from the CommonMachiningSolidTurn filter, AllOperations or the
                    ' unfiltered table.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleST, MenuCategory.CommonMachiningSolidTurn, "Custom Cycle (SolidTurn)", True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTCommonMachiningTech, MenuCategory.CommonMachiningSolidTurn, "Insert Technology (SolidMillTurn Drill Cycles)"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTTechnologyToInsert, MenuCategory.CommonMachiningSolidTurn, "Insert Technology (SolidMillTurn)"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTIndexableCounterBoring, MenuCategory.CommonMachiningSolidTurn, "Insert Technology (SolidTurn)"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTParkCycle, MenuCategory.CommonMachiningSolidTurn, "Park Cycle (SolidTurn)"))
                    ' These 17 milling tool rows and the 8 turning tool rows after them are what
                    ' AllTools returns. They are also the only rows AllOperations drops, so a new
                    ' tool type must be filed under one of these two categories to stay out of the
                    ' operation lists.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espEndMill, MenuCategory.MillingTools, "End Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espDrill, MenuCategory.MillingTools, "Drill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espCenterDrill, MenuCategory.MillingTools, "Center Drill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTap, MenuCategory.MillingTools, "Tap"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espReamer, MenuCategory.MillingTools, "Reamer"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espBoringBar, MenuCategory.MillingTools, "Boring Bar"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espBullNoseEndMill, MenuCategory.MillingTools, "Bull Nose End Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espFaceMill, MenuCategory.MillingTools, "Face Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espBallEndMill, MenuCategory.MillingTools, "Ball End Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTaperEndMill, MenuCategory.MillingTools, "Taper End Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espChamferEndMill, MenuCategory.MillingTools, "Chamfer End Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espCornerEndMill, MenuCategory.MillingTools, "Corner End Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espDoveTailEndMill, MenuCategory.MillingTools, "Dovetail End Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espCustomMill, MenuCategory.MillingTools, "Custom Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espThreadMill, MenuCategory.MillingTools, "Thread Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espGrooveMill, MenuCategory.MillingTools, "Slot Mill"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espUnderCutMill, MenuCategory.MillingTools, "UnderCut Mill"))
                    ' TurningTools rows; the TurningTools filter returns these eight in this
                    ' order.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espCustomInsert, MenuCategory.TurningTools, "Custom Insert"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTurningInsert, MenuCategory.TurningTools, "Turning Insert"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espGroovingInsert, MenuCategory.TurningTools, "Grooving Insert"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTopNotchInsert, MenuCategory.TurningTools, "Top Notch Insert"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espLaydownInsert, MenuCategory.TurningTools, "Laydown Insert"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMiniTurningInsert, MenuCategory.TurningTools, "Mini-Turning Insert"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMiniGroovingInsert, MenuCategory.TurningTools, "Mini-Grooving Insert"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMiniBoringInsert, MenuCategory.TurningTools, "Mini-Boring Insert"))
                    ' SolidMillTraditional is the first of the five categories the SolidMill
                    ' filter combines. Labels here repeat elsewhere: Facing, Drilling and
                    ' Threading appear again under SolidMillTurn, and Drilling and Threading under
                    ' SolidTurn. A label alone therefore does not identify a row; the technology
                    ' type does.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espFacing, MenuCategory.SolidMillTraditional, "Facing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espPocketing, MenuCategory.SolidMillTraditional, "Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTrochoidalPocketing, MenuCategory.SolidMillTraditional, "Trochoidal Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espContouring, MenuCategory.SolidMillTraditional, "Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espRestMachining, MenuCategory.SolidMillTraditional, "Rest Machining"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espDrilling, MenuCategory.SolidMillTraditional, "Drilling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSpiraling, MenuCategory.SolidMillTraditional, "Spiraling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espThreading, MenuCategory.SolidMillTraditional, "Threading"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espUserMill, MenuCategory.SolidMillTraditional, "Manual Milling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espWireFrameMill, MenuCategory.SolidMillTraditional, "Wire Frame Milling"))
                    ' On the mill side, traditional and production rows have separate categories.
                    ' Their mill-turn counterparts below share the single SolidMillTurn category.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espWrapPocketing, MenuCategory.SolidMillProduction, "Wrap Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espWrapContouring, MenuCategory.SolidMillProduction, "Wrap Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espWrapDrilling, MenuCategory.SolidMillProduction, "Wrap Drilling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espRotaryFacePocketing, MenuCategory.SolidMillProduction, "Rotary Face Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espRotaryFaceContouring, MenuCategory.SolidMillProduction, "Rotary Face Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espLegacyWrapPocketing, MenuCategory.SolidMillProduction, "Legacy Wrap Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espLegacyWrapContouring, MenuCategory.SolidMillProduction, "Legacy Wrap Contouring"))
                    ' The FreeForm and Mold groups each have a row labelled Z-Level Finishing,
                    ' with different technology types (espZLevelFinishing and
                    ' espMoldZLevelFinishing). Lookups by type keep the two apart.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espRoughing, MenuCategory.SolidMillFreeForm, "Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espVariableZRoughing, MenuCategory.SolidMillFreeForm, "Variable-Z Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSurfaceMill, MenuCategory.SolidMillFreeForm, "Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espZLevelFinishing, MenuCategory.SolidMillFreeForm, "Z-Level Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espPrecisionMilling, MenuCategory.SolidMillFreeForm, "Projection Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espReMachining, MenuCategory.SolidMillFreeForm, "Re-machining"))
                    ' SolidMillMold and SolidMillMold5Axis, together with their two mill-turn
                    ' counterparts, make up the SolidMold filter. The SolidMill filter takes only
                    ' these two and the SolidMillTurn filter only the mill-turn pair.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldZLevelRoughing, MenuCategory.SolidMillMold, "Z-Level Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldParallelPlanesFinishing, MenuCategory.SolidMillMold, "Parallel Planes Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldZLevelFinishing, MenuCategory.SolidMillMold, "Z-Level Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldRadialFinishing, MenuCategory.SolidMillMold, "Radial Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldSpiralFinishing, MenuCategory.SolidMillMold, "Spiral Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldFloorFinishing, MenuCategory.SolidMillMold, "Floor Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldPencilTracing, MenuCategory.SolidMillMold, "Pencil Tracing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldCornerRemachining, MenuCategory.SolidMillMold, "Corner Remachining"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldContouring, MenuCategory.SolidMillMold, "3D Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldConcentricFinishing, MenuCategory.SolidMillMold, "Concentric Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldBetweenCurveFinishing, MenuCategory.SolidMillMold, "Between Curves Finishing"))
                    ' The seven SolidMillMold5Axis rows share their labels with the
                    ' SolidMillTurnMold5Axis rows near the end of the non-EDM part, but use the
                    ' unsuffixed types.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisRuledSwarfCut, MenuCategory.SolidMillMold5Axis, "Ruled Swarf Milling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisSurfaceSwarfMill, MenuCategory.SolidMillMold5Axis, "Surface Swarf"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisContour, MenuCategory.SolidMillMold5Axis, "Contour Milling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisComposite, MenuCategory.SolidMillMold5Axis, "Composite"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisImpeller, MenuCategory.SolidMillMold5Axis, "Impeller"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisDeepChannelRoughing, MenuCategory.SolidMillMold5Axis, "Trochoidal Channel Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisBlade, MenuCategory.SolidMillMold5Axis, "Blade"))
                    ' Rows labelled Bar Feed, Pickup, Release, Steady Rest and Tailstock share the
                    ' SolidTurn category with the cutting cycles, so any filter that takes
                    ' SolidTurn returns them too.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTurningRoughing, MenuCategory.SolidTurn, "Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTurningBalancedRoughing, MenuCategory.SolidTurn, "Balanced Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTurningContouring, MenuCategory.SolidTurn, "Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTurningContinuousBAxis, MenuCategory.SolidTurn, "Continuous B-Axis"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTurningGrooving, MenuCategory.SolidTurn, "Grooving"))
                    ' The SolidTurn drilling row uses espHole. espDrilling belongs to
                    ' SolidMillTraditional, so a lookup by espDrilling never finds this row.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espHole, MenuCategory.SolidTurn, "Drilling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espCutThreading, MenuCategory.SolidTurn, "Threading"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espCutOff, MenuCategory.SolidTurn, "Cutoff"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espFeed, MenuCategory.SolidTurn, "Bar Feed"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espPickup, MenuCategory.SolidTurn, "Pickup"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espRelease, MenuCategory.SolidTurn, "Release"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espShaftSuppoted, MenuCategory.SolidTurn, "Steady Rest"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTailStock, MenuCategory.SolidTurn, "Tailstock"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espUserTurn, MenuCategory.SolidTurn, "Manual Turning"))
                    ' These 17 rows repeat the SolidMillTraditional and SolidMillProduction labels
                    ' one for one, but use espMillTurn technology types, all under one category.
                    ' The SolidMillTurnTraditionalAndProduction filter returns this category
                    ' alone.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnFacing, MenuCategory.SolidMillTurn, "Facing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnPocketing, MenuCategory.SolidMillTurn, "Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnTrochoidalPocketing, MenuCategory.SolidMillTurn, "Trochoidal Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnContouring, MenuCategory.SolidMillTurn, "Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnRestMachining, MenuCategory.SolidMillTurn, "Rest Machining"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnDrilling, MenuCategory.SolidMillTurn, "Drilling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnSpiralling, MenuCategory.SolidMillTurn, "Spiraling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnThreading, MenuCategory.SolidMillTurn, "Threading"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnManualMill, MenuCategory.SolidMillTurn, "Manual Milling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnWireFrameMill, MenuCategory.SolidMillTurn, "Wire Frame Milling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnWrapPocketing, MenuCategory.SolidMillTurn, "Wrap Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnWrapContouring, MenuCategory.SolidMillTurn, "Wrap Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnWrapDrilling, MenuCategory.SolidMillTurn, "Wrap Drilling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnRotaryFacePocketing, MenuCategory.SolidMillTurn, "Rotary Face Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnRotaryFaceContouring, MenuCategory.SolidMillTurn, "Rotary Face Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnLegacyWrapPocketing, MenuCategory.SolidMillTurn, "Legacy Wrap Pocketing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnLegacyWrapContouring, MenuCategory.SolidMillTurn, "Legacy Wrap Contouring"))
                    ' The six mill-turn FreeForm rows mirror the SolidMillFreeForm labels, using
                    ' espMillTurn types.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnRoughing, MenuCategory.SolidMillTurnFreeForm, "Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnVariableZRoughing, MenuCategory.SolidMillTurnFreeForm, "Variable-Z Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnFinishing, MenuCategory.SolidMillTurnFreeForm, "Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnZLevelFinishing, MenuCategory.SolidMillTurnFreeForm, "Z-Level Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnProjectionFinishing, MenuCategory.SolidMillTurnFreeForm, "Projection Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMillTurnReMachining, MenuCategory.SolidMillTurnFreeForm, "Re-machining"))
                    ' Mill-turn mold rows reuse the mold labels but take the 5Axis-suffixed mold
                    ' types, for example espMoldZLevelRoughing5Axis here against
                    ' espMoldZLevelRoughing under SolidMillMold. Choosing the wrong member of such
                    ' a pair files the row under the other family's filters.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldZLevelRoughing5Axis, MenuCategory.SolidMillTurnMold, "Z-Level Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldParallelPlanesFinishing5Axis, MenuCategory.SolidMillTurnMold, "Parallel Planes Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldZLevelFinishing5Axis, MenuCategory.SolidMillTurnMold, "Z-Level Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldRadialFinishing5Axis, MenuCategory.SolidMillTurnMold, "Radial Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldSpiralFinishing5Axis, MenuCategory.SolidMillTurnMold, "Spiral Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldFloorFinishing5Axis, MenuCategory.SolidMillTurnMold, "Floor Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldPencilTracing5Axis, MenuCategory.SolidMillTurnMold, "Pencil Tracing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldCornerRemachining5Axis, MenuCategory.SolidMillTurnMold, "Corner Remachining"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldContouring5Axis, MenuCategory.SolidMillTurnMold, "3D Contouring"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldConcentricFinishing5Axis, MenuCategory.SolidMillTurnMold, "Concentric Finishing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMoldBetweenCurveFinishing5Axis, MenuCategory.SolidMillTurnMold, "Between Curves Finishing"))
                    ' This is the last non-EDM group; the 5Axis suffix separates these types from
                    ' the SolidMillMold5Axis rows that share their labels.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisRuledSwarfCut5Axis, MenuCategory.SolidMillTurnMold5Axis, "Ruled Swarf Milling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisSurfaceSwarfMill5Axis, MenuCategory.SolidMillTurnMold5Axis, "Surface Swarf"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisContour5Axis, MenuCategory.SolidMillTurnMold5Axis, "Contour Milling"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisComposite5Axis, MenuCategory.SolidMillTurnMold5Axis, "Composite"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisImpeller5Axis, MenuCategory.SolidMillTurnMold5Axis, "Impeller"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisDeepChannelRoughing5Axis, MenuCategory.SolidMillTurnMold5Axis, "Trochoidal Channel Roughing"))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espMold5AxisBlade5Axis, MenuCategory.SolidMillTurnMold5Axis, "Blade"))

                    ' Each wire EDM machine gets a block of the same shape, every row passing that
                    ' block's EdmMachineType: Custom Cycle and Insert Technology under
                    ' CommonMachiningSolidWire, Part Setup under SolidWirePartSetup, four Gold
                    ' rows and five Platinum rows, twelve in all. The SolidWire filter selects by
                    ' category and so drops the two common-machining rows. The per-machine filters
                    ' select by machine type and keep them.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDM, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.Agie, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDM, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupAgieEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.Agie))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveAgieEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringAgieEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingAgieEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineAgieEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.Agie))

                    ' Each Platinum group pairs 4-axis contouring and pocketing with the three
                    ' rows labelled Turn While Burn, Turn Facing and Turn Contouring. The
                    ' SolidWirePlatinum filter therefore gathers five rows from every machine
                    ' block.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringAgieEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingAgieEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingAgieEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingAgieEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.Agie))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringAgieEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.Agie))

                    ' This second block has the same twelve-row shape. Every block reuses the same
                    ' labels, so rows from different machines differ only by technology type and
                    ' machine type. The SolidWire filter's result, for example, holds thirteen
                    ' rows labelled Contouring, one per machine.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMAgieVision, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.AgieVision, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMAgieVision, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupAgieVisionEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.AgieVision))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveAgieVisionEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringAgieVisionEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingAgieVisionEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineAgieVisionEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.AgieVision))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringAgieVisionEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingAgieVisionEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingAgieVisionEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingAgieVisionEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.AgieVision))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringAgieVisionEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.AgieVision))

                    ' The next four blocks belong to machine types that share a name prefix but
                    ' are separate enum members. The per-machine filters compare by equality, so
                    ' each of those filters returns only its own block.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMCharmilles, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.Charmilles, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMCharmilles, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupCharmillesEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.Charmilles))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveCharmillesEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringCharmillesEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingCharmillesEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineCharmillesEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.Charmilles))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringCharmillesEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingCharmillesEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingCharmillesEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingCharmillesEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.Charmilles))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringCharmillesEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.Charmilles))


                    ' This block's machine type differs from the later block whose member name is
                    ' the second half of this one; each of their filters returns only its own
                    ' twelve rows.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMCharmillesFanuc, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.CharmillesFanuc, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMCharmillesFanuc, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupCharmillesFanucEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.CharmillesFanuc))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveCharmillesFanucEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringCharmillesFanucEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingCharmillesFanucEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineCharmillesFanucEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.CharmillesFanuc))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringCharmillesFanucEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingCharmillesFanucEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingCharmillesFanucEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingCharmillesFanucEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.CharmillesFanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringCharmillesFanucEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.CharmillesFanuc))

                    ' Only the technology types and the machine type change from block to block. A
                    ' new machine can be added by copying a block and replacing both, then adding
                    ' the enum member, its filter case and its display name.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMCharmillesMillennium, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.CharmillesMillennium, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMCharmillesMillennium, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupCharmillesMillenniumEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.CharmillesMillennium))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveCharmillesMillenniumEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringCharmillesMillenniumEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingCharmillesMillenniumEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineCharmillesMillenniumEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.CharmillesMillennium))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringCharmillesMillenniumEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingCharmillesMillenniumEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingCharmillesMillenniumEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingCharmillesMillenniumEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.CharmillesMillennium))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringCharmillesMillenniumEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.CharmillesMillennium))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMCharmillesOrange, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.CharmillesOrange, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMCharmillesOrange, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupCharmillesOrangeEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.CharmillesOrange))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveCharmillesOrangeEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringCharmillesOrangeEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingCharmillesOrangeEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineCharmillesOrangeEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.CharmillesOrange))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringCharmillesOrangeEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingCharmillesOrangeEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingCharmillesOrangeEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingCharmillesOrangeEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.CharmillesOrange))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringCharmillesOrangeEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.CharmillesOrange))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMFanuc, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.Fanuc, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMFanuc, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espPartSetupFanucEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.Fanuc))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveFanucEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringFanucEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingFanucEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineFanucEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.Fanuc))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringFanucEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingFanucEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingFanucEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingFanucEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.Fanuc))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringFanucEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.Fanuc))

                    ' The Generic block uses the EDM technology types with no machine name, so a
                    ' GetTypeDescriptors lookup by, say, espTechContouringEDM finds only this
                    ' block's row.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMGeneric, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.Generic, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMGeneric, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.Generic))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.Generic))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.Generic))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.Generic))

                    ' The blocks from here on keep the same shape. The per-machine cases in the
                    ' filter Select Case list the machines in the same order as the enum.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMMakino, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.Makino, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMMakino, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupMakinoEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.Makino))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveMakinoEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringMakinoEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingMakinoEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineMakinoEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.Makino))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringMakinoEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingMakinoEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingMakinoEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingMakinoEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.Makino))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringMakinoEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.Makino))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMMitsubishi, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.Mitsubishi, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMMitsubishi, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupMitsubishiEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.Mitsubishi))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveMitsubishiEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringMitsubishiEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingMitsubishiEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineMitsubishiEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.Mitsubishi))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringMitsubishiEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingMitsubishiEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingMitsubishiEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingMitsubishiEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.Mitsubishi))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringMitsubishiEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.Mitsubishi))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMOnaArionAricut, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.OnaArionAricut, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMOnaArionAricut, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupOnaArionAricutEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.OnaArionAricut))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveOnaArionAricutEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringOnaArionAricutEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingOnaArionAricutEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineOnaArionAricutEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.OnaArionAricut))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringOnaArionAricutEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingOnaArionAricutEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingOnaArionAricutEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingOnaArionAricutEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.OnaArionAricut))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringOnaArionAricutEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.OnaArionAricut))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMOnaPrima, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.OnaPrima, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMOnaPrima, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupOnaPrimaEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.OnaPrima))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveOnaPrimaEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringOnaPrimaEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingOnaPrimaEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineOnaPrimaEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.OnaPrima))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringOnaPrimaEDM, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingOnaPrimaEDM, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingOnaPrimaEDM, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingOnaPrimaEDM, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.OnaPrima))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringOnaPrimaEDM, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.OnaPrima))

                    ' The last block departs from the shape in two ways. Its Gold group has a
                    ' fifth row. Several of its type names put EDM before the machine suffix
                    ' instead of after it, so copy identifiers from the enumeration rather than
                    ' from a neighbouring block.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCustomCycleEDMSodick, MenuCategory.CommonMachiningSolidWire, "Custom Cycle", EdmMachineType.Sodick, True))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechTechnologyCommonMachineTechEDMSodick, MenuCategory.CommonMachiningSolidWire, "Insert Technology", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPartSetupSodickEDM, MenuCategory.SolidWirePartSetup, "Part Setup", EdmMachineType.Sodick))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechCommonMachiningDrillGrooveSodickEDM, MenuCategory.SolidWireGold, "EDM Drilling", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechContouringSodickEDM, MenuCategory.SolidWireGold, "Contouring", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechPocketingSodickEDM, MenuCategory.SolidWireGold, "Pocketing", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechManualRoutineSodickEDM, MenuCategory.SolidWireGold, "Manual EDMing", EdmMachineType.Sodick))
                    ' This extra row makes the last block thirteen rows, the EDM part 157 rows and
                    ' the table's SolidWireGold total 53.
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTechSodickPocketing, MenuCategory.SolidWireGold, "Sodick Pocketing", EdmMachineType.Sodick))

                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisContouringEDMSodick, MenuCategory.SolidWirePlatinum, "4-Axis Contouring", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espTech4AxisPocketingEDMSodick, MenuCategory.SolidWirePlatinum, "4-Axis Pocketing", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espSTWirePocketingEDMSodick, MenuCategory.SolidWirePlatinum, "Turn While Burn", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireFacingEDMSodick, MenuCategory.SolidWirePlatinum, "Turn Facing", EdmMachineType.Sodick))
                    .Add(New TechnologyTypeDescriptor(espTechnologyType.espST5AxisWireContouringEDMSodick, MenuCategory.SolidWirePlatinum, "Turn Contouring", EdmMachineType.Sodick))
                End With
            Else
                ' The property called with no argument uses the default All, so the recursion
                ' always ends one level down. The inner call returns the cached master table or
                ' builds it, and it caches All before this call caches filter. The filter overload
                ' returns a fresh list from FindAll for every filter it has a case for. For a
                ' filter value with no case, it returns the master list itself, and that filter's
                ' cache entry then shares the All instance.
                ttdList = GetTypeDescriptors(TechnologyTypeDescriptors(), filter)
            End If

            ' Dictionary.Add throws ArgumentException for a key already present. Reaching this
            ' line means TryGetValue has just missed for filter, and the recursive call above adds
            ' only the All key, which cannot equal filter on that branch.
            technologyTypeDescriptorDictionary.Add(filter, ttdList)
            Return ttdList
        End Get
    End Property

    ''' <summary>
    ''' Returns a list of technology types used to create a list of available operations to add or insert.
    ''' </summary>
    Public Shared Function GetTechnologyTypes(descriptorList As List(Of TechnologyTypeDescriptor)) As List(Of espTechnologyType)
        ' Each descriptor is projected to its TechnologyType in list order, keeping duplicates. An
        ' empty list gives an empty result, and Nothing makes the For Each throw
        ' NullReferenceException. Passing the result back into GetTypeDescriptors recovers the
        ' matching rows from the full table, in table order rather than this order.
        Dim technologyTypeList As New List(Of espTechnologyType)
        With technologyTypeList
            For Each ttd As TechnologyTypeDescriptor In descriptorList
                .Add(ttd.TechnologyType)
            Next
        End With

        Return technologyTypeList
    End Function

    ''' <summary>
    ''' Returns a binding list of TechnologyTypeDescriptors based on a list of technology types. This list of technology types is retrieved from
    ''' a piece of data such as a group of operations, a combination of technologies used in an adaptive clear mill rough operation, or a database
    ''' query that returns a collection of operations.
    ''' </summary>
    Public Shared Function GetTypeDescriptors(technologyTypeList As IEnumerable(Of espTechnologyType)) As BindingList(Of TechnologyTypeDescriptor)
        ' Searches the All table and keeps every row whose type appears anywhere in
        ' technologyTypeList. Each row costs one Contains scan of the input, so 287 rows against
        ' 10 types means up to 2870 comparisons, and an input that is not a collection is
        ' enumerated again for every row. Output follows table order, repeated input types do not
        ' repeat rows, and types absent from the table are dropped. FindAll yields a fresh list,
        ' so the BindingList never wraps a cached list.
        Return New BindingList(Of TechnologyTypeDescriptor)(TechnologyTypeDescriptors.FindAll(Function(listItem) technologyTypeList.Contains(listItem.TechnologyType)))
    End Function
    Public Shared Function GetTypeDescriptors(technologyTypeList As IEnumerable(Of espTechnologyType), filter As TechnologyTypeDescriptorFilter) As BindingList(Of TechnologyTypeDescriptor)
        ' Same matching, but over the cached list for filter. With AllTools, for example, the
        ' result can only contain tool rows, whatever types are passed.
        Return New BindingList(Of TechnologyTypeDescriptor)(TechnologyTypeDescriptors(filter).FindAll(Function(listItem) technologyTypeList.Contains(listItem.TechnologyType)))
    End Function
    Public Shared Function GetTypeDescriptors(technologyTypeList As IEnumerable(Of espTechnologyType), filter1 As TechnologyTypeDescriptorFilter, filter2 As String) As BindingList(Of TechnologyTypeDescriptor)
        ' Narrows the cached filter1 list in three steps. First it takes that list, then it keeps
        ' rows whose MenuCommand contains filter2 ignoring case, then it keeps rows whose type is
        ' in technologyTypeList. Both later steps use FindAll, so the cached list is never
        ' altered.
        Dim tdl As List(Of TechnologyTypeDescriptor) = GetTypeDescriptors(TechnologyTypeDescriptors(filter1), filter2)
        Return New BindingList(Of TechnologyTypeDescriptor)(tdl.FindAll(Function(listItem) technologyTypeList.Contains(listItem.TechnologyType)))
    End Function

    ''' <summary>
    ''' Returns a list of TechnologyTypeDescriptors belonging to a specific menu command
    ''' </summary>
    Public Shared Function GetTypeDescriptors(descriptorList As List(Of TechnologyTypeDescriptor), matchingMenuCategory As MenuCategory) As List(Of TechnologyTypeDescriptor)
        ' Matches one category by equality. With a single MenuCategory argument, overload
        ' resolution prefers this method over the ParamArray one below, and both would return the
        ' same rows.
        Return descriptorList.FindAll(Function(listItem) listItem.MenuCategory = matchingMenuCategory)
    End Function

    ''' <summary>
    ''' Returns a list of TechnologyTypeDescriptors belonging to one or more menu commands
    ''' </summary>
    Public Shared Function GetTypeDescriptors(descriptorList As List(Of TechnologyTypeDescriptor), ParamArray matchingMenuCategory() As MenuCategory) As List(Of TechnologyTypeDescriptor)
        ' Keeps rows whose category appears anywhere in the array; the filter Select Case passes
        ' up to nine categories. Called with none, the array is empty and so is the result. Output
        ' order follows descriptorList, not the order in which the categories are passed.
        Return descriptorList.FindAll(Function(listItem) matchingMenuCategory.Contains(listItem.MenuCategory))
    End Function

    ''' <summary>
    ''' Returns a list of TechnologyTypeDescriptors belonging to a specific EDM machine
    ''' </summary>
    Public Shared Function GetTypeDescriptors(descriptorList As List(Of TechnologyTypeDescriptor), matchingEdmMachineType As EdmMachineType) As List(Of TechnologyTypeDescriptor)
        ' Rows whose EDMMachineType has no value never match. In the table, twelve rows are passed
        ' each machine type, and thirteen for the last one.
        Return descriptorList.FindAll(Function(listItem)
                                          ' AndAlso stops Value from being read when there is no
                                          ' value, which would otherwise throw
                                          ' InvalidOperationException.
                                          Return listItem.EDMMachineType.HasValue AndAlso listItem.EDMMachineType.Value = matchingEdmMachineType
                                      End Function)
    End Function

    Public Shared Function GetTypeDescriptors(descriptorList As List(Of TechnologyTypeDescriptor), filter As String) As List(Of TechnologyTypeDescriptor)
        ' This is an ordinal substring match that ignores case and applies no culture rules. A
        ' MenuCommand of "4-Axis Pocketing" contains "pocket", so filter "pocket" keeps that row.
        ' A Nothing filter makes IndexOf throw ArgumentNullException, and a row whose MenuCommand
        ' is Nothing throws NullReferenceException.
        Return descriptorList.FindAll(Function(listItem)
                                          ' IndexOf returns -1 when the text is absent, so ">= 0"
                                          ' accepts a match at any position, including the very
                                          ' start.
                                          Return listItem.MenuCommand.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0
                                      End Function)
    End Function

    Public Shared Function GetTypeDescriptors(descriptorList As List(Of TechnologyTypeDescriptor), filter As TechnologyTypeDescriptorFilter) As List(Of TechnologyTypeDescriptor)
        ' Maps each filter value to one of the narrower overloads. Single-category and
        ' single-machine filters pass one argument, while combined filters pass several categories
        ' to the ParamArray overload. Most cases return a new list from FindAll.
        Select Case filter
            Case TechnologyTypeDescriptorFilter.AllOperations
                ' Keeps everything except the two tool categories, so all three common-machining
                ' categories stay in. Of the 287 table rows, 25 are filed under a tool category,
                ' which leaves 262.
                Return descriptorList.FindAll(Function(listItem)
                                                  Return Not listItem.MenuCategory = MenuCategory.MillingTools AndAlso
                                                         Not listItem.MenuCategory = MenuCategory.TurningTools
                                              End Function)
            Case TechnologyTypeDescriptorFilter.AllTools
                ' Both tool categories; the 25 tool rows come out in table order, milling before
                ' turning.
                Return GetTypeDescriptors(descriptorList, MenuCategory.MillingTools, MenuCategory.TurningTools)
            Case TechnologyTypeDescriptorFilter.SolidMill
                ' The five SolidMill categories, 41 rows of the table; CommonMachiningSolidMill is
                ' not among them.
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTraditional, MenuCategory.SolidMillProduction, _
                                                          MenuCategory.SolidMillFreeForm, _
                                                          MenuCategory.SolidMillMold, MenuCategory.SolidMillMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidMillTurn
                ' The four mill-turn categories, 41 rows; SolidTurn and CommonMachiningSolidTurn
                ' are not included.
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTurn, MenuCategory.SolidMillTurnFreeForm, _
                                                          MenuCategory.SolidMillTurnMold, MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidMillAndSolidMillTurn
                ' Union of the SolidMill and SolidMillTurn category sets, 82 rows. It is one
                ' FindAll pass rather than a concatenation, so the rows come out in table order.
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTraditional, MenuCategory.SolidMillProduction, _
                                                          MenuCategory.SolidMillFreeForm, _
                                                          MenuCategory.SolidMillMold, MenuCategory.SolidMillMold5Axis, _
                                                          MenuCategory.SolidMillTurn, MenuCategory.SolidMillTurnFreeForm, _
                                                          MenuCategory.SolidMillTurnMold, MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidTurnAndSolidMillTurn
                ' SolidTurn plus the four mill-turn categories, 55 rows. It differs from the
                ' SolidMillTurn filter only by the 14 SolidTurn rows.
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidTurn, MenuCategory.SolidMillTurn, _
                                          MenuCategory.SolidMillTurnFreeForm, _
                                          MenuCategory.SolidMillTurnMold, MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidMold
                ' The mold categories from both families, 36 rows, which cuts across the SolidMill
                ' and SolidMillTurn filters.
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillMold, MenuCategory.SolidMillMold5Axis, _
                                                          MenuCategory.SolidMillTurnMold, MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidWire
                ' The three wire categories, 131 rows. It leaves out CommonMachiningSolidWire,
                ' whose 26 rows come back only through that filter, AllOperations or the
                ' per-machine filters.
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidWireGold, MenuCategory.SolidWirePlatinum, MenuCategory.SolidWirePartSetup)
            Case TechnologyTypeDescriptorFilter.CommonMachiningSolidMill
                ' From here to SolidWirePartSetup, each single-category filter maps to the
                ' MenuCategory of the same name, except SolidMillTurnTraditionalAndProduction.
                Return GetTypeDescriptors(descriptorList, MenuCategory.CommonMachiningSolidMill)
            Case TechnologyTypeDescriptorFilter.CommonMachiningSolidTurn
                Return GetTypeDescriptors(descriptorList, MenuCategory.CommonMachiningSolidTurn)
            Case TechnologyTypeDescriptorFilter.CommonMachiningSolidWire
                Return GetTypeDescriptors(descriptorList, MenuCategory.CommonMachiningSolidWire)
            Case TechnologyTypeDescriptorFilter.MillingTools
                Return GetTypeDescriptors(descriptorList, MenuCategory.MillingTools)
            Case TechnologyTypeDescriptorFilter.TurningTools
                Return GetTypeDescriptors(descriptorList, MenuCategory.TurningTools)
            Case TechnologyTypeDescriptorFilter.SolidMillTraditional
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTraditional)
            Case TechnologyTypeDescriptorFilter.SolidMillProduction
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillProduction)
            Case TechnologyTypeDescriptorFilter.SolidMillFreeForm
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillFreeForm)
            Case TechnologyTypeDescriptorFilter.SolidMillMold
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillMold)
            Case TechnologyTypeDescriptorFilter.SolidMillMold5Axis
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidTurn
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidTurn)
            Case TechnologyTypeDescriptorFilter.SolidMillTurnTraditionalAndProduction
                ' Traditional and production mill-turn rows share the one SolidMillTurn category,
                ' so this filter returns all 17 of them.
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTurn)
            Case TechnologyTypeDescriptorFilter.SolidMillTurnFreeForm
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTurnFreeForm)
            Case TechnologyTypeDescriptorFilter.SolidMillTurnMold
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTurnMold)
            Case TechnologyTypeDescriptorFilter.SolidMillTurnMold5Axis
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidMillTurnMold5Axis)
            Case TechnologyTypeDescriptorFilter.SolidWireGold
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidWireGold)
            Case TechnologyTypeDescriptorFilter.SolidWirePlatinum
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidWirePlatinum)
            Case TechnologyTypeDescriptorFilter.SolidWirePartSetup
                Return GetTypeDescriptors(descriptorList, MenuCategory.SolidWirePartSetup)
            ' The machine filters go through the EdmMachineType overload, so each returns a whole
            ' machine block across all four wire categories, common machining included.
            Case TechnologyTypeDescriptorFilter.SolidWireAgie
                Return GetTypeDescriptors(descriptorList, EdmMachineType.Agie)
            Case TechnologyTypeDescriptorFilter.SolidWireAgieVision
                Return GetTypeDescriptors(descriptorList, EdmMachineType.AgieVision)
            Case TechnologyTypeDescriptorFilter.SolidWireCharmilles
                Return GetTypeDescriptors(descriptorList, EdmMachineType.Charmilles)
            Case TechnologyTypeDescriptorFilter.SolidWireCharmillesFanuc
                Return GetTypeDescriptors(descriptorList, EdmMachineType.CharmillesFanuc)
            Case TechnologyTypeDescriptorFilter.SolidWireCharmillesMillennium
                Return GetTypeDescriptors(descriptorList, EdmMachineType.CharmillesMillennium)
            Case TechnologyTypeDescriptorFilter.SolidWireCharmillesOrange
                Return GetTypeDescriptors(descriptorList, EdmMachineType.CharmillesOrange)
            Case TechnologyTypeDescriptorFilter.SolidWireFanuc
                Return GetTypeDescriptors(descriptorList, EdmMachineType.Fanuc)
            Case TechnologyTypeDescriptorFilter.SolidWireGeneric
                Return GetTypeDescriptors(descriptorList, EdmMachineType.Generic)
            Case TechnologyTypeDescriptorFilter.SolidWireMakino
                Return GetTypeDescriptors(descriptorList, EdmMachineType.Makino)
            Case TechnologyTypeDescriptorFilter.SolidWireMitsubishi
                Return GetTypeDescriptors(descriptorList, EdmMachineType.Mitsubishi)
            Case TechnologyTypeDescriptorFilter.SolidWireOnaArionAricut
                Return GetTypeDescriptors(descriptorList, EdmMachineType.OnaArionAricut)
            Case TechnologyTypeDescriptorFilter.SolidWireOnaPrima
                Return GetTypeDescriptors(descriptorList, EdmMachineType.OnaPrima)
            Case TechnologyTypeDescriptorFilter.SolidWireSodick
                Return GetTypeDescriptors(descriptorList, EdmMachineType.Sodick)
            ' Reached for All and for any filter value without a case. The caller receives
            ' descriptorList itself, so changing the result changes the input list, and through
            ' the property that input is the cached All table.
            Case Else
                Return descriptorList
        End Select
    End Function

    ''' <summary>
    ''' Display names per machine type, built on first read and returned as the same shared
    ''' dictionary every time after that. All thirteen members have an entry, and a member with no
    ''' entry would make the indexer throw KeyNotFoundException.
    ''' </summary>
    Public Shared ReadOnly Property EdmMachineTypeNames As Dictionary(Of EdmMachineType, String)
        Get
            ' The Nothing check is the only condition for building the names, so once built the
            ' dictionary is kept as is.
            If _EdmMachineTypeNames Is Nothing Then
                _EdmMachineTypeNames = New Dictionary(Of EdmMachineType, String)
                With _EdmMachineTypeNames
                    .Add(EdmMachineType.Agie, "Agie")
                    .Add(EdmMachineType.AgieVision, "AgieVision")
                    .Add(EdmMachineType.Charmilles, "Charmilles")
                    ' Several display names contain spaces, hyphens or a slash and so differ from
                    ' the member identifiers. Enum.Parse on such a name would throw, so map names
                    ' back through this dictionary instead.
                    .Add(EdmMachineType.CharmillesFanuc, "Charmilles - Fanuc")
                    .Add(EdmMachineType.CharmillesMillennium, "Charmilles - Millennium")
                    .Add(EdmMachineType.CharmillesOrange, "Charmilles - Orange")
                    .Add(EdmMachineType.Fanuc, "Fanuc")
                    .Add(EdmMachineType.Generic, "Generic")
                    .Add(EdmMachineType.Makino, "Makino")
                    .Add(EdmMachineType.Mitsubishi, "Mitsubishi")
                    .Add(EdmMachineType.OnaArionAricut, "Ona Arion/Aricut")
                    .Add(EdmMachineType.OnaPrima, "Ona Prima")
                    .Add(EdmMachineType.Sodick, "Sodick")
                End With
            End If
            Return _EdmMachineTypeNames
        End Get
    End Property
    ''' <summary>
    ''' Backing field for EdmMachineTypeNames; it stays Nothing until the first read.
    ''' </summary>
    Private Shared _EdmMachineTypeNames As Dictionary(Of EdmMachineType, String)

    ''' <summary>
    ''' Menu groups that a descriptor is filed under, with the implicit values 0 to 17. The filter
    ''' Select Case names categories explicitly, so a new category appears in no combined filter
    ''' until cases are updated. Until then it appears only in the unfiltered table and, unless it
    ''' is a tool category, in AllOperations. It also needs an entry in MenuCategoryNames.
    ''' </summary>
    Public Enum MenuCategory
        CommonMachiningSolidMill
        CommonMachiningSolidTurn
        CommonMachiningSolidWire
        ''' <summary>
        ''' MillingTools and TurningTools are the two categories AllOperations excludes and AllTools
        ''' selects.
        ''' </summary>
        MillingTools
        TurningTools
        SolidMillTraditional
        SolidMillProduction
        SolidMillFreeForm
        SolidMillMold
        SolidMillMold5Axis
        SolidTurn
        SolidMillTurn
        SolidMillTurnFreeForm
        SolidMillTurnMold
        SolidMillTurnMold5Axis
        ''' <summary>
        ''' SolidWireGold, SolidWirePlatinum and SolidWirePartSetup together form the SolidWire
        ''' filter, which leaves CommonMachiningSolidWire out.
        ''' </summary>
        SolidWireGold
        SolidWirePlatinum
        SolidWirePartSetup
    End Enum

    ''' <summary>
    ''' Display names per category, built lazily like EdmMachineTypeNames. The names are not unique:
    ''' the three common-machining categories all map to "Common Machining", so a name cannot be
    ''' mapped back to one category. Building a reverse dictionary with Add would throw
    ''' ArgumentException on the second "Common Machining".
    ''' </summary>
    Public Shared ReadOnly Property MenuCategoryNames As Dictionary(Of MenuCategory, String)
        Get
            If _MenuCategoryNames Is Nothing Then
                _MenuCategoryNames = New Dictionary(Of MenuCategory, String)
                With _MenuCategoryNames
                    .Add(MenuCategory.CommonMachiningSolidMill, "Common Machining")
                    .Add(MenuCategory.CommonMachiningSolidTurn, "Common Machining")
                    .Add(MenuCategory.CommonMachiningSolidWire, "Common Machining")
                    .Add(MenuCategory.MillingTools, "Milling Tools")
                    .Add(MenuCategory.TurningTools, "Turning Tools")
                    .Add(MenuCategory.SolidMillTraditional, "SolidMill Traditional")
                    .Add(MenuCategory.SolidMillProduction, "SolidMill Production")
                    .Add(MenuCategory.SolidMillFreeForm, "SolidMill FreeForm")
                    .Add(MenuCategory.SolidMillMold, "SolidMill Mold")
                    .Add(MenuCategory.SolidMillMold5Axis, "SolidMill Mold 5-Axis")
                    .Add(MenuCategory.SolidTurn, "SolidTurn")
                    .Add(MenuCategory.SolidMillTurn, "SolidMillTurn")
                    .Add(MenuCategory.SolidMillTurnFreeForm, "SolidMillTurn FreeForm")
                    .Add(MenuCategory.SolidMillTurnMold, "SolidMillTurn Mold")
                    .Add(MenuCategory.SolidMillTurnMold5Axis, "SolidMillTurn Mold 5-Axis")
                    .Add(MenuCategory.SolidWireGold, "SolidWire Gold")
                    .Add(MenuCategory.SolidWirePlatinum, "SolidWire Platinum")
                    ' SolidWirePartSetup is shown as plain "SolidWire", which is the prefix of the
                    ' Gold and Platinum names rather than a part setup label.
                    .Add(MenuCategory.SolidWirePartSetup, "SolidWire")
                End With
            End If
            Return _MenuCategoryNames
        End Get
    End Property
    ''' <summary>
    ''' Backing field for MenuCategoryNames; it stays Nothing until the first read.
    ''' </summary>
    Private Shared _MenuCategoryNames As Dictionary(Of MenuCategory, String)

End Class
