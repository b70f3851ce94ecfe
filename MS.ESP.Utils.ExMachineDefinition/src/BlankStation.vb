''' <summary>
''' Station 0: the place of a head's tools that have no station. It has no station in the
''' document, so nothing is read from or written to the document; its user field and tools are
''' kept as for any station.
''' </summary>
Public Class BlankStation
    Inherits IStation

    Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByVal Head As IHead, ByVal StationID As Integer)
        MyBase.New(Document, Machine, Head, StationID)
        _Type = Types.BlankStation
    End Sub

    Protected Overrides Sub _ReadParameters(ByRef Document As Esprit.Document)
    End Sub

    Protected Overrides Sub _ReadModel(ByRef Document As Esprit.Document)
    End Sub

    Protected Overrides Sub _WriteParameters(ByRef Document As Esprit.Document)
    End Sub

    Protected Overrides Sub _WriteModel(ByRef Document As Esprit.Document)
    End Sub

End Class
