' Defines a host command, offered during lathe and mill machining but not without a document or
' during simulation, that opens the ToolModelSetting dialog modally and hands it this command.
' ReadESPRIT builds a machine model from the active document into _Machine. WriteESPRIT and Clear
' act on that model, so ReadESPRIT has to run before either of them.
Imports System.Drawing
Imports System.IO
Imports System.Reflection

Imports EspritConstants

Imports MS.ESP.Templates
Imports MS.ESP.Utils.ExMachineDefinition
Imports MS.ESP.Utils.PathUtilities

Public Class Command
    Inherits ICommand
#Region "Variable"
    ''' <summary>
    ''' Stays Nothing until ReadESPRIT runs; the Machine property, WriteESPRIT and Clear all read
    ''' this field.
    ''' </summary>
    Protected _Machine As IMachine
#End Region

#Region "Constructor"

    Public Sub New(ByRef connect As IConnect, ByVal UserID As Integer)
        MyBase.New(connect, UserID)
    End Sub
#End Region

#Region "Property Setting"
    Protected Overrides Sub SetName()
        _Name = My.Resources.TXT_TOOLMODELEXCHANGER_NAME
    End Sub

    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.TXT_TOOLMODELEXCHANGER_SCREENTIP
    End Sub

    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.TXT_TOOLMODELEXCHANGER_HELPSTRING
    End Sub

    ''' <summary>
    ''' The bitmap path is resolved beside the executing assembly, so the .bmp files must be
    ''' deployed in the same folder as the DLL.
    ''' </summary>
    Protected Overrides Sub SetLargeBitmapFileName()
        _LargeBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        _LargeBitmapFileName = Path.Combine(_LargeBitmapFileName, "ToolModelExchanger_32.bmp")
    End Sub

    Protected Overrides Sub SetSmallBitmapFileName()
        _SmallBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        _SmallBitmapFileName = Path.Combine(_SmallBitmapFileName, "ToolModelExchanger_16.bmp")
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
#End Region

#Region "Property"
    Public ReadOnly Property Machine As IMachine
        Get
            Return _Machine
        End Get
    End Property
#End Region

#Region "Function"
    ''' <summary>
    ''' Initialize gives the dialog this command before ShowDialog blocks, and the With block keeps
    ''' no other reference to the dialog.
    ''' </summary>
    Protected Overrides Sub OnCommand()
        With New ToolModelSetting
            .Initialize(Me)
            .ShowDialog()
        End With
    End Sub

    Public Sub ReadESPRIT()
        _Machine = IMachine.Create(_Document)
    End Sub

    Public Sub WriteESPRIT()
        ' Fails with a NullReferenceException if ReadESPRIT has not yet set _Machine.
        _Machine.Write(_Document)
    End Sub

    Public Sub Clear()
        ' On Error Resume Next hides any failure, including a call made before ReadESPRIT when
        ' _Machine is still Nothing.
        On Error Resume Next
        _Machine.Clear()

    End Sub
#End Region

End Class
