Imports Xunit
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>
''' Custom properties of a document and of its objects through CustomPropertyUtilities: added,
''' found, set and read back from the document file the host saved.
''' </summary>
Public Class CustomPropertyUtilitiesTests

    <Fact>
    Public Sub PropertiesAreAddedSetAndReadBackAfterSaving()
        Dim fileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "CustomPropertyUtilitiesTests.esp")
        ' The single point with Key 1 is the object that carries the properties.
        IO.File.WriteAllText(fileName, "<Document><Point Key=""1"" X=""1"" Y=""2"" Z=""0"" /></Document>")
        Dim app As New Esprit.Application()
        Dim document As Esprit.Document = app.OpenDocument(fileName)
        Dim pointProperties As EspritProperties.CustomProperties = document.Points(1).CustomProperties

        ' The caption is passed by name and later read back from the saved file.
        CustomPropertyUtilities.AddCustomDouble(pointProperties, "Depth", 2.5, caption:="Hole depth")
        CustomPropertyUtilities.AddCustomString(pointProperties, "Tool", "Drill 10")
        ' Setting succeeds because Depth exists as a Double; the value saved is 4.0, not the 2.5
        ' it was added with.
        Assert.True(CustomPropertyUtilities.TrySetCustomDoubleValue(pointProperties, "Depth", 4.0))
        Assert.True(CustomPropertyUtilities.TrySetKbmDocumentSetupValue(document, "KBM_Setup", "Vise"))
        document.Save()

        ' The file is opened again by the same application, and every check below reads from this
        ' new document.
        Dim reopened As Esprit.Document = app.OpenDocument(fileName)
        Dim readBack As EspritProperties.CustomProperties = reopened.Points(1).CustomProperties
        Dim depth As Double
        Dim depthProperty As EspritProperties.CustomProperty = Nothing
        ' HasCustomDouble returns both the value and the property object through its ByRef
        ' arguments.
        Assert.True(CustomPropertyUtilities.HasCustomDouble(readBack, "Depth", depth, depthProperty))
        Assert.Equal(4.0, depth)
        Assert.Equal("Hole depth", depthProperty.Caption)
        Assert.Equal("Drill 10", CustomPropertyUtilities.GetCustomStringValue(readBack, "Tool"))
        Dim setup As String = Nothing
        Assert.True(CustomPropertyUtilities.TryGetKbmDocumentSetupValue(reopened, "KBM_Setup", setup))
        Assert.Equal("Vise", setup)
    End Sub

    <Fact>
    Public Sub LookupsKeepToTheirTypeAndAddingReplaces()
        Dim properties As New EspritProperties.CustomProperties()
        CustomPropertyUtilities.AddCustomString(properties, "Tool", "Drill 10")

        ' Lookups match the type as well as the name: Tool is a string, so the Double check fails
        ' and setting it as a Double is refused, not converted.
        Assert.False(CustomPropertyUtilities.HasCustomDouble(properties, "Tool"))
        Assert.False(CustomPropertyUtilities.TrySetCustomDoubleValue(properties, "Tool", 1.0))
        ' A name that does not exist reads as Nothing.
        Assert.Null(CustomPropertyUtilities.GetCustomDoubleValue(properties, "Missing"))

        ' Adding under an existing name replaces the entry, so Count stays 1 and Tool now holds an
        ' Int32.
        CustomPropertyUtilities.AddCustomInt32(properties, "Tool", 7)
        Assert.Equal(1, properties.Count)
        Assert.Equal(7, CustomPropertyUtilities.GetCustomInt32Value(properties, "Tool"))

        ' A nested collection is added, then found again by name and read through the returned
        ' collection.
        Dim kbm As EspritProperties.CustomProperties = CustomPropertyUtilities.AddCustomProperties(properties, "KBM_Properties")
        CustomPropertyUtilities.AddCustomBoolean(kbm, "Done", True)
        Dim found As EspritProperties.CustomProperties = Nothing
        Assert.True(CustomPropertyUtilities.HasCustomProperties(properties, "KBM_Properties", found))
        Assert.True(CustomPropertyUtilities.GetCustomBooleanValue(found, "Done"))
    End Sub

End Class
