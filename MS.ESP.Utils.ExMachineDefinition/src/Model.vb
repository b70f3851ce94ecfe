' Represents a 3D model file (currently only STL) that can be loaded either from a file path or
' from an XML template node, and saved back to XML. The shared Create methods pick the concrete
' class: from the file extension, or from the node's "Type" attribute. Each constructor copies the
' model file into a per-user temp folder under a new GUID name and keeps that path in _FilePath.
' Write emits attributes plus Offset/Rotate child elements, then copies the temp file into the
' target folder. Two axis/angle pairs are combined into a rotation matrix, from which the U and V
' direction vectors are derived.
Imports MS.VB.Utils
Imports MS.VB.Utils.XMLUtilities
Imports System.Xml
Imports System.Drawing

Public Class IModel
	
	Public Enum Types
           Unknown = 0
           STLModel = 1
       End Enum
	
	Public Enum Axes
           Unknown = 0
           X = 1
           Y = 2
           Z = 3
       End Enum
	
#Region "Public Properties"

	Public ReadOnly Property Type() As Types
		Get
			Return _Type
		End Get
	End Property
	Protected _Type As Types

	Public Property Name() As String
		Get
			Return _Name
		End Get
		Set
			_Name = value
		End Set
	End Property
	Protected _Name As String

	Public Property FilePath() As String
		Get
			Return _FilePath
		End Get
		Set
			_FilePath = value
		End Set
	End Property
	Protected _FilePath As String
	
	Public Property Offset() As MathUtilities.XYZ
		Get
			Return _Offset
		End Get
		Set
			_Offset = value
		End Set
	End Property
	Protected _Offset As New MathUtilities.XYZ
	
	Public Property RotateAxis1st() As Axes
		Get
			Return _RotateAxis1st
		End Get
		Set
			_RotateAxis1st = value
		End Set
	End Property
	Protected _RotateAxis1st As Axes
	
	Public Property RotateAxis2nd() As Axes
		Get
			Return _RotateAxis2nd
		End Get
		Set
			_RotateAxis2nd = value
		End Set
	End Property
	Protected _RotateAxis2nd As Axes
	
	Public Property RotateAngle1st() As Double
		Get
			Return _RotateAngle1st
		End Get
		Set
			_RotateAngle1st = value
		End Set
	End Property
	Protected _RotateAngle1st As Double
	
	Public Property RotateAngle2nd() As Double
		Get
			Return _RotateAngle2nd
		End Get
		Set
			_RotateAngle2nd = value
		End Set
	End Property
	Protected _RotateAngle2nd As Double

	Public Property Color() As Color
		Get
			Return _Color
		End Get
		Set
			_Color = value
		End Set
	End Property
	''' <summary>
	''' Used when a model is created from a file, since only the template path reads a color.
	''' </summary>
	Protected _Color As Color = Color.Gray
	
	''' <summary>
	''' Raised on every assignment to Visible, even when the value does not change.
	''' </summary>
	Public Event VisibleChanged()
	Public Property Visible() As Boolean
		Get
			Return _Visible
		End Get
		Set
			_Visible = value
			RaiseEvent VisibleChanged()
		End Set
	End Property
	Protected _Visible As Boolean = True
	
#End Region
	
