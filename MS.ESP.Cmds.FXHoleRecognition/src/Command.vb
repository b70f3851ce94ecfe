Option Explicit On

Imports MS.ESP.Cmds.FXHoleRecognition.My.Resources
Imports MS.ESP.Templates
Imports MS.ESP.Utils
Imports MS.ESP.Utils.ESPRITUtilities
Imports Esprit
Imports EspritConstants
Imports System.IO
Imports System.Reflection

''' <summary>
''' Command that recognizes hole features over every loaded CAD file and then assigns thread
''' properties to the features it created.
''' </summary>
Public Class Command
    Inherits ICommand

#Region " Description "
#End Region

#Region " Enumerations "
#End Region

#Region " Constants "
#End Region

#Region " Events "
#End Region

#Region " Class/Structure Variables "
#End Region

#Region " Properties "
#End Region

#Region " Methods "

    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

    ''' <summary>
    ''' Set the Command Name. This name will appear in the CommandPanel.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetName()
        _Name = TXT_FXHOLERECOGNITION_NAME
    End Sub

    ''' <summary>
    ''' Set the Command ScreenTip.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetScreenTip()
        _ScreenTip = TXT_FXHOLERECOGNITION_SCREENTIP
    End Sub

    ''' <summary>
    ''' Set the Command HelpString.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetHelpString()
        _HelpString = TXT_FXHOLERECOGNITION_HELPSTRING
    End Sub

    ''' <summary>
    ''' Set the Command SmallBitmap.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetSmallBitmapFileName()
        ' Bitmaps are looked up next to the add-in assembly, so both image files must be deployed
        ' in the same folder.
        _SmallBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        _SmallBitmapFileName = Path.Combine(_SmallBitmapFileName, "FXHoleRecognizer_16.bmp")
    End Sub

    ''' <summary>
    ''' Set the Command LargeBitmap.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SetLargeBitmapFileName()
        _LargeBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        _LargeBitmapFileName = Path.Combine(_LargeBitmapFileName, "FXHoleRecognizer_32.bmp")
    End Sub

    ''' <summary>
    ''' Determine if the Command should be disabled when there are no documents loaded or no OpenDocuments.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisableWithoutDocument()
        _IsDisableWithoutDocument = True
    End Sub

    ''' <summary>
    ''' Determine if this command should be enabled for Lathe machining.
    ''' </summary>
    ''' <remarks>Override this method and set to False if this command should be
    ''' disabled; the default is to Enable the command.</remarks>
    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = True
    End Sub

    ''' <summary>
    ''' Determine if this command should be enabled for Mill machining.
    ''' </summary>
    ''' <remarks>Override this method and set to False if this command should be
    ''' disabled; the default is to Enable the command.</remarks>
    Protected Overrides Sub IsEnabledOnMillMachining()
        _IsEnabledOnMillMachining = True
    End Sub

    ''' <summary>
    ''' Determine if the Command should be disabled during simulation.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub

    ''' <summary>
    ''' The Command Initialization method. All Command initialization code goes here.
    ''' </summary>
    ''' <remarks>This event happens every time the command is initialized, i.e. when
    ''' it is selected via the Commands menu or category bar, or via a shortcut that
    ''' has been assigned in the User Interface Customization dialog.</remarks>
    Protected Overrides Sub OnCommand()
        Dim allHoles As New FXHoleManager
        Dim recFeatureCount As Integer
        Dim targetHoles As New FXHoleManager
        Dim tMapping As New ThreadMapping.ThreadMapping

        Try
            ' The feature count taken before recognition marks where new features begin, because
            ' recognized features are appended after the existing ones.
            recFeatureCount = _Document.FeaturePtops.Count

            '전체 Cad feature를 읽어온다.
            _GetAllHoles(allHoles)

            'Seletion group을 확인하여, 선택한  face만 인식 옵션을 적용한다.
            _GetTargetHoles(targetHoles)

            '인식된 Hole 크기 제한 
            _SetRecognizedHoleSize()

            'Hole 인식
            _RecognizeHoles(allHoles, targetHoles)

            ' When the count did not grow, nothing was recognized, so the thread mapping step is
            ' skipped.
            If recFeatureCount >= _Document.FeaturePtops.Count Then Exit Try

            'cutomproperty 설정(Thread)
            tMapping.ReadXML()
            ' The collection is 1-based, so with 5 features before recognition the first new
            ' feature is item 6.
            tMapping.AddCustomProperties(_Document, recFeatureCount + 1, 0)

        Catch ex As Exception
            ' Exceptions with an empty message end the command silently; any other failure is
            ' shown to the user and not rethrown.
            If ex.Message <> "" Then
                MessageBox.Show(ex.Message, TXT_FXHOLERECOGNITION_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            'NOP
        End Try
    End Sub

    '3D View 상의 모든 cad feature를 가져온다.
    Private Sub _GetAllHoles(ByRef AllHoles As FXHoleManager)

        Dim cFile As CadFile
        Try
            '3D view에 삽입된 file 갯수만큼 반복
            For i As Integer = 1 To _Document.CadFiles.Count
                cFile = _Document.CadFiles.Item(i)

                AllHoles.SetCadFeatures(_Document, cFile.CadFeatures, Nothing)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '선택한 Face기준으로 cadFeature를 추출
    Private Sub _GetTargetHoles(ByRef TargetHoles As FXHoleManager)

        Dim cadFeature As CadFeatures
        Dim cadFile As CadFile
        ' A one-element array is reused because GetCadFeaturesFromFaces takes a face array; each
        ' selected face is looked up on its own.
        Dim face(0) As Object
        Dim selGrp As Group

        Try
            'Group에 모든 선택된 face가 담겨엉.
            selGrp = _Document.Group
            For i As Integer = 1 To selGrp.Count 'Selected Face 갯수만큼 for 문 실행
                'Selection group에서 face를 하나씩 담아온다.
                face(0) = selGrp.Item(i)

                'Selected Face 가 Cylinder 인지 확인
                If GeometryUtilities.GetSolidEntityType(face(0)) = EspritConstants.espSolidEntityType.espCylinder Then
                    'Selected File에 포함된 Face 인지 확인
                    For j As Integer = 1 To _Document.CadFiles.Count
                        cadFile = _Document.CadFiles.Item(j)

                        'Selected Face가 속한 Feature를 찾는다.
                        cadFeature = cadFile.CadFeatures.GetCadFeaturesFromFaces(face)
                        ' A face not found in this file gives Nothing or an empty result, and the
                        ' next file is tried.
                        If Not cadFeature Is Nothing AndAlso cadFeature.Count >= 1 Then
                            '찾으면 패턴피처 설정해주고
                            cadFeature.PropagatePatternFeatures(cadFile.CadFeatures)

                            'FXholemanager 에 Add
                            TargetHoles.SetCadFeatures(_Document, cadFeature, Nothing)
                        End If
                    Next j
                Else
                    'Do nothing
                End If
            Next i
        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    '인식된 hole의 size를 제한 
    Private Sub _SetRecognizedHoleSize()
        Try
            ' This changes the application's hole recognition configuration, not a local copy held
            ' by the command.
            Dim hCfg As ConfigurationHoleRecognition = _Application.Configuration.ConfigurationHoleRecognition

            '모든 hole을 인식하도록 size 조정
            If _Document.SystemUnit = espUnitType.espDocMillimeter Then
                hCfg.MaxDiameter = 100
                hCfg.MinDiameter = 0
            Else
                hCfg.MaxDiameter = 4
                hCfg.MinDiameter = 0
            End If
            hCfg = Nothing
        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    'hole feature 인식
    Private Sub _RecognizeHoles(ByRef AllHoles As FXHoleManager, _
                                ByRef TargetHoles As FXHoleManager)
        Try
            ' An empty target list means recognition runs on all holes instead of only the
            ' selected ones.
            If TargetHoles.FXCadFeatures.Count < 1 Then
                AllHoles.DoFeatureRecognition(_Document, Nothing)
            Else
                AllHoles.DoFeatureRecognition(_Document, TargetHoles)
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

End Class
