Imports System.Drawing

''' <summary>
''' A steady rest that moves on an axis of its own. Its solids of location "Default" ride on
''' that axis; those of location "LeftEnclosure" stand fixed in the machine's left enclosure,
''' named after the steady rest ("SR1_Cover" for the solid Cover of SR1).
''' </summary>
Public Class IndependentSteadyRest
    Inherits ISteadyRest

    ''' <summary>
    ''' Location of a solid that rides the steady rest's own axis. Write treats any location other
    ''' than LocationLeftEnclosure this way, including an empty one.
    ''' </summary>
    Public Const LocationDefault As String = "Default"
    ''' <summary>
    ''' Location of a solid that stands fixed in the left enclosure. There it is stored under the
    ''' name "&lt;steady rest&gt;_&lt;solid&gt;".
    ''' </summary>
    Public Const LocationLeftEnclosure As String = "LeftEnclosure"

#Region "Constructor"
    Public Sub New()
        ' A new instance is independent from the start; Read overwrites this with the setup's
        ' value.
        _Type = EspritConstants.espSteadyRestType.espSteadyRestTypeIndependent
    End Sub
#End Region

#Region "Inherited Methods"
    Public Overrides Sub Read(ByRef LatheMachineSetup As Esprit.LatheMachineSetup, ByRef SteadyRest As Esprit.SteadyRest)
        Dim CustomMachineAxis As Esprit.CustomMachineAxis
        Dim CustomMachineSolid As Esprit.CustomMachineSolid
        Dim SteadyRestSolid As SteadyRestSolid
        Dim Prefix As String
        Try
            _Type = SteadyRest.Type
            _Name = SteadyRest.Name
            ' Radians in the setup, degrees here.
            _OrientAngle = SteadyRest.OrientationAngle * 180 / Math.PI
            _RollerDiameter = SteadyRest.RollerDiameter
            _ArmLength = SteadyRest.ArmLength
            _ArmThickness = SteadyRest.ArmThickness
            _CenterDistance = SteadyRest.CenterDistance
            _HomePosX = SteadyRest.HomePositionX
            _HomePosY = SteadyRest.HomePositionY
            _HomePosZ = SteadyRest.HomePositionZ

            ' Only the first axis is read, since the collection is one-based. Without an axis, the
            ' label and travel limits keep their earlier values.
            If SteadyRest.CustomMachineAxes.Count > 0 Then
                CustomMachineAxis = SteadyRest.CustomMachineAxes.Item(1)
                _AxisLabel = CustomMachineAxis.Label
                _MinPos = CustomMachineAxis.LowerTravelLimit
                _MaxPos = CustomMachineAxis.UpperTravelLimit
            End If

            ' Every solid stored on the steady rest itself counts as a Default solid, and its name
            ' is kept as it stands.
            For Each CustomMachineSolid In SteadyRest.CustomMachineSolids
                SteadyRestSolid = _ReadSolid(CustomMachineSolid)
                SteadyRestSolid.Location = LocationDefault
                SteadyRestSolid.Name = CustomMachineSolid.Name
                Solids.Add(SteadyRestSolid.Name, SteadyRestSolid)
            Next

            ' Enclosure solids are matched by name prefix. For steady rest SR1, "SR1_Cover"
            ' matches, while "SR10_Cover" does not, because the underscore is part of the prefix.
            Prefix = _Name & "_"
            For Each CustomMachineSolid In LatheMachineSetup.LeftEnclosure.CustomMachineSolids
                If CustomMachineSolid.Name.StartsWith(Prefix) Then
                    SteadyRestSolid = _ReadSolid(CustomMachineSolid)
                    SteadyRestSolid.Location = LocationLeftEnclosure
                    ' The prefix is stripped, so "SR1_Cover" is kept as "Cover". Write adds the
                    ' prefix back, so a read followed by a write keeps the same name.
                    SteadyRestSolid.Name = CustomMachineSolid.Name.Substring(Prefix.Length)
                    Solids.Add(SteadyRestSolid.Name, SteadyRestSolid)
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new steady rest with its axis to the setup, and its enclosure solids to the left
    ''' enclosure.
    ''' </summary>
    Public Overrides Sub Write(ByRef LatheMachineSetup As Esprit.LatheMachineSetup)
        Dim CustomMachineAxis As Esprit.CustomMachineAxis
        Dim CustomMachineSolid As Esprit.CustomMachineSolid
        Dim SteadyRestSolid As SteadyRestSolid
        Dim SteadyRest As Esprit.SteadyRest
        Dim SteadyRests As Esprit.SteadyRests
        Try
            SteadyRests = LatheMachineSetup.SteadyRests
            SteadyRest = SteadyRests.Add()
            With SteadyRest
                ' The steady rest has already been added, so Count includes it. The third steady
                ' rest in the setup gets number 3.
                .Number = SteadyRests.Count
                .Type = EspritConstants.espSteadyRestType.espSteadyRestTypeIndependent
                .Name = Me._Name
                ' Degrees back to radians, the reverse of Read; for example, 90 becomes π/2.
                .OrientationAngle = _OrientAngle * Math.PI / 180
                .HomePositionX = _HomePosX
                .HomePositionY = _HomePosY
                .HomePositionZ = _HomePosZ
                .RollerDiameter = _RollerDiameter
                .ArmLength = _ArmLength
                .ArmThickness = _ArmThickness
                .CenterDistance = _CenterDistance
            End With

            ' The steady rest travels along the spindle axis (Z).
            CustomMachineAxis = SteadyRest.CustomMachineAxes.Add()
            With CustomMachineAxis
                .Label = _AxisLabel
                .Type = EspritConstants.espMachineAxisType.espLinear
                .Uz = 1
                .LowerTravelLimit = _MinPos
                .UpperTravelLimit = _MaxPos
            End With

            For Each SteadyRestSolid In Me.Solids.Values
                ' The stored location decides where the solid is written. This is the only place
                ' it is tested.
                If SteadyRestSolid.Location = LocationLeftEnclosure Then
                    CustomMachineSolid = LatheMachineSetup.LeftEnclosure.CustomMachineSolids.Add()
                    ' The enclosure is shared, so the steady rest's name is put in front of the
                    ' solid's name. This keeps solids of different steady rests apart, and Read
                    ' uses the same prefix to find them.
                    CustomMachineSolid.Name = _Name & "_" & SteadyRestSolid.Name
                    ' An enclosure solid is bound to no axis and is placed at the left spindle, so
                    ' it does not move with the steady rest.
                    CustomMachineSolid.DefaultAxis = False
                    CustomMachineSolid.SpindleLocation = EspritConstants.espSpindleLocationType.espSpindleLocLeft
                Else
                    CustomMachineSolid = SteadyRest.CustomMachineSolids.Add()
                    CustomMachineSolid.Name = SteadyRestSolid.Name
                    CustomMachineSolid.DefaultAxis = True
                    ' Default solids are attached to the axis just created, so they travel with it
                    ' along Z.
                    CustomMachineSolid.Axis = CustomMachineAxis
                End If
                With CustomMachineSolid
                    .EmbedFile = True
                    .Suppress = False
                    .Transparency = 0
                    ' The color is stored as an OLE color value. Read turns it back with CInt and
                    ' FromOle.
                    .Color = CUInt(ColorTranslator.ToOle(SteadyRestSolid.Color))
                    .StlFileName = SteadyRestSolid.FilePath
                End With
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Removes every solid of the setup's left enclosure, so the steady rests written after it
    ''' put theirs there again without doubles.
    ''' </summary>
    Public Shared Sub DeleteLeftEnclosure(ByVal LatheMachineSetup As Esprit.LatheMachineSetup)
        Dim CustomMachineSolids As Esprit.CustomMachineSolids
        Try
            CustomMachineSolids = LatheMachineSetup.LeftEnclosure.CustomMachineSolids
            ' Removal runs from the last index to the first. Removing from the front would shift
            ' the later items onto indices the loop has already passed.
            For Index As Integer = CustomMachineSolids.Count To 1 Step -1
                CustomMachineSolids.Remove(Index)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only the color and the STL path are filled in here. The caller sets Location and Name, which
    ''' depend on where the solid was found.
    ''' </summary>
    Private Function _ReadSolid(ByVal CustomMachineSolid As Esprit.CustomMachineSolid) As SteadyRestSolid
        _ReadSolid = New SteadyRestSolid
        _ReadSolid.Color = ColorTranslator.FromOle(CInt(CustomMachineSolid.Color))
        _ReadSolid.FilePath = CustomMachineSolid.StlFileName
    End Function
#End Region

End Class
