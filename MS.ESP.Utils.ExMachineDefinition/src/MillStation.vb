''' <summary>
''' A station of a turning-milling document. It reads and writes the same turret station and
''' turret models as LatheStation.
''' </summary>
Public Class MillStation
    Inherits LatheStation

    Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByVal Head As IHead, ByVal StationID As Integer)
        MyBase.New(Document, Machine, Head, StationID)
        _Type = Types.MillStation
    End Sub

End Class
