Imports System.Data
Imports Xunit
Imports EspritConstants
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>
''' Knowledge-base parameters (KBMParameterManager): the rows of a process step or cutting tool add
''' the CL codes registered for processes or for tools to a technology of the open document.
''' </summary>
Public Class KBMParameterManagerTests

    Private Shared Function Rows(idColumn As String, id As Guid, ParamArray codesAndValues() As Object) As DataTable
        Dim table As New DataTable()
        table.Columns.Add(idColumn)
        table.Columns.Add("_CLFileCode", GetType(Integer))
        table.Columns.Add("_Value")
        For i As Integer = 0 To codesAndValues.Length - 1 Step 2
            table.Rows.Add(id.ToString(), codesAndValues(i), codesAndValues(i + 1))
        Next
        Return table
    End Function

    <Fact>
    Public Sub RowsAddTheParametersRegisteredForProcessesOrTools()
        Dim document As Esprit.Document = New Esprit.Application().NewDocument()
        Dim manager As New KBMParameterManager(document)
        manager.AddProcessParameterData(700, "Note", espTechnologyCodeType.espTechnologyString)
        manager.AddToolParameterData(701, "Holder", espTechnologyCodeType.espTechnologyString)
        Dim process = document.TechnologyUtility.CreateTechnology(espTechnologyType.espPocketing, espUnitType.espUnitMilliMeter)
        Dim tool = document.TechnologyUtility.CreateTechnology(espTechnologyType.espEndMill, espUnitType.espUnitMilliMeter)
        Dim stepId As Guid = Guid.NewGuid()
        Dim withExpressions As Boolean

        ' A process takes only the process entries; a quoted string keeps its quotes in the expression.
        Assert.True(manager.TryAddParameters(process, Rows("_ProcessStepId", stepId, 700, """Roughing""", 701, "H1"), "_ProcessStepId", stepId, withExpressions))
        Assert.Equal("Roughing", process("700").Value)
        Assert.Equal("""Roughing""", process("700").Expression)
        Assert.False(process.HasClCode(701))
        Assert.False(withExpressions)

        ' A tool takes only the tool entries, with strings as plain values.
        Assert.True(manager.TryAddParameters(tool, Rows("_CuttingToolId", stepId, 700, "x", 701, """H1"""), "_CuttingToolId", stepId, withExpressions))
        Assert.Equal("""H1""", tool("701").Value)
        Assert.False(tool.HasClCode(700))

        ' Existing parameters are not overwritten and rows of other steps are skipped.
        Assert.False(manager.TryAddParameters(process, Rows("_ProcessStepId", stepId, 700, "Finishing"), "_ProcessStepId", stepId, withExpressions))
        Assert.False(manager.TryAddParameters(process, Rows("_ProcessStepId", Guid.NewGuid(), 702, "x"), "_ProcessStepId", stepId, withExpressions))
        Assert.Equal("Roughing", process("700").Value)
    End Sub

End Class