#Region "Public Methods"
	
	'Create
	Public Shared Function Create(ByVal FilePath As String) As IModel
		' Returns Nothing when the file is missing, the extension is not recognized, or
		' construction throws, because the exception is swallowed here. For example "part.STL"
		' matches case-insensitively and gives an STLModel, while "part.obj" gives Nothing.
		Dim model As IModel = Nothing
		Try
			If Not IO.File.Exists(FilePath) Then Exit Try
			Dim ext As String = IO.Path.GetExtension(FilePath)
			If ext = "" Or String.Compare(ext, ".stl", True) = 0 Then
				model = New STLModel(FilePath)
			End If
		Catch ex As Exception
		End Try
		Return model
	End Function
	''' <summary>
	''' _CopyToTempFolder is overridable, so when an STLModel is being built, this call runs the
	''' STLModel version. If the file does not exist, _FilePath stays unset and no error is raised.
	''' </summary>
	Public Sub New(ByVal FilePath As String)
		Try
			_Name = IO.Path.GetFileNameWithoutExtension(FilePath)
			_CopyToTempFolder(FilePath)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	Public Shared Function Create(ByVal FolderPath As String, ByRef xmlNode As XmlNode) As IModel
		' Nothing results when the node is missing, the Type attribute is anything other than
		' "STLModel", or reading the template throws.
		Dim model As IModel = Nothing
		Try
			If xmlNode Is Nothing Then Exit Try
			Dim type As String = ""
			XMLReadUtilities.GetAttribute(xmlNode, "Type", type, True)
			Dim tp As Types = _GetType(TypeName:=type)
			If tp = Types.STLModel Then
				model = New STLModel(FolderPath:=FolderPath, xmlNode:=xmlNode)
			End If
		Catch ex As Exception
		End Try
		Return model
	End Function
	'Sub New
	Public Sub New(ByVal FolderPath As String, ByRef xmlNode As XmlNode)
		Try
			_ReadTemplate(FolderPath:=FolderPath, xmlNode:=xmlNode)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	Protected Overridable Sub _ReadTemplate(ByVal FolderPath As String, ByRef xmlNode As XmlNode)
		Dim xmlNode_Sub As XmlNode = Nothing
		Dim FileName As String = ""
		Dim type As String = ""
		Try
			If xmlNode Is Nothing Then Exit Try
			' The variable type is reused: first for the Type text, then for the Color text.
			XMLReadUtilities.GetAttribute(xmlNode, "Name", _Name, True)
			XMLReadUtilities.GetAttribute(xmlNode, "Type", type, True)
			_Type = _GetType(TypeName:=type)
			XMLReadUtilities.GetAttribute(xmlNode, "Color", type, True)
			' Color is stored as a Win32 color integer. Non-numeric text makes CInt throw, which
			' is rethrown and, through Create, ends as Nothing.
			_Color = ColorTranslator.FromWin32(CInt(type))
			Try
				' A failed Visible read falls back to True instead of aborting the load.
				XMLReadUtilities.GetAttribute(xmlNode, "Visible", _Visible, False)
			Catch ex As Exception
				_Visible = True
			End Try
			
			XMLReadUtilities.GetSingleNode(xmlNode, "Offset", xmlNode_Sub, True)
			If Not xmlNode_Sub Is Nothing Then
				With _Offset
					XMLReadUtilities.GetAttribute(xmlNode_Sub, "X", .X, True)
					XMLReadUtilities.GetAttribute(xmlNode_Sub, "Y", .Y, True)
					XMLReadUtilities.GetAttribute(xmlNode_Sub, "Z", .Z, True)
				End With
			End If
			
			XMLReadUtilities.GetSingleNode(xmlNode, "Rotate1st", xmlNode_Sub, True)
			If Not xmlNode_Sub Is Nothing Then
				XMLReadUtilities.GetAttribute(xmlNode_Sub, "Axis", type, True)
				' Axis text other than "X", "Y" or "Z", including the empty string written for
				' Unknown, maps to Axes.Unknown.
				RotateAxis1st = _GetAxis(AxisName:=type)
				XMLReadUtilities.GetAttribute(xmlNode_Sub, "Value", RotateAngle1st, True)
			End If
			
			XMLReadUtilities.GetSingleNode(xmlNode, "Rotate2nd", xmlNode_Sub, True)
			If Not xmlNode_Sub Is Nothing Then
				XMLReadUtilities.GetAttribute(xmlNode_Sub, "Axis", type, True)
				RotateAxis2nd = _GetAxis(AxisName:=type)
				XMLReadUtilities.GetAttribute(xmlNode_Sub, "Value", RotateAngle2nd, True)
			End If
			
			XMLReadUtilities.GetAttribute(xmlNode, "FileName", FileName, True)
			' The file is copied only when the combined path resolves inside FolderPath. For
			' example, folder "C:\T" with FileName "..\x.stl" resolves to "C:\x.stl", which is
			' rejected, so _FilePath stays unset. A rooted FileName replaces FolderPath in Combine
			' and is checked the same way.
			Dim modelPath As String = IO.Path.Combine(FolderPath, FileName)
			If _IsInsideFolder(FolderPath, modelPath) Then
				_CopyToTempFolder(filePath:=modelPath)
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	Public Overridable Sub Write(ByVal FolderPath As String, ByRef xmlDocument As XmlDocument, ByRef xmlNode As XmlNode)
		Try
			_WriteTemplate(FolderPath:=FolderPath, xmlDocument:=xmlDocument, xmlNode:=xmlNode)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	Protected Overridable Sub _WriteTemplate(ByVal FolderPath As String, ByRef xmlDocument As XmlDocument, ByRef xmlNode As XmlNode)
		Dim xmlNode_Sub As XmlNode = Nothing
		Try
			' The written FileName is the GUID-based temp name, which is exactly the file _CopyTo
			' places in FolderPath. Reading the node back with the same folder therefore finds it.
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode, "FileName", IO.Path.GetFileName(_FilePath), True)
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode, "Name", _Name, True)
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode, "Type", _GetType(type:=_Type), True)
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode, "Color", ColorTranslator.ToWin32(_Color), True)
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode, "Visible", _Visible, True)
			
			xmlNode_Sub = xmlDocument.CreateElement("Offset")
			With _Offset
				XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode_Sub, "X", .X, True)
				XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode_Sub, "Y", .Y, True)
				XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode_Sub, "Z", .Z, True)
			End With
			xmlNode.AppendChild(xmlNode_Sub)
			
			xmlNode_Sub = xmlDocument.CreateElement("Rotate1st")
			' Axes.Unknown is written as an empty Axis, which _GetAxis reads back as Unknown, so
			' the value round-trips.
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode_Sub, "Axis", _GetAxis(Axis:=_RotateAxis1st), True)
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode_Sub, "Value", _RotateAngle1st, True)
			xmlNode.AppendChild(xmlNode_Sub)
			
			xmlNode_Sub = xmlDocument.CreateElement("Rotate2nd")
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode_Sub, "Axis", _GetAxis(Axis:=_RotateAxis2nd), True)
			XMLWriteUtilities.SetAttribute(xmlDocument, xmlNode_Sub, "Value", _RotateAngle2nd, True)
			xmlNode.AppendChild(xmlNode_Sub)
			
			' The file is copied only after all XML has been written, so a failure while writing
			' attributes leaves no copy in the folder.
			_CopyTo(FolderPath)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
	''' <summary>
	''' Each call makes a fresh GUID-named copy, so loading the same file twice yields two
	''' independent temp files. This base version adds no extension.
	''' </summary>
	Protected Overridable Sub _CopyToTempFolder(ByVal filePath As String)
		Try
			If IO.File.Exists(filePath) = False Then
				Exit Try
			End If
			
			Dim newPath As String = IO.Path.GetTempPath()
			newPath = IO.Path.Combine(newPath, "ToolModelExchanger")
			newPath = IO.Path.Combine(newPath, "Models")
			ExplorerUtilities.FolderEx.Create(newPath)
			newPath = IO.Path.Combine(newPath, Guid.NewGuid.ToString)
			IO.File.Copy(filePath, newPath, True)

			_FilePath = newPath
			
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	Private Shared Function _IsInsideFolder(ByVal FolderPath As String, ByVal FilePath As String) As Boolean
		' An empty folder means the current directory.
		Dim baseFull As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(FolderPath), ".", FolderPath))
		Dim sep As String = IO.Path.DirectorySeparatorChar.ToString()
		' The trailing separator stops a sibling folder from matching. For example, base "C:\T"
		' becomes "C:\T\", so "C:\T2\a.stl" no longer passes the prefix test.
		If Not baseFull.EndsWith(sep) Then baseFull &= sep
		Dim fullPath As String = IO.Path.GetFullPath(FilePath)
		Return fullPath.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
	End Function
	Protected Sub _CopyTo(ByVal FolderPath As String)
		Try
			' A model whose file never reached the temp folder is written as XML only, with no
			' file copy.
			If IO.File.Exists(_FilePath) = False Then
				Exit Try
			End If
			ExplorerUtilities.FolderEx.Create(FolderPath)
			' Overwrite is requested, so writing the same model twice to one folder replaces
			' the earlier copy of that file.
			IO.File.Copy(_FilePath, IO.Path.Combine(FolderPath, IO.Path.GetFileName(_FilePath)), True)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
	''' <summary>
	''' Converts the XML type text to the enum. Any text other than "STLModel" gives Unknown.
	''' </summary>
	Protected Shared Function _GetType(ByRef TypeName As String) As Types
		Dim type As Types = Types.Unknown
		Try
			Select Case TypeName
			Case "STLModel"
				type = Types.STLModel
			End Select
		Catch ex As Exception
		End Try
		Return type
	End Function
	''' <summary>
	''' Converts the enum back to its XML text, with "Unknown" for every value other than STLModel.
	''' </summary>
	Protected Shared Function _GetType(ByRef type As Types) As String
		Dim TypeName As String = "Unknown"
		Try
			Select Case type
			Case Types.STLModel
				TypeName = "STLModel"
			End Select
		Catch ex As Exception
		End Try
		Return TypeName
	End Function
	Protected Function _GetAxis(ByRef AxisName As String) As Axes
		Dim axis As Axes = Axes.Unknown
		Try
			Select Case AxisName
			Case "X"
				axis = Axes.X
			Case "Y"
				axis = Axes.Y
			Case "Z"
				axis = Axes.Z
			End Select
		Catch ex As Exception
		End Try
		Return axis
	End Function
	''' <summary>
	''' Returns an empty string for Axes.Unknown.
	''' </summary>
	Protected Function _GetAxis(ByRef Axis As Axes) As String
		Dim AxisName As String = ""
		Try
			Select Case Axis
			Case Axes.X
				AxisName = "X"
			Case Axes.Y
				AxisName = "Y"
			Case Axes.Z
				AxisName = "Z"
			End Select
		Catch ex As Exception
		End Try
		Return AxisName
	End Function
	
	'GetRotationVectorU
	Public Overridable Function GetRotationVectorU() As MathUtilities.XYZ
		' Rotates the unit X vector by the combined rotation. The result is Nothing if building
		' the matrix or multiplying throws.
		Dim updt As MathUtilities.XYZ = Nothing
		Try
			Dim RotMat As MathUtilities.Matrix4x4 = _GetRotationMatrix()
			Dim vec As New MathUtilities.XYZ(1, 0, 0)
			updt = MathUtilities.Matrix4x4.Multiply(RotMat, vec)
		Catch ex As Exception
		End Try
		Return updt
	End Function
	'GetRotationVectorV
	Public Overridable Function GetRotationVectorV() As MathUtilities.XYZ
		' Same as GetRotationVectorU, but rotates the unit Y vector.
		Dim updt As MathUtilities.XYZ = Nothing
		Try
			Dim RotMat As MathUtilities.Matrix4x4 = _GetRotationMatrix()
			Dim vec As New MathUtilities.XYZ(0, 1, 0)
			updt = MathUtilities.Matrix4x4.Multiply(RotMat, vec)
		Catch ex As Exception
		End Try
		Return updt
	End Function
	Protected Overridable Function _GetRotationMatrix() As MathUtilities.Matrix4x4
		Dim RotMat As MathUtilities.Matrix4x4 = Nothing
		Try
			' The first and second rotations are built separately and multiplied in that order.
			' Swapping mat1 and mat2 would change the result whenever the two axes differ.
			Dim mat1 As MathUtilities.Matrix4x4 = _GetRotationMatrix(Axis:= _RotateAxis1st, Angle:= _RotateAngle1st)
			Dim mat2 As MathUtilities.Matrix4x4 = _GetRotationMatrix(Axis:= _RotateAxis2nd, Angle:= _RotateAngle2nd)
			RotMat = MathUtilities.Matrix4x4.Multiply(mat1, mat2)
		Catch ex As Exception
		End Try
		Return RotMat
	End Function
	Protected Overridable Function _GetRotationMatrix(ByRef Axis As Axes, ByRef Angle As Double) As MathUtilities.Matrix4x4
		Dim RotMat As MathUtilities.Matrix4x4 = Nothing
		Try
			Select Case Axis
			Case Axes.X
				RotMat = MathUtilities.Matrix4x4.CreateXRotationMatrix(Angle)
			Case Axes.Y
				RotMat = MathUtilities.Matrix4x4.CreateYRotationMatrix(Angle)
			Case Axes.Z
				RotMat = MathUtilities.Matrix4x4.CreateZRotationMatrix(Angle)
			' An Unknown axis contributes a default-constructed matrix, so a missing Rotate
			' element does not make the product fail.
			Case Else
				RotMat = New MathUtilities.Matrix4x4
			End Select
		Catch ex As Exception
		End Try
		Return RotMat
	End Function
	
#End Region
	
End Class

Public Class STLModel
	Inherits IModel
	
	Public Sub New(ByVal FilePath As String)
		MyBase.New(FilePath)
		' Set after the base constructor, so the type is always STLModel whatever the base
		' constructor left in _Type.
		_Type = Types.STLModel
	End Sub
	Public Sub New(ByVal FolderPath As String, ByRef xmlNode As XmlNode)
		MyBase.New(FolderPath, xmlNode)
		' Overrides the Type that _ReadTemplate parsed from the node.
		_Type = Types.STLModel
	End Sub
	
	''' <summary>
	''' Runs during base construction as well, because the base constructors call this overridable
	''' method. The only difference from the base version is the ".stl" extension on the temp file,
	''' and that extension carries into the FileName later written by Write.
	''' </summary>
	Protected Overrides Sub _CopyToTempFolder(ByVal filePath As String)
		Try
			If IO.File.Exists(filePath) = False Then
				Exit Try
			End If
			
			Dim newPath As String = IO.Path.GetTempPath()
			newPath = IO.Path.Combine(newPath, "ToolModelExchanger")
			newPath = IO.Path.Combine(newPath, "Models")
			ExplorerUtilities.FolderEx.Create(newPath)
			newPath = IO.Path.Combine(newPath, Guid.NewGuid.ToString & ".stl")
			IO.File.Copy(filePath, newPath, True)

			_FilePath = newPath

		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
End Class
