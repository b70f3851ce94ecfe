Imports System.Globalization
Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Xunit

Public Class UtilityTests

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "UtilityAnnexTests", Guid.NewGuid.ToString("N"))

    <Fact>
    Public Sub SafeFormatFallsBackOnMissingOrBrokenFormat()
        Assert.Equal("Copy of A", StringUtilities.SafeFormat("Copy of {0}", "{0} - Copy", "A"))
        Assert.Equal("A - Copy", StringUtilities.SafeFormat(Nothing, "{0} - Copy", "A"))
        Assert.Equal("A - Copy", StringUtilities.SafeFormat("{1} broken", "{0} - Copy", "A"))
    End Sub

    <Fact>
    Public Sub UniqueNamesAppendTheFirstFreeNumber()
        Assert.Equal("Plane", StringUtilities.GetUniqueStringName("Plane", {"XYZ"}))
        Assert.Equal("Sel2", StringUtilities.GetUniqueFeatureName("Sel", New List(Of String) From {"Sel", "Sel1"}))
    End Sub

    <Fact>
    Public Sub QuotesCommasAndExtensionInserts()
        Assert.Equal("""a b""", StringUtilities.QuoteMe("a b"))
        Assert.Equal("group", StringUtilities.UnquoteMe("""group"))
        Assert.Equal("12,13", StringUtilities.CommaSeparate({"12", "13"}))
        Assert.Equal(Path.Combine("dir", "Part Inch.esp"), Path.Combine("dir", "Part.esp").InsertAheadOfExtension(" Inch"))
    End Sub

    <Fact>
    Public Sub FilesAreMovedRenamedAndDeletedWithoutThrowing()
        Assert.True(DirectoryUtilities.TryGetDirectory(folder))
        Dim model As String = Path.Combine(folder, "model")
        File.WriteAllText(model, "solid")
        Assert.True(FileUtilities.Writable(model))
        Assert.False(PathNameUtilities.HasExtension(model, ".stl"))
        Assert.True(FileUtilities.TryMoveFile(model, model & ".stl"))
        Assert.False(FileUtilities.TryMoveFile(model, model & ".stl"))
        Assert.True(PathNameUtilities.HasExtension(model & ".stl", "STL"))
        Assert.Equal(Path.Combine(folder, "model1.stl"), PathNameUtilities.GetUniqueFileName(model & ".stl"))
        Assert.True(FileUtilities.TryDeleteFile(model & ".stl"))
        Assert.False(File.Exists(model & ".stl"))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub HelpFileIsFoundInTheCultureFolderFirst()
        Directory.CreateDirectory(Path.Combine(folder, "de"))
        File.WriteAllText(Path.Combine(folder, "AddIn.chm"), "")
        Assert.Equal(Path.Combine(folder, "AddIn.chm"), HelpUtilities.BuildHelpFilePath(folder, "AddIn.chm", New CultureInfo("de-DE")))
        File.WriteAllText(Path.Combine(folder, "de", "AddIn.chm"), "")
        Assert.Equal(Path.Combine(folder, "de", "AddIn.chm"), HelpUtilities.BuildHelpFilePath(folder, "AddIn.chm", New CultureInfo("de-DE")))
        Assert.Null(HelpUtilities.BuildHelpFilePath(folder, "Other.chm", CultureInfo.InvariantCulture))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub EnumerationsColoursAndResources()
        Assert.Equal(6, EnumerationUtilities.GetMaxEnumValue(Of DayOfWeek)())
        Assert.Equal(DayOfWeek.Monday, EnumerationUtilities.ToDictionary(Of DayOfWeek)()("Monday"))
        Assert.Equal(CUInt(255), ColorUtilities.ToUInt32(Drawing.Color.Red))
        Assert.InRange(ColorUtilities.GetRandomColor(), 0UI, &HFFFFFFUI)
        Dim manager As New Resources.ResourceManager("Missing.Resources", GetType(UtilityTests).Assembly)
        Assert.Null(ResourcesUtilities.GetString(manager, "NotThere", CultureInfo.InvariantCulture))
    End Sub

End Class
