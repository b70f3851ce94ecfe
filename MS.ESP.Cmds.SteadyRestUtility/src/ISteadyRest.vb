Imports System.Xml
Imports MS.VB.Utils.XMLUtilities.XMLReadUtilities

''' <summary>
''' The base of every steady rest: its settings as the XML file and the lathe machine setup hold
''' them, and the solids it carries, keyed by name.
''' </summary>
Public MustInherit Class ISteadyRest

#Region "Declarations"
    Protected _Type As EspritConstants.espSteadyRestType
    Protected _Name As String = ""
    ''' <summary>Degrees.</summary>
    Protected _OrientAngle As Double
    Protected _RollerDiameter As Double
    Protected _ArmLength As Double
    Protected _ArmThickness As Double
    Protected _CenterDistance As Double
    Protected _AxisLabel As String = ""
    Protected _MinPos As Double
    Protected _MaxPos As Double
    Protected _HomePosX As Double
    Protected _HomePosY As Double
    Protected _HomePosZ As Double
#End Region

#Region "Properties"
    Public ReadOnly Property Solids As New Dictionary(Of String, SteadyRestSolid)
    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property
    Public ReadOnly Property Type As EspritConstants.espSteadyRestType
        Get
            Return _Type
        End Get
    End Property
#End Region

#Region "Methods"
    Public MustOverride Sub Read(ByRef LatheMachineSetup As Esprit.LatheMachineSetup, ByRef SteadyRest As Esprit.SteadyRest)
    Public MustOverride Sub Write(ByRef LatheMachineSetup As Esprit.LatheMachineSetup)

    ''' <summary>
    ''' Reads the settings of a steady rest file: /SteadyRest/Parameters holds one element per
    ''' setting (the angle in degrees) and /SteadyRest/Solids one Solid element per solid. The
    ''' Type element is read by Command, which picks the class.
    ''' </summary>
    Public Sub ReadXML(ByVal FilePath As String)
        Dim XMLDoc As New XmlDocument
        Dim xmlParameters As XmlNode = Nothing
        Dim xmlSolids As XmlNodeList = Nothing
        Dim xmlSolid As XmlNode
        Dim SteadyRestSolid As SteadyRestSolid
        Try
            Clear()
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FilePath)
            GetSingleNode(XMLDoc, "/SteadyRest/Parameters", xmlParameters, False)
            GetInnerText(xmlParameters, "Name", _Name, False)
            GetInnerText(xmlParameters, "OrientAngle", _OrientAngle, False)
            GetInnerText(xmlParameters, "RollerDiameter", _RollerDiameter, False)
            GetInnerText(xmlParameters, "ArmLength", _ArmLength, False)
            GetInnerText(xmlParameters, "ArmThickness", _ArmThickness, False)
            GetInnerText(xmlParameters, "CenterDistance", _CenterDistance, False)
            GetInnerText(xmlParameters, "AxisLabel", _AxisLabel, False)
            GetInnerText(xmlParameters, "MinPos", _MinPos, False)
            GetInnerText(xmlParameters, "MaxPos", _MaxPos, False)
            GetInnerText(xmlParameters, "HomePosX", _HomePosX, False)
            GetInnerText(xmlParameters, "HomePosY", _HomePosY, False)
            GetInnerText(xmlParameters, "HomePosZ", _HomePosZ, False)

            ' A steady rest without solids is allowed.
            GetNodes(XMLDoc, "/SteadyRest/Solids/Solid", xmlSolids, True)
            For Each xmlSolid In xmlSolids
                SteadyRestSolid = New SteadyRestSolid
                SteadyRestSolid.ReadXML(xmlSolid, FilePath)
                Solids.Add(SteadyRestSolid.Name, SteadyRestSolid)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Empties the settings and the solids; the type stays.
    ''' </summary>
    Public Sub Clear()
        _Name = ""
        _OrientAngle = 0.0
        _RollerDiameter = 0.0
        _ArmLength = 0.0
        _ArmThickness = 0.0
        _CenterDistance = 0.0
        _AxisLabel = ""
        _MinPos = 0.0
        _MaxPos = 0.0
        _HomePosX = 0.0
        _HomePosY = 0.0
        _HomePosZ = 0.0
        Solids.Clear()
    End Sub
#End Region

End Class
