Imports Xunit
Imports CallaNia.AnnexLibraries.EspritAnnex

''' <summary>The member check that add-ins make on a document's objects.</summary>
Public Class AddInUtilitiesTests

    <Fact>
    Public Sub MissingMemberIsFalseWithAnErrorInTheDocumentsOutputWindow()
        Dim document As Esprit.Document = New Esprit.Application().NewDocument()
        Dim written As New IO.StringWriter()
        Dim standardOutput As IO.TextWriter = Console.Out
        Console.SetOut(written)
        Try
            Assert.True(AddInUtilities.MemberExists(document, document.Operations, "Document.Operations"))
            Assert.False(AddInUtilities.MemberExists(document, Nothing, "Document.LatheMachineSetup"))
        Finally
            Console.SetOut(standardOutput)
        End Try
        Assert.Contains("Document.LatheMachineSetup", written.ToString())
    End Sub

End Class
