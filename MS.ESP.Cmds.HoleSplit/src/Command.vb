' Provides the hole-split command to ESPRIT: the overrides set its name, help text, screen tip,
' bitmap paths and when it is enabled. OnCommand opens the HoleSplit form over the ESPRIT
' application window. The form then calls the public methods to get a hole feature, highlight
' chosen points and split the feature. All of these work on the document held by the base class,
' and point numbers are positions in the feature counted from 1.
Imports System.IO


Imports MS.ESP.Templates
Imports MS.ESP.Utils
Imports MS.ESP.Utils.ESPRITUtilities

Imports MS.VB.Utils

Imports System.Windows.Forms

Public Class Command : Inherits ICommand
    Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
        MyBase.New(Connect, UserID)
    End Sub

    Protected Overrides Sub SetHelpString()
        _HelpString = My.Resources.Resources.TXT_HOLESPLIT_HELPSTRING
    End Sub
    Protected Overrides Sub SetLargeBitmapFileName()
        ' Bitmaps are looked for in the running assembly's folder, so the files must ship beside
        ' it.
        _LargeBitmapFileName = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        _LargeBitmapFileName = Path.Combine(_LargeBitmapFileName, "HoleSplit_32.bmp")
    End Sub
    Protected Overrides Sub SetName()
        _Name = My.Resources.Resources.TXT_HOLESPLIT_NAME
    End Sub
    Protected Overrides Sub SetScreenTip()
        _ScreenTip = My.Resources.Resources.TXT_HOLESPLIT_SCREENTIP
    End Sub
    Protected Overrides Sub SetSmallBitmapFileName()
        _SmallBitmapFileName = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        _SmallBitmapFileName = Path.Combine(_SmallBitmapFileName, "HoleSplit_16.bmp")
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
        Dim Win As New ESPRITWindow(CType(_Application, ESPRIT.IDualApplication).HWND)
        Dim HoleSplit As New HoleSplit
        HoleSplit.Initialize(Me)
        HoleSplit.Show(Win)
    End Sub

    Public Sub GetPreSelectedPTop(ByRef PTop As ESPRIT.FeaturePtop)
        Try
            Dim Obj As ESPRIT.GraphicObject
            Dim Group As ESPRIT.Group
            Group = CType(_Document, ESPRIT.IDualDocument).Group
            ' Only a single selected object is taken. With none or several, PTop is left as passed
            ' in, and the form then asks the user to pick one.
            If Group.Count <> 1 Then
                Exit Sub
            Else
                Obj = Group.Item(1)
            End If

            If Obj.GraphicObjectType <> EspritConstants.espGraphicObjectType.espPtopObject Then
                Exit Sub
            Else
                PTop = Obj
            End If

        Catch ex As Exception
        End Try
    End Sub

    Public Sub GetPTop(ByRef PTop As ESPRIT.FeaturePtop)
        Try

            PTop = CType(_Document, ESPRIT.IDualDocument).GetAnyElement(My.Resources.Resources.TXT_HOLESPLIT_PTOPSELECTION, EspritConstants.espGraphicObjectType.espPtopObject)
            ' A result named "Unknown" counts as no pick: PTop is cleared and the throw is caught
            ' below, so the caller gets Nothing.
            If PTop.TypeName = "Unknown" Then
                PTop = Nothing
                Throw New Exception
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub RefleshGroup(ByRef Ptop As ESPRIT.FeaturePtop, ByRef indexes As List(Of Integer))
        Try
            ' The group is emptied first, so it shows just the given points; an empty list leaves
            ' it empty.
            GroupUtilities.Clear(_Document)
            For i As Integer = 0 To indexes.Count - 1
                GroupUtilities.Add(_Document, Ptop.Item(indexes.Item(i)), False)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Divide(ByRef Ptop As ESPRIT.FeaturePtop, ByRef Indexes1 As List(Of Integer), ByRef Indexes2 As List(Of Integer))
        Dim TmpPtop As ESPRIT.FeaturePtop = Nothing

        Try
            ' The copy is made before any point is removed, so it starts with every point.
            ' Example: with five points, Indexes1 {1,2,4} and Indexes2 {3,5} leave the original
            ' with points 1, 2 and 4, and the copy with 3 and 5.
            FeaturePTopUtilities.Copy(_Document, Ptop, 0, 0, 0, TmpPtop)
            If (TmpPtop Is Nothing) Then
                Throw New Exception
            End If
            TmpPtop.Name = Ptop.Name
            RemoveUnnecessaryPoints(Ptop, Indexes1)
            RemoveUnnecessaryPoints(TmpPtop, Indexes2)
            GroupUtilities.Add(_Document, Ptop, True)
            GroupUtilities.Add(_Document, TmpPtop, False)

        Catch ex As Exception
            ' Errors go back to the form, which shows their message.
            Throw ex
        End Try
    End Sub

    Private Sub RemoveUnnecessaryPoints(ByRef Ptop As ESPRIT.FeaturePtop, ByRef Indexes As List(Of Integer))

        Try
            ' Removing from the last position down keeps the numbers of points not yet visited
            ' valid. Keeping {2,4} of five points removes 5, then 3, then 1.
            For i As Integer = Ptop.Count To 1 Step -1
                If Indexes.Contains(i) = False Then
                    Ptop.Remove(i)
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
