Imports EspritConstants
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TechnologyTypeDescriptorUtilities

''' <summary>
''' One catalog entry of TechnologyTypeDescriptorUtilities: a technology type with the menu
''' category and menu text it is listed under, the EDM machine it belongs to (wire EDM entries
''' only) and whether it is a custom cycle.
''' </summary>
Public Class TechnologyTypeDescriptor

    Public Sub New(technologyType As espTechnologyType, menuCategory As MenuCategory, menuCommand As String)
        Me.New(technologyType, menuCategory, menuCommand, False)
    End Sub

    Public Sub New(technologyType As espTechnologyType, menuCategory As MenuCategory, menuCommand As String, isCustomCycle As Boolean)
        _TechnologyType = technologyType
        _MenuCategory = menuCategory
        _MenuCommand = menuCommand
        _IsCustomCycle = isCustomCycle
    End Sub

    Public Sub New(technologyType As espTechnologyType, menuCategory As MenuCategory, menuCommand As String, edmMachineType As EdmMachineType)
        Me.New(technologyType, menuCategory, menuCommand, edmMachineType, False)
    End Sub

    Public Sub New(technologyType As espTechnologyType, menuCategory As MenuCategory, menuCommand As String, edmMachineType As EdmMachineType, isCustomCycle As Boolean)
        Me.New(technologyType, menuCategory, menuCommand, isCustomCycle)
        _EDMMachineType = edmMachineType
    End Sub

    Public ReadOnly Property TechnologyType As espTechnologyType
    Public ReadOnly Property MenuCategory As MenuCategory
    ''' <summary>
    ''' The text shown in the menu or pick list.
    ''' </summary>
    Public ReadOnly Property MenuCommand As String
    ''' <summary>
    ''' The wire EDM machine of the entry; no value for every other entry.
    ''' </summary>
    Public ReadOnly Property EDMMachineType As Nullable(Of EdmMachineType)
    ''' <summary>
    ''' True only for the custom cycle entries.
    ''' </summary>
    Public ReadOnly Property IsCustomCycle As Boolean

End Class
