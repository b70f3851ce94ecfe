Imports System.Xml
Imports MS.VB.Utils.XMLUtilities

Namespace MS.ESP.Cmds.RotaryTableUtility

''' <summary>
''' A rotary table as its XML file gives it: where it stands on the machine and its axes, each with
''' the solids it carries. Add puts it into the custom table of the mill machine setup: each solid is
''' merged, moved to the table's place and saved as an STL (Solid.Offset), then added as "RT_" +
''' its name on its axis (Solid.Add).
''' </summary>
''' <remarks>
''' The file (its solid files are named relative to its folder):
''' &lt;RotaryTable X="0" Y="0" Z="0"&gt;
'''   &lt;Axis Label="A" X="0" Y="0" Z="0" Ux="1" Uy="0" Uz="0" LowerTravelLimit="-360" UpperTravelLimit="360"&gt;
'''     &lt;Solid Name="Chuck" FileName="Chuck.stl" /&gt;
'''   &lt;/Axis&gt;
''' &lt;/RotaryTable&gt;
''' The axes are rotary axes through the point X, Y, Z (from the table's place) along Ux, Uy, Uz.
''' </remarks>
Public Class RotaryTable

#Region " Fields & Properties "

    ''' <summary>
    ''' The start of the names of the solids a table adds to the custom table.
    ''' </summary>
    Public Const SolidNamePrefix As String = "RT_"

    ''' <summary>
    ''' An axis of the table and the solids it carries.
    ''' </summary>
    Protected Class Axis
        Public Label As String = ""
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Ux As Double
        Public Uy As Double
        Public Uz As Double
        Public LowerTravelLimit As Double
        Public UpperTravelLimit As Double
        Public Solids As New List(Of Solid)
    End Class

    Protected _X As Double
    Protected _Y As Double
    Protected _Z As Double
    Protected _Axes As New List(Of Axis)

#End Region

#Region " Methods "

    ''' <summary>
    ''' Reads the table from its "RotaryTable" node; what was read before is cleared.
    ''' </summary>
    Public Sub ReadXML(ByVal XmlNode As XmlNode)
        Dim xmlAxes As XmlNodeList = Nothing
        Dim xmlSolids As XmlNodeList = Nothing
        Dim Axis As Axis
        Dim Solid As Solid
        Try
            Clear()
            XMLReadUtilities.GetAttribute(XmlNode, "X", _X, True)
            XMLReadUtilities.GetAttribute(XmlNode, "Y", _Y, True)
            XMLReadUtilities.GetAttribute(XmlNode, "Z", _Z, True)

            XMLReadUtilities.GetNodes(XmlNode, "Axis", xmlAxes, False)
            For Each xmlAxis As XmlNode In xmlAxes
                Axis = New Axis
                XMLReadUtilities.GetAttribute(xmlAxis, "Label", Axis.Label, False)
                XMLReadUtilities.GetAttribute(xmlAxis, "X", Axis.X, True)
                XMLReadUtilities.GetAttribute(xmlAxis, "Y", Axis.Y, True)
                XMLReadUtilities.GetAttribute(xmlAxis, "Z", Axis.Z, True)
                XMLReadUtilities.GetAttribute(xmlAxis, "Ux", Axis.Ux, False)
                XMLReadUtilities.GetAttribute(xmlAxis, "Uy", Axis.Uy, False)
                XMLReadUtilities.GetAttribute(xmlAxis, "Uz", Axis.Uz, False)
                XMLReadUtilities.GetAttribute(xmlAxis, "LowerTravelLimit", Axis.LowerTravelLimit, True)
                XMLReadUtilities.GetAttribute(xmlAxis, "UpperTravelLimit", Axis.UpperTravelLimit, True)

                XMLReadUtilities.GetNodes(xmlAxis, "Solid", xmlSolids, False)
                For Each xmlSolid As XmlNode In xmlSolids
                    Solid = New Solid
                    Solid.ReadXML(xmlSolid)
                    Axis.Solids.Add(Solid)
                Next
                _Axes.Add(Axis)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds the table to the document's custom table. An axis whose label the custom table already
    ''' has carries the solids of that label (a center goes on the table's axis).
    ''' </summary>
    Public Sub Add(ByVal Document As Esprit.Document)
        Dim CustomTable As Esprit.CustomTable
        Dim CustomMachineAxis As Esprit.CustomMachineAxis
        Try
            CustomTable = Document.MillMachineSetup.CustomTableDefinition
            For Each Axis As Axis In _Axes
                CustomMachineAxis = Nothing
                For Each Item As Esprit.CustomMachineAxis In CustomTable.CustomMachineAxes
                    If Item.Label = Axis.Label Then CustomMachineAxis = Item
                Next
                If CustomMachineAxis Is Nothing Then
                    CustomMachineAxis = CustomTable.CustomMachineAxes.Add()
                    With CustomMachineAxis
                        .Label = Axis.Label
                        .Type = EspritConstants.espMachineAxisType.espRotational
                        .X = _X + Axis.X
                        .Y = _Y + Axis.Y
                        .Z = _Z + Axis.Z
                        .Ux = Axis.Ux
                        .Uy = Axis.Uy
                        .Uz = Axis.Uz
                        .LowerTravelLimit = Axis.LowerTravelLimit
                        .UpperTravelLimit = Axis.UpperTravelLimit
                    End With
                End If
                For Each Solid As Solid In Axis.Solids
                    Solid.Offset(Document, _X, _Y, _Z)
                    Solid.Add(Document, CustomMachineAxis)
                Next
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Forgets what was read.
    ''' </summary>
    Public Sub Clear()
        _X = 0
        _Y = 0
        _Z = 0
        _Axes.Clear()
    End Sub

    ''' <summary>
    ''' True when the document's custom table holds a solid of a rotary table.
    ''' </summary>
    Public Shared Function Exists(ByVal Document As Esprit.Document) As Boolean
        Try
            For Each CustomMachineSolid As Esprit.CustomMachineSolid In Document.MillMachineSetup.CustomTableDefinition.CustomMachineSolids
                If CustomMachineSolid.Name.StartsWith(SolidNamePrefix) Then Return True
            Next
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Removes the solids of rotary tables (and centers) from the document's custom table, and the
    ''' axes that carried them and carry nothing else.
    ''' </summary>
    Public Shared Sub Delete(ByVal Document As Esprit.Document)
        Dim CustomTable As Esprit.CustomTable
        Dim Axes As New List(Of Esprit.CustomMachineAxis)
        Try
            CustomTable = Document.MillMachineSetup.CustomTableDefinition
            For Each CustomMachineSolid As Esprit.CustomMachineSolid In CustomTable.CustomMachineSolids.ToList()
                If CustomMachineSolid.Name.StartsWith(SolidNamePrefix) Then
                    If CustomMachineSolid.Axis IsNot Nothing Then Axes.Add(CustomMachineSolid.Axis)
                    CustomTable.CustomMachineSolids.Remove(CustomMachineSolid)
                End If
            Next
            For Each CustomMachineAxis As Esprit.CustomMachineAxis In Axes.Distinct()
                If Not CustomTable.CustomMachineSolids.Any(Function(S) S.Axis Is CustomMachineAxis) Then
                    CustomTable.CustomMachineAxes.Remove(CustomMachineAxis)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class

End Namespace
