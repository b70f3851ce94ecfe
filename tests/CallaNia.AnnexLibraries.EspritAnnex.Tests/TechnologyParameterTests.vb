Imports Xunit
Imports EspritConstants
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>
''' Technology CL-code parameters (TechnologyParameterUtilities): add, try-set and read back on a
''' technology the host creates for an operation of the open document.
''' </summary>
Public Class TechnologyParameterTests

    ''' <summary>A new document through the host, with one operation holding a new pocketing technology.</summary>
    Private Shared Function NewOperationWithTechnology() As Esprit.PartOperation
        ' An application EspritManager already holds is reused; a new one is created only when
        ' there is none.
        Dim app As Esprit.Application = If(EspritManager.Application, New Esprit.Application())
        EspritAnnexManager.GetEspritAnnexManager(app)
        Dim document As Esprit.Document = app.NewDocument()
        ' The default pocketing technology is placed on an operation that is added to the
        ' document's graphics.
        Dim operation As New Esprit.PartOperation With {
            .Technology = TechnologyUtilities.CreateDefaultTechnology(espTechnologyType.espPocketing)}
        document.GraphicsCollection.Add(operation)
        Return operation
    End Function

    <Fact>
    Public Sub AddTrySetAndReadBackClCodes()
        Dim technology As EspritTechnology.ITechnology = NewOperationWithTechnology().Technology

        ' Code 631 is added as a real with value 2.5 and the caption "Custom 1".
        TechnologyParameterUtilities.AddRealCLCode(technology, 631, 2.5, "Custom 1")
        Dim real As Double
        Assert.True(TechnologyParameterUtilities.TryGetDoubleValue(technology, 631, real))
        Assert.Equal(2.5, real)
        ' Setting works on the existing real code; HasUserAddedReal then reads back 4.0 and the
        ' caption is kept.
        Assert.True(TechnologyParameterUtilities.TrySetRealCLCode(technology, 631, 4.0))
        Assert.True(TechnologyParameterUtilities.HasUserAddedReal(technology, 631, real))
        Assert.Equal(4.0, real)
        Assert.Equal("Custom 1", technology("631").Caption)

        ' Code 700 is set with the parameter name "Pass", which HasParameter later finds.
        Assert.True(TechnologyParameterUtilities.TrySetStringCLCode(technology, 700, "Finish", "Pass"))
        Dim text As String = Nothing
        Assert.True(TechnologyParameterUtilities.TryGetStringValue(technology, 700, text))
        Assert.Equal("Finish", text)
        Assert.True(TechnologyParameterUtilities.HasParameter(technology, "Pass"))

        ' An enum code 701 is added with value 2; its code type is compared as the integer 579.
        Dim choice = TechnologyParameterUtilities.AddCustomEnumCLCode(technology, 701, 2)
        Assert.Equal(579, CInt(choice.TechnologyCodeType))
        ' Looking it up by code and the name "Choice" returns the same instance that was added.
        Assert.Same(choice, TechnologyParameterUtilities.GetEnum(technology, 701, "Choice"))
        Dim number As Integer
        ' Reading the enum code as an integer gives its value, 2.
        Assert.True(TechnologyParameterUtilities.TryGetIntegerValue(technology, 701, number))
        Assert.Equal(2, number)
    End Sub

    <Fact>
    Public Sub ToolIdSetOnTheOperationTechnologyIsReadByToolUtilities()
        Dim operation As Esprit.PartOperation = NewOperationWithTechnology()
        ' The tool ID is stored under the code and name that ToolUtilities reads.
        Assert.True(TechnologyParameterUtilities.TrySetStringCLCode(operation.Technology, ToolUtilities.ToolIDCLCodes.Tool1, "EM10", ToolUtilities.ToolIDParameterName))
        Assert.Equal({"EM10"}, ToolUtilities.GetToolIDs(operation))
        ' UsesTool finds "em10" against "EM10", so the tool ID match ignores letter case.
        Assert.True(TechnologyUtilities.UsesTool(operation.Technology, "em10"))
    End Sub

    <Fact>
    Public Sub ClCodeOfAnotherTypeIsRefused()
        Dim technology As EspritTechnology.ITechnology = NewOperationWithTechnology().Technology
        ' Code 640 now exists as an integer, so the tries below meet a code of another type.
        TechnologyParameterUtilities.AddIntegerCLCode(technology, 640, 7)

        ' Adding a real over the existing integer code throws rather than replacing it.
        Assert.Throws(Of ArgumentException)(Sub() TechnologyParameterUtilities.AddRealCLCode(technology, 640, "Other"))
        Dim parameter As EspritTechnology.Parameter = Nothing
        ' A boolean set on the integer code fails, returns no parameter and leaves the stored 7.
        Assert.False(TechnologyParameterUtilities.TrySetBooleanCLCode(technology, 640, True, Nothing, parameter))
        Assert.Null(parameter)
        Dim value As Integer
        Assert.True(TechnologyParameterUtilities.TryGetIntegerValue(technology, 640, value))
        Assert.Equal(7, value)
        ' Code 641 was never added, so the read fails; Nothing is passed for the output.
        Assert.False(TechnologyParameterUtilities.TryGetDoubleValue(technology, 641, Nothing))
    End Sub

End Class
