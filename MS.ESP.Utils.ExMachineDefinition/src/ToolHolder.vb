'==============================================================================
'
' File:		    ToolHolder.vb 
'
' Description:	ToolHolder class.
'				
' $Revision: 12 $
' $Date: 8.05.10 11:20 $
'
'==============================================================================

Imports MS.VB.Utils.MathUtilities
Imports MS.ESP.Utils.ESPRITUtilities
Imports MS.VB.Utils.XMLUtilities
Imports System.Xml

''' <summary>
''' Class represents tool holder and encapsulates functionality to save and load holder definition.
''' Also repositioning and simulation methods are encapsulated.
''' </summary>
''' <remarks></remarks>
Public Class ToolHolder
	Inherits IToolComponent
	''' <summary>
	''' Geometry of the holder; ReadTemplate replaces it only when a Model element is present.
	''' </summary>
	Protected _Model As IModel
	Public Property Model() As IModel
		Get
			Return _Model
		End Get
		Set(ByVal value As IModel)
			_Model = value
		End Set
	End Property
	Public Sub New(ByRef Machine As IMachine, ByRef Tool As ITool)
		MyBase.New(Machine, Tool)
		_Type = Types.ToolHolder
	End Sub
	''' <summary>
	''' Builds the holder from a model file, throwing when IModel.Create returns Nothing; the model
	''' is coloured blue and lends its name to the component.
	''' </summary>
	Public Sub New(ByRef Machine As IMachine, ByRef Tool As ITool, ByVal FilePath As String)
		MyBase.New(Machine, Tool)
		Try
			_Type = Types.ToolHolder
			_Model = IModel.Create(FilePath)
			If _Model Is Nothing Then
				Throw New Exception(MS.VB.Utils.CommonResources.Messages.TXT_COMMON_FAILEDTOREADMODEL)
			End If
			_Model.Color = Drawing.Color.Blue
			_Name = _Model.Name
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Repeats the base read and then loads the Model element; unlike the base, exceptions are
	''' rethrown, so IToolComponent.Create then returns Nothing.
	''' </summary>
	Public Overrides Sub ReadTemplate(ByVal FolderPath As String)
		Dim xmlDoc As New XmlDocument()
		Dim xmlNode, xmlSubNode As XmlNode
		Dim strType As String

		Try
			If Not _IsValidTemplate(FolderPath) Then
				Exit Try
			End If
			Dim FilePath As String = _GetTemplateXMLFilePath(FolderPath)
			xmlDoc.Load(FilePath)

			XmlReadUtilities.GetSingleNode(xmlDoc, "/ToolComponent", xmlNode)

			XmlReadUtilities.GetAttribute(xmlNode, "Name", _Name)

			strType = ""
			XmlReadUtilities.GetAttribute(xmlNode, "Type", strType)
			_Type = _GetType(strType)

			XmlReadUtilities.GetSingleNode(xmlNode, "NextAttachPosition", xmlSubNode)

			With _NextAttachPosition
				XmlReadUtilities.GetAttribute(xmlSubNode, "X", .X)
				XmlReadUtilities.GetAttribute(xmlSubNode, "Y", .Y)
				XmlReadUtilities.GetAttribute(xmlSubNode, "Z", .Z)
			End With

			' The xmlSubNode variable is reused here for the Model element after the
			' NextAttachPosition element.
			XmlReadUtilities.GetSingleNode(xmlNode, "Model", xmlSubNode)
			If Not xmlSubNode Is Nothing Then
				_Model = IModel.Create(FolderPath, xmlSubNode)
			End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Writes the same layout as the base class plus an optional Model element, which the model
	''' fills itself from the folder, document and element it is given.
	''' </summary>
	Protected Overrides Sub _WriteTemplate(ByVal FolderPath As String)
		Dim xmlDoc As New XmlDocument()
		Dim xmlNode, xmlSubNode As XmlNode
		Dim FilePath As String

		Try
			xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))

			xmlNode = xmlDoc.CreateElement("ToolComponent")
			XmlWriteUtilities.SetAttribute(xmlDoc, xmlNode, "Name", _Name)
			XmlWriteUtilities.SetAttribute(xmlDoc, xmlNode, "Type", _GetType(_Type))

			xmlSubNode = xmlDoc.CreateElement("NextAttachPosition")
			With _NextAttachPosition
				XmlWriteUtilities.SetAttribute(xmlDoc, xmlSubNode, "X", .X)
				XmlWriteUtilities.SetAttribute(xmlDoc, xmlSubNode, "Y", .Y)
				XmlWriteUtilities.SetAttribute(xmlDoc, xmlSubNode, "Z", .Z)
			End With
			xmlNode.AppendChild(xmlSubNode)

			If Not _Model Is Nothing Then
				xmlSubNode = xmlDoc.CreateElement("Model")

				_Model.Write(FolderPath, xmlDoc, xmlSubNode)
				xmlNode.AppendChild(xmlSubNode)
			End If

			xmlDoc.AppendChild(xmlNode)

			FilePath = _GetTemplateXMLFilePath(FolderPath)
			xmlDoc.Save(FilePath)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Requires _Model to be set; an invisible model adds no holder. The position goes through the
	''' full transform chain, while the U and V orientation vectors take only the rotation steps.
	''' </summary>
	Public Overrides Sub SetSimuToolComponent(ByRef SimuTool As EspritSimulation.ISimuTool)
		Try
			If Not _Model.Visible Then
				Exit Try
			End If
			Dim pos As New EspritGeometry.ComPoint
			Dim u, v As New EspritGeometry.ComVector
			Dim xyz As XYZ

			xyz = _TransformToSimulationPosition(_Position)
			pos.SetXyz(xyz.X, xyz.Y, xyz.Z)

			xyz = _TransformToSimulationVector(_Model.GetRotationVectorU)
			u.SetXyz(xyz.X, xyz.Y, xyz.Z)

			xyz = _TransformToSimulationVector(_Model.GetRotationVectorV)
			v.SetXyz(xyz.X, xyz.Y, xyz.Z)

			Dim Holder As EspritSimulation.ISimuToolHolder
			' Mill tools get a mill holder; every other tool type gets a turning holder.
			If _Tool.Type = ITool.Types.MillTool Then
				Holder = New EspritSimulation.SimuMillToolHolder()
			Else
				Holder = New EspritSimulation.SimuTurningToolHolder()
			End If
			With Holder
				.DefineSTL(_Model.FilePath)
				.OrientationPoint = pos
				.OrientationU = u
				.OrientationV = v
				' The colour is converted to an OLE colour value and cast to UInteger for the
				' simulation holder.
				.Color = CUInt(Drawing.ColorTranslator.ToOle(_Model.Color))
			End With
			SimuTool.ToolHolders.Add(Holder)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Order matters: the model offset is applied first, then the shift to the tool-tip base, then
	''' head to world, then world to simulation. If any step throws, the result is Nothing.
	''' </summary>
	Private Function _TransformToSimulationPosition(ByRef xyz As XYZ) As XYZ
		_TransformToSimulationPosition = Nothing
		Try
			Dim XyzI As XYZ

			XyzI = _TranslateComponentPositionToModelPosition(xyz)
			XyzI = _TransformToolBaseToToolTipBase(XyzI)
			XyzI = _TransformHeadESPRITCoordToESPRITWorldCoord(XyzI)
			XyzI = _TransformESPRITWorldCoordToSimulationCoord(XyzI)

			Return XyzI
		Catch ex As Exception
		End Try
	End Function
	''' <summary>
	''' Direction vectors skip the offset and tool-tip steps and use frames built with a Nothing
	''' origin, so only the axis rotation applies to them.
	''' </summary>
	Private Function _TransformToSimulationVector(ByRef xyz As XYZ) As XYZ
		_TransformToSimulationVector = Nothing
		Try
			Dim XyzI As XYZ

			XyzI = _TransformHeadESPRITCoordToESPRITWorldCoord(xyz)
			XyzI = _TransformESPRITWorldCoordToSimulationCoord(XyzI)

			Return XyzI
		Catch ex As Exception
		End Try
	End Function
	Private Function _TranslateComponentPositionToModelPosition(ByRef xyz As XYZ) As XYZ
		_TranslateComponentPositionToModelPosition = Nothing
		Try
			' Adds the model offset, so a point (0, 0, 0) with an offset of (0, 0, 10) becomes (0,
			' 0, 10).
			Dim mat As Matrix4x4 = Matrix4x4.CreateTranslationMatrix(_Model.Offset.X, _Model.Offset.Y, _Model.Offset.Z)
			Return Matrix4x4.Multiply(mat, xyz)
		Catch ex As Exception
		End Try
	End Function
	Private Function _TransformHeadESPRITCoordToESPRITWorldCoord(ByRef xyz As XYZ) As XYZ
		_TransformHeadESPRITCoordToESPRITWorldCoord = Nothing
		Try
			' The head is looked up by the tool's ID, and its ESPRIT U and V axes define the frame
			' that is rotated into world coordinates.
			Dim Head = _Machine.GetHead(_Tool.ToolID)
			Dim mat As Matrix4x4 = Matrix4x4.CreateTransformMatrixToWorldCoord(Head.ESPRITOrientationU, Head.ESPRITOrientationV, Nothing)
			Return Matrix4x4.Multiply(mat, xyz)
		Catch ex As Exception
		End Try
	End Function
	Private Function _TransformToolBaseToToolTipBase(ByRef xyz As XYZ) As XYZ
		_TransformToolBaseToToolTipBase = Nothing
		Try
			' The unit X and Y axes keep the orientation unchanged, and using the tool-tip
			' position as the origin re-expresses the point relative to the tip.
			Dim mat As Matrix4x4 = Matrix4x4.CreateTransformMatrixToLocalCoord(New XYZ(1.0, 0.0, 0.0), New XYZ(0.0, 1.0, 0.0), _Tool.ToolTipPosition)
			Return Matrix4x4.Multiply(mat, xyz)
		Catch ex As Exception
		End Try
	End Function
	Private Function _TransformESPRITWorldCoordToSimulationCoord(ByRef xyz As XYZ) As XYZ
		_TransformESPRITWorldCoordToSimulationCoord = Nothing
		Try
			' The simulation axes come from the tool, not the head, so tools on the same head can
			' map differently.
			Dim mat As Matrix4x4 = Matrix4x4.CreateTransformMatrixToLocalCoord(Tool.SimOrientationU, Tool.SimOrientationV, Nothing)
			Return Matrix4x4.Multiply(mat, xyz)
		Catch ex As Exception
		End Try
	End Function
End Class
