' Defines a work coordinate that can make itself active in an ESPRIT document, with G54 and G55
' implementations. Each one looks up a plane and a work coordinate by its own name, creates
' whichever is missing when the lookup throws, and then activates the work coordinate. Both planes
' use the same axis vectors and differ only in their X origin: G54 is at 0 and G55 is at minus the
' part stock length.
Imports MS.ESP.Utils.ESPRITUtilities

Public MustInherit Class IWorkCoordinate
    Public MustOverride Sub Activate(ByRef Document As Esprit.Document)
End Class

Public Class G54WorkCoordinate
    Inherits IWorkCoordinate

    Public Sub New()
    End Sub

    Public Overrides Sub Activate(ByRef Document As Esprit.Document)
        Dim Plane As Esprit.Plane
        Dim Planes As Esprit.Planes
        Dim WorkCoordinate As Esprit.WorkCoordinate
        Dim WorkCoordinates As Esprit.WorkCoordinates

        Try
            Planes = Document.Planes
            WorkCoordinates = Document.WorkCoordinates

            Try
                ' Item throws when no plane has this name; the Catch treats that as missing and
                ' builds the plane.
                Plane = Planes.Item("G54")

            Catch ex As Exception
                ' A new plane sits at the origin with U=(0,1,0), V=(0,0,1) and W=(1,0,0). An
                ' existing G54 plane is used as found, and these values are not reapplied to it.
                Plane = Planes.Add("G54")
                With Plane
                    .IsView = False
                    .X = 0
                    .Y = 0
                    .Z = 0
                    .Ux = 0
                    .Uy = 1
                    .Uz = 0
                    .Vx = 0
                    .Vy = 0
                    .Vz = 1
                    .Wx = 1
                    .Wy = 0
                    .Wz = 0
                End With
            End Try

            Try
                WorkCoordinate = WorkCoordinates.Item("G54")

            Catch ex As Exception
                ' Activated before Add so that this plane is active when the work coordinate is
                ' created. If the work coordinate already exists, the plane is not activated here.
                Plane.Activate()
                WorkCoordinate = WorkCoordinates.Add("G54")
                With WorkCoordinate
                    .NumberStandard = 54
                    .NumberAdditional = 0
                    .RotateType = EspritConstants.espWorkCoordinateRotateType.espNoRotation
                End With
            End Try

            ' Reached on both paths, so the named work coordinate is active after any successful
            ' call; failures are rethrown.
            WorkCoordinate.Activate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class

Public Class G55WorkCoordinate
    Inherits IWorkCoordinate

    Public Sub New()
    End Sub

    Public Overrides Sub Activate(ByRef Document As Esprit.Document)
        Dim LatheMachineSetup As Esprit.LatheMachineSetup
        Dim Plane As Esprit.Plane
        Dim Planes As Esprit.Planes
        Dim WorkCoordinate As Esprit.WorkCoordinate
        Dim WorkCoordinates As Esprit.WorkCoordinates

        Try
            LatheMachineSetup = Document.LatheMachineSetup
            Planes = Document.Planes
            WorkCoordinates = Document.WorkCoordinates

            Try
                Plane = Planes.Item("G55")

            Catch ex As Exception
                Plane = Planes.Add("G55")
                With Plane
                    .IsView = False
                    ' The origin is offset along X by the stock length, so a PartStockLength of
                    ' 120 gives X = -120. The length is read only when the plane is created, so an
                    ' existing G55 plane keeps its earlier position.
                    .X = LatheMachineSetup.PartStockLength * -1
                    .Y = 0
                    .Z = 0
                    .Ux = 0
                    .Uy = 1
                    .Uz = 0
                    .Vx = 0
                    .Vy = 0
                    .Vz = 1
                    .Wx = 1
                    .Wy = 0
                    .Wz = 0
                End With
            End Try

            Try
                WorkCoordinate = WorkCoordinates.Item("G55")

            Catch ex As Exception
                Plane.Activate()
                WorkCoordinate = WorkCoordinates.Add("G55")
                With WorkCoordinate
                    .NumberStandard = 55
                    .NumberAdditional = 0
                    .RotateType = EspritConstants.espWorkCoordinateRotateType.espNoRotation
                End With
            End Try

            WorkCoordinate.Activate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
