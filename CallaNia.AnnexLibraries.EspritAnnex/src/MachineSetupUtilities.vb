' Shared helpers over the Esprit object model for working with a document's machine setup. They
' choose the setup that matches the document's machining mode; find axes, solids, spindles,
' stations and turrets; copy and set custom machine axis and solid fields; and save a setup to
' disk. The Try helpers report a missing object, an out-of-range index or a caught exception as
' False rather than throwing, and hand found objects back through ByRef parameters.
' CopyAxisSettings and CopySolidSettings route every field they read through SetCustomMachineAxis
' and SetCustomMachineSolid, so those setters decide which fields get copied.
Imports EspritConstants
Imports EspritProperties

Public Class MachineSetupUtilities

    ''' <summary>
    ''' Signature of an open routine that takes a file path. TryOpenMachineSetup invokes one and
    ''' turns any exception into False.
    ''' </summary>
    Private Delegate Sub OpenMachineSetupDelegate(fileName As String)

#Region " Methods "

    ''' <summary>
    ''' Picks the custom properties from the document's MachiningMode. Lathe mode uses the lathe
    ''' setup, while mill, mill-turn and wire EDM modes all share the mill setup.
    ''' </summary>
    Public Shared Function ActiveMachineSetupProperties(document As Esprit.Document) As EspritProperties.CustomProperties
        With document
            Select Case .MachiningMode
                Case espMachiningMode.espLatheMachining
                    Return .LatheMachineSetup.CustomProperties
                Case espMachiningMode.espMillMachining, espMachiningMode.espMillTurnMachining, espMachiningMode.espWEDM
                    Return .MillMachineSetup.CustomProperties
                Case espMachiningMode.espEDM
                    Return Nothing
                Case Else
                    Return .EDM_MachineSetup.CustomProperties
            End Select
        End With
    End Function

    ''' <summary>
    ''' Makes the same selection as the overload above and also reports the property path of the
    ''' returned collection through fullyQualifiedName, for example
    ''' "MillMachineSetup.CustomProperties" in mill-turn mode. In the branch that returns Nothing,
    ''' fullyQualifiedName keeps whatever value the caller passed in.
    ''' </summary>
    Public Shared Function ActiveMachineSetupProperties(document As Esprit.Document, ByRef fullyQualifiedName As String) As EspritProperties.CustomProperties
        With document
            Select Case .MachiningMode
                Case espMachiningMode.espLatheMachining
                    fullyQualifiedName = "LatheMachineSetup.CustomProperties"
                    Return .LatheMachineSetup.CustomProperties
                Case espMachiningMode.espMillMachining, espMachiningMode.espMillTurnMachining, espMachiningMode.espWEDM
                    fullyQualifiedName = "MillMachineSetup.CustomProperties"
                    Return .MillMachineSetup.CustomProperties
                Case espMachiningMode.espEDM
                    Return Nothing
                Case Else
                    fullyQualifiedName = "EDM_MachineSetup.CustomProperties"
                    Return .EDM_MachineSetup.CustomProperties
            End Select
        End With
    End Function

    ''' <summary>
    ''' Returns the NC outputs of the setup chosen by the same MachiningMode mapping as
    ''' ActiveMachineSetupProperties.
    ''' </summary>
    Public Shared Function ActiveNCOutputs(document As Esprit.Document) As Esprit.NCOutputs
        With document
            Select Case .MachiningMode
                Case espMachiningMode.espLatheMachining
                    Return .LatheMachineSetup.NCOutputs
                Case espMachiningMode.espMillMachining, espMachiningMode.espMillTurnMachining, espMachiningMode.espWEDM
                    Return .MillMachineSetup.NCOutputs
                Case espMachiningMode.espEDM
                    Return Nothing
                Case Else
                    Return .EDM_MachineSetup.NCOutputs
            End Select
        End With
    End Function

    Public Shared Sub CopyAxisSettings(fromAxis As Esprit.CustomMachineAxis, toAxis As Esprit.CustomMachineAxis)
        With fromAxis
            ' Label, type, direction vector, position and both travel limits are passed to
            ' SetCustomMachineAxis, so toAxis ends up matching fromAxis in exactly the fields that
            ' setter assigns.
            SetCustomMachineAxis(toAxis, .Label, .Type, .Ux, .Uy, .Uz, .X, .Y, .Z, .LowerTravelLimit, .UpperTravelLimit)
        End With
    End Sub

    Public Shared Sub CopySolidSettings(fromSolid As Esprit.CustomMachineSolid, toSolid As Esprit.CustomMachineSolid)
        With fromSolid
            ' SpindleLocation is read through GetSpindleLocation rather than directly. A solid
            ' whose location read throws a COMException is then copied with the spindle-center
            ' value instead of aborting the copy.
            SetCustomMachineSolid(toSolid, .Name, .StlFileName, .Color, .DefaultAxis, .EmbedFile, .IgnoreCollisions, GetSpindleLocation(fromSolid), .Suppress, .Transparency)
        End With
    End Sub

    '*****************************************************************
    ' GetMachineSetupsFolder
    '
    ' Get the folder to which machine setups are saved
    '*****************************************************************
    Public Shared Function GetMachineSetupsFolder(application As Esprit.Application) As String
        Return application.Configuration.GetFileDirectory(espFileType.espMachineSetup)
    End Function

    ''' <summary>
    ''' Falls back to espSpindleSpindleCenter, the same default SetCustomMachineSolid uses, when
    ''' reading the property raises a COMException. Other exception types still propagate.
    ''' </summary>
    Public Shared Function GetSpindleLocation(fromSolid As Esprit.CustomMachineSolid) As espSpindleLocationType
        Try
            Return fromSolid.SpindleLocation
        Catch comException As System.Runtime.InteropServices.COMException
            Return espSpindleLocationType.espSpindleSpindleCenter
        End Try
    End Function

    ''' <summary>
    ''' This is a thin wrapper that differs from HasAxisByTypeAndVector only in making returnAxis
    ''' optional, so callers that need just the Boolean can omit it.
    ''' </summary>
    Public Shared Function HasAxis(axes As Esprit.CustomMachineAxes, axisType As EspritConstants.espMachineAxisType, ux As Double, uy As Double, uz As Double, Optional ByRef returnAxis As Esprit.CustomMachineAxis = Nothing) As Boolean
        Return HasAxisByTypeAndVector(axes, axisType, ux, uy, uz, returnAxis)
    End Function

    Public Shared Function HasAxisByTypeAndVector(axes As Esprit.CustomMachineAxes, axisType As EspritConstants.espMachineAxisType, ux As Double, uy As Double, uz As Double, ByRef returnAxis As Esprit.CustomMachineAxis) As Boolean
        ' The loop variable is the ByRef parameter itself, so on a match the caller receives the
        ' matching axis. An axis matches when its Type is equal and each of Ux, Uy and Uz equals
        ' the requested component within SystemToleranceProvider's tolerance. For example, 0, 0,
        ' 0.9999999 matches 0, 0, 1 only if that difference lies inside the tolerance.
        For Each returnAxis In axes
            With returnAxis
                If .Type = axisType Then
                    If SystemToleranceProvider.EqualWithinTolerance(.Ux, ux) Then
                        If SystemToleranceProvider.EqualWithinTolerance(.Uy, uy) Then
                            If SystemToleranceProvider.EqualWithinTolerance(.Uz, uz) Then
                                Return True
                            End If
                        End If
                    End If
                End If
            End With
        Next
    End Function

    Public Shared Function HasLinearAxis(axes As Esprit.CustomMachineAxes, ux As Double, uy As Double, uz As Double, Optional ByRef returnAxis As Esprit.CustomMachineAxis = Nothing) As Boolean
        ' The plain linear type is searched first, and AndAlso runs the espLinearMI search only
        ' when that fails. An espLinear axis therefore wins when both types share the vector, and
        ' returnAxis comes from whichever search succeeded.
        If Not HasAxis(axes, EspritConstants.espMachineAxisType.espLinear, ux, uy, uz, returnAxis) _
            AndAlso Not HasAxis(axes, EspritConstants.espMachineAxisType.espLinearMI, ux, uy, uz, returnAxis) Then
            Return False
        End If
        Return True
    End Function

    Public Shared Function HasRotaryAxis(axes As Esprit.CustomMachineAxes, ux As Double, uy As Double, uz As Double, Optional ByRef returnAxis As Esprit.CustomMachineAxis = Nothing) As Boolean
        ' Uses the same two-step search as HasLinearAxis, with espRotational checked before
        ' espGeneralRotational.
        If Not HasAxis(axes, EspritConstants.espMachineAxisType.espRotational, ux, uy, uz, returnAxis) _
            AndAlso Not HasAxis(axes, EspritConstants.espMachineAxisType.espGeneralRotational, ux, uy, uz, returnAxis) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Solids are matched to the axis by Label rather than by object identity, and solids with no
    ''' axis are skipped. The collection is walked by one-based index from 1 to Count, so two axes
    ''' sharing a label are treated as the same axis.
    ''' </summary>
    Public Shared Function HasSolidOnAxis(solids As Esprit.CustomMachineSolids, onAxis As Esprit.CustomMachineAxis, ByRef returnSolid As Esprit.CustomMachineSolid) As Boolean
        With solids
            For index As Integer = 1 To .Count
                returnSolid = .Item(index)
                With returnSolid
                    If Not .Axis Is Nothing Then
                        If .Axis.Label = onAxis.Label Then
                            Return True
                        End If
                    End If
                End With
            Next
        End With
        ' Clearing returnSolid here keeps the last inspected solid from reaching the caller on a
        ' miss.
        returnSolid = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Walks the spindles by one-based index, using the ByRef returnSpindleID as the loop counter.
    ''' A True result therefore leaves it at the index of the first sub-spindle.
    ''' </summary>
    Public Shared Function HasSubSpindle(spindles As Esprit.Spindles, ByRef returnSpindleID As Integer) As Boolean
        With spindles
            For returnSpindleID = 1 To .Count
                With .Item(returnSpindleID)
                    If .Type = espSpindleType.espSubSpindle Then
                        Return True
                    End If
                End With
            Next
        End With
    End Function

    ''' <summary>
    ''' Works like HasSubSpindle but looks for a turret-mounted spindle. On a match, returnSpindleID
    ''' holds its index and returnTurret receives that spindle's Turret.
    ''' </summary>
    Public Shared Function HasTurretMountedSpindle(spindles As Esprit.Spindles, ByRef returnSpindleID As Integer, Optional ByRef returnTurret As Esprit.Turret = Nothing) As Boolean
        With spindles
            For returnSpindleID = 1 To .Count
                With .Item(returnSpindleID)
                    If .Type = espSpindleType.espTurretMountedSpindle Then
                        returnTurret = .Turret
                        Return True
                    End If
                End With
            Next
        End With
    End Function

    ''' <summary>
    ''' Assigns every axis field from the arguments. Omitted position and travel-limit arguments
    ''' become 0, so calling without them resets those values on an existing axis rather than
    ''' leaving them untouched.
    ''' </summary>
    Public Shared Sub SetCustomMachineAxis(customMachineAxis As Esprit.CustomMachineAxis, label As String, axisType As EspritConstants.espMachineAxisType, ux As Double, uy As Double, uz As Double, Optional X As Double = 0, Optional Y As Double = 0, Optional Z As Double = 0, Optional lowerTravelLimit As Double = 0, Optional upperTravelLimit As Double = 0)
        With customMachineAxis
            .Label = label
            .LowerTravelLimit = lowerTravelLimit
            .Type = axisType
            .UpperTravelLimit = upperTravelLimit
            .Ux = ux
            .Uy = uy
            .Uz = uz
            .X = X
            .Y = Y
            .Z = Z
        End With
    End Sub

    ''' <summary>
    ''' Assigns all nine solid fields, and omitted arguments take the defaults shown, notably
    ''' embedFile True and the spindle-center location. These defaults overwrite whatever the solid
    ''' held before.
    ''' </summary>
    Public Shared Sub SetCustomMachineSolid(customMachineSolid As Esprit.CustomMachineSolid, name As String, stlFileName As String, color As UInteger, Optional defaultAxis As Boolean = False, Optional embedFile As Boolean = True, Optional ignoreCollisions As Boolean = False, Optional spindleLocation As EspritConstants.espSpindleLocationType = EspritConstants.espSpindleLocationType.espSpindleSpindleCenter, Optional suppress As Boolean = False, Optional transparency As Integer = 0)
        With customMachineSolid
            .Color = color
            .DefaultAxis = defaultAxis
            .IgnoreCollisions = ignoreCollisions
            .Name = name
            .SpindleLocation = spindleLocation
            .StlFileName = stlFileName
            .EmbedFile = embedFile
            .Suppress = suppress
            .Transparency = transparency
        End With
    End Sub

    ''' <summary>
    ''' Returns the first axis whose Label equals axisLabel. A Nothing collection returns False
    ''' without any COM access, and a COMException during enumeration is also reported as False.
    ''' </summary>
    Public Shared Function TryGetAxis(customMachineAxes As Esprit.CustomMachineAxes, axisLabel As String, Optional ByRef returnAxis As Esprit.CustomMachineAxis = Nothing) As Boolean
        returnAxis = Nothing
        If customMachineAxes Is Nothing Then
            Return False
        End If
        Try
            For Each returnAxis In customMachineAxes
                If returnAxis.Label = axisLabel Then
                    Return True
                End If
            Next
        Catch comException As System.Runtime.InteropServices.COMException
            Return False
        End Try
        ' After a full loop with no match, the loop variable would still hold the last axis
        ' enumerated, so it is cleared here.
        returnAxis = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Reads the solid's Axis, treating a COMException from the property the same as an unassigned
    ''' axis: both give False.
    ''' </summary>
    Public Shared Function TryGetAxis(customMachineSolid As Esprit.CustomMachineSolid, Optional ByRef returnAxis As Esprit.CustomMachineAxis = Nothing) As Boolean
        returnAxis = Nothing
        Try
            returnAxis = customMachineSolid.Axis
        Catch comException As System.Runtime.InteropServices.COMException
            Return False
        End Try
        Return (Not (returnAxis Is Nothing))
    End Function

    ''' <summary>
    ''' Unlike the other getters here, this catches every exception type, not only COMException. Any
    ''' failure reading CastingFeature yields False with returnCastingFeature left as Nothing.
    ''' </summary>
    Public Shared Function TryGetCastingFeature(latheMachineSetup As Esprit.LatheMachineSetup, ByRef returnCastingFeature As Esprit.FeatureChain) As Boolean
        returnCastingFeature = Nothing
        Try
            returnCastingFeature = latheMachineSetup.CastingFeature
        Catch
            Return False
        End Try
        Return (Not (returnCastingFeature Is Nothing))
    End Function

    '*****************************************************************
    ' TryGetSpindle
    '
    ' Get a spindle object given its spindle number
    '*****************************************************************
    Public Shared Function TryGetSpindle(latheMachineSetup As Esprit.LatheMachineSetup, spindleId As Integer, ByRef returnSpindle As Esprit.Spindle) As Boolean
        With latheMachineSetup.Spindles
            ' The If operator evaluates only the chosen branch, so .Item is never called with an
            ' out-of-range id. For example, with 2 spindles a spindleId of 3 or 0 gives Nothing
            ' and False, while 2 returns the second spindle.
            returnSpindle = If((spindleId > 0 AndAlso spindleId <= .Count), .Item(spindleId), Nothing)
            Return (Not (returnSpindle Is Nothing))
        End With
    End Function

    ''' <summary>
    ''' On failure the ByRef value is not reset, so callers should test the Boolean before using it.
    ''' </summary>
    Public Shared Function TryGetSpindleLocation(customMachineSolid As Esprit.CustomMachineSolid, Optional ByRef returnSpindleLocation As EspritConstants.espSpindleLocationType = espSpindleLocationType.espSpindleSpindleCenter) As Boolean
        Try
            returnSpindleLocation = customMachineSolid.SpindleLocation
            Return True
        Catch comException As System.Runtime.InteropServices.COMException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the location and then reads it back, returning True only if the solid reports the
    ''' value just set. A COMException from either the write or the read gives False.
    ''' </summary>
    Public Shared Function TrySetSpindleLocation(customMachineSolid As Esprit.CustomMachineSolid, spindleLocation As espSpindleLocationType) As Boolean
        Try
            With customMachineSolid
                .SpindleLocation = spindleLocation
                Return (.SpindleLocation = spindleLocation)
            End With
        Catch comException As System.Runtime.InteropServices.COMException
            Return False
        End Try
    End Function

    Public Shared Function TryGetStation(stations As Esprit.Stations, stationNumber As Integer, Optional ByRef returnStation As Esprit.Station = Nothing) As Boolean
        returnStation = Nothing
        If stations Is Nothing Then
            Return False
        End If
        ' Bounds are checked before calling Item, and station numbers are one-based. With 4
        ' stations, only 1 through 4 reach the COM call.
        If stationNumber > stations.Count OrElse stationNumber < 1 Then
            Return False
        End If
        Try
            returnStation = stations.Item(stationNumber)
        Catch comException As System.Runtime.InteropServices.COMException
            Return False
        End Try
        Return (Not (returnStation Is Nothing))
    End Function

    ''' <summary>
    ''' Reads the station the solid is attached to. A COMException and an unassigned station both
    ''' give False.
    ''' </summary>
    Public Shared Function TryGetStation(customMachineSolid As Esprit.CustomMachineSolid, Optional ByRef returnStation As Esprit.Station = Nothing) As Boolean
        returnStation = Nothing
        Try
            returnStation = customMachineSolid.Station
        Catch comException As System.Runtime.InteropServices.COMException
            Return False
        End Try
        Return (Not (returnStation Is Nothing))
    End Function

    '*****************************************************************
    ' TryGetTurret
    '
    ' Get a turret object given its turret number
    '*****************************************************************
    Public Shared Function TryGetTurret(latheMachineSetup As Esprit.LatheMachineSetup, TurretId As Integer, ByRef returnTurret As Esprit.Turret) As Boolean
        With latheMachineSetup.Turrets
            ' Applies the same one-based range guard as TryGetSpindle to the setup's Turrets
            ' collection.
            returnTurret = If((TurretId > 0 AndAlso TurretId <= .Count), .Item(TurretId), Nothing)
            Return (Not (returnTurret Is Nothing))
        End With
    End Function

    ''' <summary>
    ''' Invokes the supplied open routine and reports success as the absence of any exception,
    ''' whatever its type.
    ''' </summary>
    Private Shared Function TryOpenMachineSetup(openDelegate As OpenMachineSetupDelegate, fileName As String) As Boolean
        Try
            openDelegate.Invoke(fileName)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves the setup chosen by machiningType, or by the document's own MachiningType when none is
    ''' passed. Success is judged from the file's last-write time, captured before saving and
    ''' required to be strictly later afterward. If the file did not exist beforehand,
    ''' GetLastWriteTime returns an early default time, so a newly created file counts as saved. A
    ''' machining type outside the three cases saves nothing and gives False.
    ''' </summary>
    Public Shared Function TrySaveMachineSetup(document As Esprit.Document, fileName As String, Optional machiningType As espMachiningType? = Nothing) As Boolean
        With document
            If Not machiningType.HasValue Then
                machiningType = .MachiningType
            End If
            Dim lastWriteTime As DateTime = IO.File.GetLastWriteTime(fileName)
            'save
            Try
                Select Case machiningType.Value
                    Case EspritConstants.espMachiningType.espMillType
                        .MillMachineSetup.Save(fileName)
                    Case EspritConstants.espMachiningType.espLatheType
                        .LatheMachineSetup.Save(fileName)
                    Case EspritConstants.espMachiningType.espEDMType
                        .EDM_MachineSetup.Save(fileName)
                End Select
            Catch comException As System.Runtime.InteropServices.COMException
                Return False
            End Try
            'see if the write time changed
            Return IO.File.GetLastWriteTime(fileName) > lastWriteTime
        End With
    End Function

#End Region

End Class
