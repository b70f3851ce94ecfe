Imports MS.ESP.Cmds.MachineDataChecker
Imports Xunit

Public Class LogManagerTests

    <Fact>
    Public Sub FindingsAreNumberedInOrderAndEachIsAnnounced()
        Dim log As New LogManager
        Dim heard As New List(Of String)
        ' The handler records each announced record as "ID Message" before it throws on a warning,
        ' so the warning appears in heard even though this listener then fails.
        AddHandler log.NewMessageAdded, Sub(ByRef record As LogRecord)
                                            heard.Add(record.ID & " " & record.Message)
                                            If record.MessageType = LogRecord.MessageTypes.Warning Then Throw New InvalidOperationException()
                                        End Sub

        log.Add("Pkg", "Templates", "", "Check folder existence.", LogRecord.MessageTypes.Information, "Folder is existing.", DateTime.Now)
        ' A listener that throws loses nothing: the finding is kept and the run goes on.
        log.Add("Pkg", "Templates", "E1A_Mill.est", "Check reading template.", LogRecord.MessageTypes.Warning, "Failed to read the template.", DateTime.Now)
        log.Add("Pkg", "Templates", "", "Check number of templates.", LogRecord.MessageTypes.Caution, "Number of templates is not even.", DateTime.Now)

        ' All three messages arrive in call order, so the exception thrown for the second record
        ' did not stop the third Add from announcing its record.
        Assert.Equal({"0 Folder is existing.", "1 Failed to read the template.", "2 Number of templates is not even."}, heard)
        ' IDs start at 0 and rise by one with each Add, whatever the message type.
        Assert.Equal({0L, 1L, 2L}, log.LogRecords.Select(Function(r) r.ID))
        Assert.Equal("E1A_Mill.est", log.LogRecords(1).FileName)
    End Sub

End Class
