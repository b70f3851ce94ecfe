Imports Xunit
Imports CallaNia.AnnexLibraries.EspritAnnex
Public Class ZzH2Debug
    <Fact>
    Public Sub Dbg()
        Dim app As Esprit.Application = If(EspritManager.Application, New Esprit.Application())
        EspritAnnexManager.GetEspritAnnexManager(app)
        Dim fileName As String = IO.Path.Combine(IO.Path.GetTempPath(), "dbg.esp")
        IO.File.WriteAllText(fileName, "<Document></Document>")
        Dim d1 = app.OpenDocument(fileName)
        Console.WriteLine("A " & (EspritManager.Document Is d1))
        Dim d2 = app.NewDocument()
        Console.WriteLine("B " & (EspritManager.Document Is d2) & " " & (EspritManager.Document Is d1))
    End Sub
End Class
