' This command edits the steady rests of the active document's lathe machine setup. It keeps them
' in the SteadyRests dictionary, keyed by each rest's Name. They can be loaded from the document's
' lathe setup, or one at a time from an XML file, and they can be added, replaced or deleted by
' name. They are written back in an order the caller chooses. OnCommand passes this instance to a
' new SteadyRestUtility through Initialize. The Set and Is overrides supply the command's text,
' its bitmap paths and the flags that decide when it is available.
Imports MS.ESP.Templates
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports MS.VB.Utils.XMLUtilities

Public Class Command
    Inherits ICommand

    ''' <summary>
    ''' Parameter Constructor
    ''' </summary>
    ''' <param name="Connect"></param>
    ''' <param name="UserID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

    ''' <summary>
    ''' Name of the Function
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetName()
        _Name = My.Resources.TXT_STEADYRESTUTILITY_NAME
    End Sub

    ''' <summary>
    ''' Screen tip
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.TXT_STEADYRESTUTILITY_SCREENTIP
    End Sub

    ''' <summary>
    ''' HelpString
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.TXT_STEADYRESTUTILITY_HELPSTRING
    End Sub

    ''' <summary>
    ''' Small Bitmap
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetSmallBitmapFileName()
        ' Both bitmap paths point to the folder of the running assembly, so the .bmp files must
        ' sit beside the compiled library.
        _SmallBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        _SmallBitmapFileName = Path.Combine(_SmallBitmapFileName, "SteadyRestUtility_16.bmp")
    End Sub

    ''' <summary>
    ''' Large Bitmap
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetLargeBitmapFileName()
        _LargeBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        _LargeBitmapFileName = Path.Combine(_LargeBitmapFileName, "SteadyRestUtility_32.bmp")
    End Sub

    ''' <summary>
    ''' Disable flag without document
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisableWithoutDocument()
        _IsDisableWithoutDocument = True
    End Sub

    ''' <summary>
    ''' Enable flag lathe machining
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = True
    End Sub

    ''' <summary>
    ''' Enable flag mill machining
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsEnabledOnMillMachining()
        ' The command is enabled for lathe machining but not for mill machining.
        _IsEnabledOnMillMachining = False
    End Sub

    ''' <summary>
    ''' Disable flag simulation
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub

    ''' <summary>
    ''' Disable flag without the maker's Machine Setup (Esprit Machine with no knowledge of the maker's setup)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisabledWithoutZaldaNoMachineSetup()
        _IsDisabledWithoutZaldaNoMachineSetup = True
    End Sub

    ''' <summary>
    ''' Dictionary of steady rests
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property SteadyRests() As New Dictionary(Of String, ISteadyRest)

    ''' <summary>
    ''' Initialization
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnCommand()
        ' A new SteadyRestUtility is created on each invocation and receives this command through
        ' Initialize.
        With New SteadyRestUtility
            .Initialize(CType(Me, Command))
        End With
    End Sub

    ''' <summary>
    ''' Read settings from an XML file
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadXMLSteadyRest(ByVal FilePath As String, ByRef SteadyRest As ISteadyRest)

        Dim XMLDoc As New XmlDocument
        Dim ExtLower As String
        Dim Str As String

        Try
            ' A missing file and a non-.xml extension raise the same resource message. The
            ' extension check ignores case, so "Rest.XML" is accepted.
            If File.Exists(FilePath) = False Then
                Throw New Exception(My.Resources.TXT_MACHINESETUP_MESSAGE3)
            End If

            ExtLower = Path.GetExtension(FilePath).ToLower
            If Path.GetExtension(FilePath).ToLower <> ".xml" Then
                Throw New Exception(My.Resources.TXT_MACHINESETUP_MESSAGE3)
            End If

            Str = ""
            ' With no resolver, loading does not fetch external resources such as referenced DTDs.
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FilePath)
            XMLReadUtilities.GetInnerText(XMLDoc, "/SteadyRest/Parameters/Type", Str, False)


            ' The Type text picks the concrete class. The match is exact and case-sensitive, so
            ' "independent" or "OnTurret" falls to Case Else and throws.
            Select Case Str
                Case "Independent"
                    SteadyRest = New IndependentSteadyRest
                Case "On Turret"
                    SteadyRest = New OnTurretSteadyRest
                Case Else
                    Throw New Exception(My.Resources.TXT_MACHINESETUP_MESSAGE3)
            End Select

            ' The new instance then reads the rest of its settings from the same file.
            SteadyRest.ReadXML(FilePath)

        Catch ex As Exception
            ' On any failure, including one inside ReadXML, the ByRef argument is reset to Nothing
            ' before the rethrow, so the caller never receives a half-read object.
            SteadyRest = Nothing
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Read settings from ESPRIT
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadESPRITSteadyRests()

        Try
            ' The dictionary is emptied first. If the loop fails partway, it keeps only the rests
            ' read before the failure.
            SteadyRests.Clear()

            Dim LatheMachineSetup As Esprit.LatheMachineSetup = _Document.LatheMachineSetup
            Dim ESPRITSteadyRests As Esprit.SteadyRests = LatheMachineSetup.SteadyRests
            Dim ESPRITSteadyRest As Esprit.SteadyRest
            Dim SteadyRest As ISteadyRest

            For Each ESPRITSteadyRest In ESPRITSteadyRests

                Select Case ESPRITSteadyRest.Type
                    Case EspritConstants.espSteadyRestType.espSteadyRestTypeIndependent
                        SteadyRest = New IndependentSteadyRest
                    Case EspritConstants.espSteadyRestType.espSteadyRestTypeOnTurret
                        SteadyRest = New OnTurretSteadyRest
                    Case Else
                        Throw New Exception("Failed to read ESPRIT Steady Rest Object")
                End Select

                SteadyRest.Read(LatheMachineSetup, ESPRITSteadyRest)
                ' Add throws on a repeated Name, which ends the read with the dictionary partly
                ' filled.
                _SteadyRests.Add(SteadyRest.Name, SteadyRest)

            Next

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Write settings to ESPRIT
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteESPRITSteadyRests(ByRef Order As List(Of String))

        Try
            Dim LatheMachineSetup As Esprit.LatheMachineSetup = _Document.LatheMachineSetup
            Dim ESPRITSteadyRests As Esprit.SteadyRests = LatheMachineSetup.SteadyRests
            ' Items are removed by index from Count down to 1, so removing one never shifts an
            ' index still to be visited. With three rests, indexes 3, 2 and 1 are removed in turn.
            For Index As Integer = ESPRITSteadyRests.Count To 1 Step -1
                ESPRITSteadyRests.Remove(Index)
            Next

            ' The existing rests and the left enclosure are removed before the dictionary's
            ' contents are written, so the setup is rebuilt only from what is written below.
            IndependentSteadyRest.DeleteLeftEnclosure(LatheMachineSetup)

            Dim SteadyRest As ISteadyRest
            ' Only keys listed in Order are written, in list order. A key missing from the
            ' dictionary makes Item throw KeyNotFoundException after the setup's rests were
            ' already removed.
            For Each Key As String In Order
                SteadyRest = SteadyRests.Item(Key)
                SteadyRest.Write(LatheMachineSetup)
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub AddSteadyRest(ByRef SteadyRest As ISteadyRest)

        Try
            ' A rest whose Name already exists replaces the stored one; otherwise it is added.
            If _SteadyRests.ContainsKey(SteadyRest.Name) Then
                _SteadyRests.Item(SteadyRest.Name) = SteadyRest
            Else
                _SteadyRests.Add(SteadyRest.Name, SteadyRest)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub DeleteSteadyRest(ByVal Name As String)

        Try
            ' Removing a name that is not present returns False and raises no error.
            _SteadyRests.Remove(Name)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Sub Clear()
        ' Errors from any rest's Clear are skipped and the loop continues, so the dictionary is
        ' always emptied at the end.
        On Error Resume Next
        Dim SR As ISteadyRest

        For Each SR In _SteadyRests.Values
            SR.Clear()
        Next

        _SteadyRests.Clear()

    End Sub

End Class
