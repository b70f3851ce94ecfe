' Checks one .est template file. It first checks the file-name pattern and then opens the file in
' the shared Esprit application. On the opened document it compares the unit with the file name,
' runs a MachineSetupChecker on the same path, compares five configuration colours with fixed
' values and inspects two KBM custom properties. _TemplateOpened carries the open result to
' DoCheck, and every later step reads whatever document the application now holds.
' TemplatesFolderChecker creates one instance for each template, so templates are opened one after
' another in the same application.
Option Strict Off

Imports System.IO

Public Class TemplateChecker
    Inherits IChecker

    ''' <summary>
    ''' _OpenFile sets this flag, and DoCheck reads it to stop before any step that needs the opened
    ''' document.
    ''' </summary>
    Private _TemplateOpened As Boolean = False

#Region " Constructor "

    Public Sub New(ByRef Application As Esprit.Application, ByRef LogManager As LogManager, ByVal TargetPath As String, Optional ByVal CheckType As CheckTypes = CheckTypes.Unknown, Optional ByVal PackageName As String = "")
        MyBase.New(Application, LogManager, TargetPath, CheckType, , PackageName)
        _FolderName = "Templates"
        ' The extension is kept, so the Contains tests below see the whole name, for example
        ' E1A_Metric.est.
        _TargetName = Path.GetFileName(TargetPath)
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' _OpenFile must come before the checks that read _Application.Document or Configuration. If
    ''' opening fails, those checks are skipped. _CheckColors has no handler, so an exception there
    ''' skips the rest and leaves DoCheck.
    ''' </summary>
    Public Overrides Sub DoCheck()
        ' This check needs no open document, so it logs its result even when opening fails later.
        _CheckFileNameFormat()
        _OpenFile()
        If _TemplateOpened = False Then
            Exit Sub
        End If
        _CheckUnit()
        _CheckMachineSetup()
        _CheckColors()
        _CheckKBMSettings()
    End Sub

    Private Sub _CheckFileNameFormat()
        ' Left and Mid are 1-based and return shorter strings instead of throwing. Example:
        ' E1A_x.est gives "E1" and "_" and passes, while E12x.est fails because its fourth
        ' character is x. The third character is never tested.
        If (Left(_TargetName, 2) <> "E1") Or (Mid(_TargetName, 4, 1) <> "_") Then
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check file name format.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "File name should be E1*_***.", DateAndTime.Now)
        Else
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check file name format.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "File name format is correct.", DateAndTime.Now)
        End If
    End Sub

    Private Sub _OpenFile()
        Try
            ' Before the template is opened, the current document is marked Saved and
            ' ShowTemplateDialog is switched off. Both settings stay on the shared application
            ' after this check finishes.
            If _Application.Document Is Nothing = False Then
                _Application.Document.Saved = True
            End If
            _Application.Configuration.ShowTemplateDialog = False
            _Application.Open(_TargetPath)
            ' The flag is set only after Open returns, so an exception from any earlier line
            ' leaves it False and logs the Warning below.
            _TemplateOpened = True
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check reading template.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Template is readable.", DateAndTime.Now)
        Catch ex As Exception
            _TemplateOpened = False
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check reading template.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Failed to read the template.", DateAndTime.Now)
        End Try
    End Sub

    Private Sub _CheckUnit()
        Try
            ' The check passes only for Inch in the name with an inch document, or Metric with a
            ' millimetre document. A name with neither word is a Warning. Contains is
            ' case-sensitive, so "inch" does not match. And and Or evaluate both sides, so a
            ' Nothing document throws, and the catch swallows it without logging anything.
            If ((_TargetName.Contains("Inch") = True) And (_Application.Document.SystemUnit = EspritConstants.espUnitType.espUnitInch)) Or ((_TargetName.Contains("Metric") = True) And (_Application.Document.SystemUnit = EspritConstants.espUnitType.espUnitMilliMeter)) Then
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check template unit.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Template Unit is same as template file name.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check template unit.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Warning, "Template Unit is different from template file name.", DateAndTime.Now)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub _CheckMachineSetup()
        Try
            ' Exceptions from the nested check are swallowed, so the colour and KBM checks still
            ' run.
            Dim MachineSetupChecker As New MachineSetupChecker(_Application, _LogManager, _TargetPath, _CheckType, _PackageName)
            MachineSetupChecker.DoCheck()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub _CheckColors()
        ' Each colour is read from _Application.Configuration and compared as an integer with a
        ' fixed value. Any difference logs a Caution, and each of the five colours logs its own
        ' record.
        With _Application.Configuration
            If .ConfigurationBackground.Color = 13148295 Then
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check Background color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Background color is correct.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check Background color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "Background color is not correct.", DateAndTime.Now)
            End If

            If .ConfigurationFeatureChains.Color = 16711680 Then
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check FeatureChains color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "FeatureChains color is correct.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check FeatureChains color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "FeatureChains color is not correct.", DateAndTime.Now)
            End If

            If .ConfigurationFeaturePtops.Color = 16711680 Then
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check FeaturePtops color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "FeaturePtops color is correct.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check FeaturePtops color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "FeaturePtops color is not correct.", DateAndTime.Now)
            End If

            If .ConfigurationGroupItems.Color = 16777215 Then
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check GroupItems color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "GroupItems color is correct.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check GroupItems color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "GroupItems color is not correct.", DateAndTime.Now)
            End If

            If .ConfigurationLines.Color = 0 Then
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check Lines color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "Lines color is correct.", DateAndTime.Now)
            Else
                _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check Lines color.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, "Lines color is not correct.", DateAndTime.Now)
            End If
        End With
    End Sub

    Private Sub _CheckKBMSettings()
        ' Properties is fetched outside both Try blocks, so a failure here leaves DoCheck without
        ' logging either KBM check.
        Dim Properties As EspritProperties.CustomProperties = _Application.Document.CustomProperties

        ' The property is read inside the Try. A missing property is therefore logged as a
        ' failed check.
        ' Rules are tested in order, and only the first failing rule's message is logged.
        ' Machining types other than Milling and TurnMill have no type rule. A TurnMill part must
        ' contain "MillTurn", not "TurnMill".
        Try
            Dim PartName As String = Properties("KBM_PartName").Value
            If PartName.Contains("ZaldaNo") = False Then
                Throw New Exception("KBM_PartName is not correct.")
            End If
            ' Example: for E1A_Inch.est with a PartName of "ZaldaNo Metric", the first rule passes
            ' and this one throws, so the log reads "Unit of KBM_PartName is not correct.". A
            ' target name containing both Inch and Metric needs both words in PartName.
            If (_TargetName.Contains("Inch") = True) And (PartName.Contains("Inch") = False) Then
                Throw New Exception("Unit of KBM_PartName is not correct.")
            End If
            If (_TargetName.Contains("Metric") = True) And (PartName.Contains("Metric") = False) Then
                Throw New Exception("Unit of KBM_PartName is not correct.")
            End If
            If (_Application.Document.MachiningType = EspritConstants.espMachiningType.espMachiningTypeMilling) And (PartName.Contains("Milling") = False) Then
                Throw New Exception("Machine type of KBM_PartName is not correct.")
            End If
            If (_Application.Document.MachiningType = EspritConstants.espMachiningType.espMachiningTypeTurnMill) And (PartName.Contains("MillTurn") = False) Then
                Throw New Exception("Machine type of KBM_PartName is not correct.")
            End If
            ' This line is reached only when no rule threw. The catch logs ex.Message, so the
            ' texts thrown above become the Caution messages, and a failed property read logs that
            ' exception's own message.
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check KBM_PartName.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "KBM_PartName is correct.", DateAndTime.Now)
        Catch ex As Exception
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check KBM_PartName.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, ex.Message, DateAndTime.Now)
        End Try

        ' This is read inside the Try, like KBM_PartName. The KBM_PartName result has already
        ' been logged before this read.
        Try
            ' Only the ZaldaNo substring is required here; unit and machining type are not
            ' checked.
            Dim StandardName As String = Properties("KBM_StandardName").Value
            If StandardName.Contains("ZaldaNo") = False Then
                Throw New Exception("KBM_StandardName is not correct.")
            End If
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check KBM_StandardName.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Information, "KBM_StandardName is correct.", DateAndTime.Now)
        Catch ex As Exception
            _LogManager.Add(_PackageName, _FolderName, _TargetName, "Check KBM_StandardName.", MS.ESP.Cmds.MachineDataChecker.LogRecord.MessageTypes.Caution, ex.Message, DateAndTime.Now)
        End Try

    End Sub

#End Region

End Class
