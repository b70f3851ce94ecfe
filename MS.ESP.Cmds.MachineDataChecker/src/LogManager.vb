''' <summary>
''' Collects check results as LogRecord entries in an in-memory list and raises NewMessageAdded for
''' each one. Add takes the current list count as the record's ID before appending, so IDs run 0, 1,
''' 2 in insertion order.
''' </summary>
Public Class LogManager

#Region " Member "
    Protected _LogRecords As New List(Of LogRecord)
#End Region

#Region " Property "
    ''' <summary>
    ''' The live list is returned, so a record added straight to it gets no ID numbering and raises
    ''' no event.
    ''' </summary>
    Public ReadOnly Property LogRecords() As List(Of LogRecord)
        Get
            Return _LogRecords
        End Get
    End Property
#End Region

#Region " Event "
    Public Event NewMessageAdded(ByRef LogRecord As LogRecord)
#End Region

#Region " Method "
    ''' <summary>
    ''' Any exception from building, storing or announcing the record is swallowed, including one
    ''' thrown by an event handler. By the time the event is raised, the record is already in the
    ''' list.
    ''' </summary>
    Public Sub Add(ByVal PackageName As String, ByVal FolderName As String, ByVal FileName As String, ByVal CheckItem As String, ByVal MessageType As LogRecord.MessageTypes, ByVal Message As String, ByVal Time As DateTime)
        Try
            Dim Record As New LogRecord(_LogRecords.Count, PackageName, FolderName, FileName, CheckItem, MessageType, Message, Time)
            _LogRecords.Add(Record)
            RaiseEvent NewMessageAdded(Record)
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
