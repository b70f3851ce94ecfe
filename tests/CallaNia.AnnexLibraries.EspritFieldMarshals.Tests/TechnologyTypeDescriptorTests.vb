Imports CallaNia.AnnexLibraries.EspritFieldMarshals
Imports CallaNia.AnnexLibraries.EspritFieldMarshals.TechnologyTypeDescriptorUtilities
Imports EspritConstants
Imports Xunit

''' <summary>
''' Descriptor lists are narrowed first by menu category, then by text that matches regardless of
''' letter case.
''' </summary>
Public Class TechnologyTypeDescriptorTests

    <Fact>
    Public Sub DescriptorsAreNarrowedByMenuCategoryAndByText()
        Dim solidMill As List(Of TechnologyTypeDescriptor) = TechnologyTypeDescriptors(TechnologyTypeDescriptorFilter.SolidMill)
        ' The SolidMill filter yields 41 descriptors.
        Assert.Equal(41, solidMill.Count)

        Dim pocketing As List(Of TechnologyTypeDescriptor) = GetTypeDescriptors(solidMill, "POCKETING")
        ' The search is a case-insensitive substring match, so "POCKETING" also catches
        ' Trochoidal, Wrap and Rotary Face Pocketing, in the list's own order.
        Assert.Equal({"Pocketing", "Trochoidal Pocketing", "Wrap Pocketing", "Rotary Face Pocketing", "Legacy Wrap Pocketing"},
                     pocketing.Select(Function(d) d.MenuCommand))

        ' A piece of data's types, narrowed to the mill menus and the text: the mill-turn type drops out.
        Dim picked = GetTypeDescriptors({espTechnologyType.espMillTurnPocketing, espTechnologyType.espWrapPocketing},
                                        TechnologyTypeDescriptorFilter.SolidMill, "pocket")
        ' The mill-turn type falls outside the SolidMill menus, so only wrap pocketing remains.
        Assert.Equal(espTechnologyType.espWrapPocketing, Assert.Single(picked).TechnologyType)
        Assert.Equal(MenuCategory.SolidMillProduction, picked(0).MenuCategory)
    End Sub

End Class
