' Represents one part-transfer template loaded from an XML file with a PartTransfer root, a
' Machine element and Process elements. ReadXML reads the machine name and turret count, then
' builds one sub-process for each Process element of type First or Last, keyed by type. Add
' applies the sub-processes to a document in ascending key order, and Clear asks each of them to
' release its state.
Imports MS.ESP.Templates
Imports MS.ESP.Utils.PathUtilities
Imports MS.VB.Utils.XMLUtilities
Imports System.Xml

Public Class Template
#Region " Member Variables "
    Protected _Name As String
    Protected _MachineType As String
    Protected _NumberOfTurrets As Integer
    ''' <summary>
    ''' Holds at most one sub-process per type; the sorted key order is the order in which Add
    ''' applies them.
    ''' </summary>
    Protected _SubProcesses As New SortedDictionary(Of ISubProcess.Types, ISubProcess)
#End Region

#Region " Properties "
    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property MachineType() As String
        Get
            Return _MachineType
        End Get
    End Property

    Public ReadOnly Property NumberOfTurrets() As Integer
        Get
            Return _NumberOfTurrets
        End Get
    End Property

    Public ReadOnly Property SubProcesses() As SortedDictionary(Of ISubProcess.Types, ISubProcess)
        Get
            Return _SubProcesses
        End Get
    End Property
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' True only when the file exists, loads as XML and the /PartTransfer lookup does not throw;
    ''' any failure gives False.
    ''' </summary>
    Public Shared Function IsValid(ByVal FilePath As String) As Boolean
        Dim Document As New XmlDocument
        Dim Node As XmlNode
        Try
            If System.IO.File.Exists(FilePath) = False Then Throw New Exception

            Document.Load(FilePath)
            GetSingleNode(Document, "/PartTransfer", Node)

            IsValid = True
        Catch ex As Exception
            IsValid = False
        End Try
    End Function

    Public Sub ReadXML( _
    ByVal FilePath As String, _
    ByRef Document As Esprit.Document _
    )
        Dim SubProcess As ISubProcess
        Dim [Type] As String
        Dim Document1 As New Xml.XmlDocument
        Dim Node2, Node1 As Xml.XmlNode, Nodes As Xml.XmlNodeList
        Try
            If System.IO.File.Exists(FilePath) = False Then Exit Sub

            ' The file name without extension becomes the key that Command uses, so Standard.xml
            ' gives "Standard".
            _Name = System.IO.Path.GetFileNameWithoutExtension(FilePath)

            Document1.Load(FilePath)
            GetSingleNode(Document1, "/PartTransfer/Machine", Node1)
            GetAttribute(Node1, "Name", _MachineType)
            ' Read before the Process nodes because each sub-process is constructed with this
            ' turret count.
            GetAttribute(Node1, "NumberOfTurrets", _NumberOfTurrets)

            GetNodes(Document1, "/PartTransfer/Process", Nodes)
            For Each Node2 In Nodes
                GetAttribute(Node2, "Type", [Type])
                Select Case [Type]
                    Case "First"
                        SubProcess = New SubProcessFirst(_NumberOfTurrets)

                    Case "Last"
                        SubProcess = New SubProcessLast(_NumberOfTurrets)

                    Case Else
                        ' Any other Type value is skipped.
                        Continue For

                End Select

                SubProcess.ReadXML(Node2, Document)
                ' A second Process of the same type makes Add throw, and the exception is rethrown
                ' with the earlier sub-processes kept.
                _SubProcesses.Add(SubProcess.Type, SubProcess)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Add(ByRef Document As Esprit.Document)
        Dim SubProcess As ISubProcess

        Try
            For Each SubProcess In SubProcesses.Values
                SubProcess.Add(Document)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Clear()
        ' An error in one sub-process does not stop the others, and the dictionary itself is not
        ' emptied here.
        On Error Resume Next
        Dim SubProcess As ISubProcess

        For Each SubProcess In SubProcesses.Values
            SubProcess.Clear()
        Next
    End Sub
#End Region
End Class
