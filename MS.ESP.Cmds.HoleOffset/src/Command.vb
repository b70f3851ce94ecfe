' Runs an interactive hole-offset command: the add-in gets its name, help text, screen tip and
' bitmaps, and is enabled for mill and lathe but not without a document or during simulation.
' OnCommand repeats a cycle of clearing the group and having the user pick a PTop feature and then
' a reference element, adding each pick to the group. It then asks PTopOffsetStrategyFactory for a
' strategy for that PTop and offsets the PTop against the element. The cycle ends only when some
' step throws.
Imports System.Windows.Forms
Imports MS.ESP.Templates
Imports MS.ESP.Utils.ESPRITUtilities

Public Class Command
    Inherits ICommand

    ''' <summary>
    ''' Replaced on every pass of the OnCommand loop with the strategy built for the PTop just
    ''' picked.
    ''' </summary>
    Private _PTopOffsetStrategy As PTopOffsetStrategy

    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.TXT_HOLEOFFSET_HELPSTRING
    End Sub

    Protected Overrides Sub SetLargeBitmapFileName()
        ' The bitmap is looked up in the folder of the running assembly, so it must be deployed
        ' beside the DLL.
        _LargeBitmapFileName = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        _LargeBitmapFileName = IO.Path.Combine(_LargeBitmapFileName, "HoleOffset_32.bmp")
    End Sub

    Protected Overrides Sub SetName()
        _Name = My.Resources.TXT_HOLEOFFSET_NAME
    End Sub

    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.TXT_HOLEOFFSET_SCREENTIP
    End Sub

    Protected Overrides Sub SetSmallBitmapFileName()
        _SmallBitmapFileName = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        _SmallBitmapFileName = IO.Path.Combine(_SmallBitmapFileName, "HoleOffset_16.bmp")
    End Sub

    Protected Overrides Sub IsDisableWithoutDocument()
        _IsDisableWithoutDocument = True
    End Sub

    Protected Overrides Sub IsEnabledOnLatheMachining()
        _IsEnabledOnLatheMachining = True
    End Sub

    Protected Overrides Sub IsEnabledOnMillMachining()
        _IsEnabledOnMillMachining = True
    End Sub

    Protected Overrides Sub IsDisabledOnSimulation()
        _IsDisabledOnSimulation = True
    End Sub

    Protected Overrides Sub OnCommand()
        Dim PTop As Esprit.FeaturePtop = Nothing
        Dim GraphicObject As Esprit.GraphicObject = Nothing
        Try
            ' This loop has no exit condition, so an exception is the only way out of the command.
            Do
                ' Clearing first keeps picks from the previous pass out of this pass's group.
                GroupUtilities.Clear(_Document)

                _GetPTop(PTop)
                If PTop Is Nothing Then
                    ' An empty message makes the catch block return without showing anything.
                    Throw (New System.Exception(""))
                End If
                GroupUtilities.Add(_Document, PTop, True)

                _GetReferenceElement(GraphicObject)
                If GraphicObject Is Nothing Then
                    Throw (New System.Exception(""))
                End If
                GroupUtilities.Add(_Document, GraphicObject, True)

                _PTopOffsetStrategy = PTopOffsetStrategyFactory.Create(_Document, PTop)
                If (_PTopOffsetStrategy Is Nothing) Then
                    ' A non-empty message is shown to the user, and the command then ends.
                    Throw (New System.Exception(My.Resources.TXT_HOLEOFFSET_FAILEDTOCALCULATEOFFSETDISTANCE))
                End If
                _PTopOffsetStrategy.OffsetPtop(GraphicObject)
            Loop
        Catch ex As System.Exception
            If ex.Message <> "" Then
                System.Windows.Forms.MessageBox.Show(ex.Message, My.Resources.TXT_HOLEOFFSET_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Return
        Finally
        End Try
    End Sub

    Private Sub _GetPTop(ByRef PTop As Esprit.FeaturePtop)
        Try
            PTop = _Document.GetAnyElement(My.Resources.TXT_HOLEOFFSET_PTOPSELECTION, EspritConstants.espGraphicObjectType.espFeaturePtop)
            ' Picks reporting TypeName "Unknown" are rejected like any other selection error.
            If PTop.TypeName = "Unknown" Then
                Throw (New System.Exception())
            End If
        Catch ex As System.Exception
            ' Every failure becomes an empty-message exception, so OnCommand ends without a
            ' dialog.
            Throw (New System.Exception(""))
        End Try
    End Sub

    Private Sub _GetReferenceElement(ByRef GraphicObject As Esprit.GraphicObject)
        Dim GO(5) As EspritConstants.espGraphicObjectType

        Try
            ' Only surfaces, solids, edges, lines and arcs are offered as the reference element.
            GO(0) = EspritConstants.espGraphicObjectType.espSurface
            GO(1) = EspritConstants.espGraphicObjectType.espSolid
            GO(2) = EspritConstants.espGraphicObjectType.espEdge
            GO(3) = EspritConstants.espGraphicObjectType.espLine
            GO(4) = EspritConstants.espGraphicObjectType.espArc
            GraphicObject = _Document.GetAnyElement(My.Resources.TXT_HOLEOFFSET_ELEMENTSELECTION, GO)
            If GraphicObject.TypeName = "Unknown" Then
                Throw (New System.Exception())
            End If
        Catch ex As System.Exception
            Throw (New System.Exception(""))
        End Try
    End Sub

End Class
