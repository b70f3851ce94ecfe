Imports System.Drawing

''' <summary>
''' A station of a turning-milling document. It reads and writes the same turret station and
''' turret models as LatheStation.
''' </summary>
Public Class MillStation
    Inherits IStation

    Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByVal Head As IHead, ByVal StationID As Integer)
        MyBase.New(Document, Machine, Head, StationID)
        _Type = Types.MillStation
    End Sub

    Protected Overrides Sub _ReadParameters(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup.Turrets.Item(_Head.HeadID)
                _ReadParameters(.Stations.Item(_StationID))
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The first solid assigned to this station wins. A solid whose STL file is gone gives no
    ''' model.
    ''' </summary>
    Protected Overrides Sub _ReadModel(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup.Turrets.Item(_Head.HeadID).CustomTurretDefinition
                For Each CustomMachineSolid As Esprit.CustomMachineSolid In .CustomMachineSolids
                    If _IsAssignedSolid(CustomMachineSolid) Then
                        _Model = IModel.Create(CustomMachineSolid.StlFileName)
                        If _Model Is Nothing Then Exit For
                        _Model.Name = CustomMachineSolid.Name
                        _Model.Color = ColorTranslator.FromOle(CInt(CustomMachineSolid.Color))
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub _WriteParameters(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup.Turrets.Item(_Head.HeadID)
                _WriteParameters(.Stations.Item(_StationID))
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Every solid of this station is removed first, so DeleteModel followed by Write removes
    ''' the model from the document.
    ''' </summary>
    Protected Overrides Sub _WriteModel(ByRef Document As Esprit.Document)
        Try
            With Document.LatheMachineSetup.Turrets.Item(_Head.HeadID).CustomTurretDefinition
                For i As Integer = .CustomMachineSolids.Count To 1 Step -1
                    If _IsAssignedSolid(.CustomMachineSolids.Item(i)) Then .CustomMachineSolids.Remove(i)
                Next
                If _Model Is Nothing Then Exit Sub
                With .CustomMachineSolids.Add
                    .Color = CUInt(ColorTranslator.ToOle(_Model.Color))
                    .DefaultAxis = True
                    .EmbedFile = True
                    .Name = _Model.Name
                    .Station = Document.LatheMachineSetup.Turrets.Item(_Head.HeadID).Stations.Item(_StationID)
                    .StlFileName = _Model.FilePath
                    .Suppress = False
                End With
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
