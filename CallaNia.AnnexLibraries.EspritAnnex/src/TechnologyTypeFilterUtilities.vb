' Narrows a list of technology type values to a subset, either by matching enum names against text
' or by a category chosen from TechnologyTypeFilter. Both overloads use
' TechnologyTypeUtilities.TechnologyTypesCreatable when no source list is passed. Most categories
' hand the per-item test to a matching predicate in TechnologyTypeUtilities, while the two
' creatability categories intersect with a stored list instead. Results come from FindAll or
' Intersect as new lists, except for All, which hands back the source list object.
Imports System.Collections.Generic
Imports System.Linq

Public Class TechnologyTypeFilterUtilities
    ''' <summary>
    ''' Gets the technology types.
    ''' </summary>
    ''' <param name="filter">The filter. Returns the technology types whose name contains this text, ignoring case.</param>
    ''' <param name="fromTechnologyTypes">From technology types.</param>
    ''' <returns>List(Of espTechnologyType).</returns>
    Public Shared Function GetTechnologyTypes(ByVal filter As String,
                                            Optional ByVal fromTechnologyTypes As List(Of EspritConstants.espTechnologyType) = Nothing) As List(Of EspritConstants.espTechnologyType)
        ' When the caller omits the source, matching starts from TechnologyTypesCreatable, so by
        ' default no type outside that list can be returned.
        If fromTechnologyTypes Is Nothing Then
            fromTechnologyTypes = TechnologyTypeUtilities.TechnologyTypesCreatable
        End If

        ' Matching uses each enum member's name from ToString, not its numeric value, and a hit
        ' anywhere in the name counts; for example, a filter of "mill" keeps any member whose name
        ' contains "Mill", "MILL" or "mill". FindAll keeps source order and duplicates.
        Return fromTechnologyTypes.FindAll(Function(listItem) listItem.ToString.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0)
    End Function

    ''' <summary>
    ''' Selects by category instead of by text; the same default source applies when
    ''' fromTechnologyTypes is omitted.
    ''' </summary>
    Public Shared Function GetTechnologyTypes(ByVal filter As TechnologyTypeFilter,
                                             Optional ByVal fromTechnologyTypes As List(Of EspritConstants.espTechnologyType) = Nothing) As List(Of EspritConstants.espTechnologyType)
        If fromTechnologyTypes Is Nothing Then
            fromTechnologyTypes = TechnologyTypeUtilities.TechnologyTypesCreatable
        End If

        Dim result As List(Of EspritConstants.espTechnologyType)

        Select Case filter
            Case TechnologyTypeFilter.All
                ' Returns the very list held in fromTechnologyTypes rather than a copy, so changes
                ' the caller makes to the result also change that list.
                result = fromTechnologyTypes
            Case TechnologyTypeFilter.AllEdmOperations
                ' Each FindAll branch builds a new list in source order, keeping duplicates, from
                ' items for which the named predicate returns True.
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsEdm(listItem))
            Case TechnologyTypeFilter.AllLatheOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsLathe(listItem))
            Case TechnologyTypeFilter.AllMillOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsMilling(listItem))
            Case TechnologyTypeFilter.AllMoldOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsMold(listItem))
            Case TechnologyTypeFilter.AllTools
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsTool(listItem))
            Case TechnologyTypeFilter.Createable
                ' Intersect yields distinct items in the order of fromTechnologyTypes, so unlike
                ' the FindAll branches, duplicates in the source appear only once.
                result = fromTechnologyTypes.Intersect(TechnologyTypeUtilities.TechnologyTypesCreatable).ToList
            Case TechnologyTypeFilter.EdmMaster
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsEdmMaster(listItem))
            Case TechnologyTypeFilter.EdmSubordinate
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsEdmSubordinate(listItem))
            Case TechnologyTypeFilter.CustomCycles
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsCustomCycle(listItem))
            Case TechnologyTypeFilter.CustomTools
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsCustomTool(listItem))
            Case TechnologyTypeFilter.LatheMillAndMillOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsLatheMillOrMill(listItem))
            Case TechnologyTypeFilter.LatheMillOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsLatheMill(listItem))
            Case TechnologyTypeFilter.LatheMoldOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsLatheMold(listItem))
            Case TechnologyTypeFilter.LatheTools
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsLatheTool(listItem))
            Case TechnologyTypeFilter.LatheTurningOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsTurning(listItem))
            Case TechnologyTypeFilter.MillAndMillMoldOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsMillOrMillMold(listItem))
            Case TechnologyTypeFilter.MillMoldOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsMillMold(listItem))
            Case TechnologyTypeFilter.MillOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsMill(listItem))
            Case TechnologyTypeFilter.MillTools
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsMillTool(listItem))
            Case TechnologyTypeFilter.MillTurnOperations
                result = fromTechnologyTypes.FindAll(Function(listItem) TechnologyTypeUtilities.IsMillTurn(listItem))
            Case TechnologyTypeFilter.NotCreateable
                ' With no source passed, the source is TechnologyTypesCreatable itself, so this
                ' returns only items that also appear in TechnologyTypesNotCreatable.
                result = fromTechnologyTypes.Intersect(TechnologyTypeUtilities.TechnologyTypesNotCreatable).ToList
            Case Else
                ' Any filter value without a case here, including integers cast to
                ' TechnologyTypeFilter that name no member, throws; a member added to
                ' TechnologyTypeFilter needs its own case before it can be used.
                Throw New NotImplementedException
        End Select

        Return result
    End Function
End Class
