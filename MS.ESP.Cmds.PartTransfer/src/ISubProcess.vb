Imports System.Xml

''' <summary>
''' One process of a template, read from its Process element: the operations and work coordinates
''' it adds to the document. The operations a process has no use for stay Nothing.
''' </summary>
Public MustInherit Class ISubProcess
    ''' <summary>
    ''' The process types, in the order Template.Add runs them.
    ''' </summary>
    Public Enum Types
        First = 1
        Last = 2
    End Enum

#Region " Member Variables "
    ''' <summary>
    ''' The turrets of the machine the template is for; with more than one, the turret that does not
    ''' work in the process is parked first.
    ''' </summary>
    Protected _NumberOfTurrets As Integer
    Protected _Park As ParkOperation
    Protected _BarFeed As BarFeedOperation
    Protected _CutOff As CutOffOperation
#End Region

#Region " Properties "
    Public MustOverride ReadOnly Property [Type]() As Types

    Public ReadOnly Property Park() As ParkOperation
        Get
            Return _Park
        End Get
    End Property

    Public ReadOnly Property BarFeed() As BarFeedOperation
        Get
            Return _BarFeed
        End Get
    End Property

    Public ReadOnly Property CutOff() As CutOffOperation
        Get
            Return _CutOff
        End Get
    End Property
#End Region

#Region " Public Methods "
    Public Sub New(ByVal NumberOfTurrets As Integer)
        _NumberOfTurrets = NumberOfTurrets
    End Sub

    Public MustOverride Sub ReadXML(ByVal Node As XmlNode, ByRef Document As Esprit.Document)

    Public MustOverride Sub Add(ByRef Document As Esprit.Document)

    ''' <summary>
    ''' Lets go of the operations read from the template.
    ''' </summary>
    Public Overridable Sub Clear()
        _Park = Nothing
        _BarFeed = Nothing
        _CutOff = Nothing
    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Reads the optional Park element of the process; it is used only on a machine of more than one
    ''' turret.
    ''' </summary>
    Protected Sub ReadPark(ByVal Node As XmlNode)
        Dim ParkNode As XmlNode = Nothing

        GetSingleNode(Node, "Park", ParkNode, True)
        If ParkNode Is Nothing Then Exit Sub

        _Park = New ParkOperation
        _Park.ReadXML(ParkNode)
    End Sub

    Protected Sub AddPark(ByRef Document As Esprit.Document)
        If _NumberOfTurrets > 1 AndAlso _Park IsNot Nothing Then _Park.Add(Document)
    End Sub
#End Region
End Class
