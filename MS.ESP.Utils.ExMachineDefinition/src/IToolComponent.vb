'==============================================================================
'
' File:		    IToolComponent.vb 
'
' Description:	IToolComponent class.
'				
' $Revision: 12 $
' $Date: 8.05.10 11:23 $
'
'==============================================================================

Imports MS.VB.Utils.MathUtilities
Imports System.Xml
Imports System.IO
Imports MS.VB.Utils.XMLUtilities

''' <summary>
''' Base class for all tool components. 
''' </summary>
''' <remarks></remarks>
Public MustInherit Class IToolComponent

	''' <summary>
	''' Unknown is the first member and so the default value, which _Type keeps until a derived
	''' constructor or ReadTemplate sets it; it is also what _GetType returns for any unrecognised
	''' type name.
	''' </summary>
	Enum Types
		Unknown
		ToolHolder
		ToolOffset
	End Enum
#Region "Properties"
	Protected _Type As Types
	Public ReadOnly Property Type() As Types
		Get
			Return _Type
		End Get
	End Property
	Protected _Name As String
	Public Property Name() As String
		Get
			Return _Name
		End Get
		Set(ByVal value As String)
			_Name = value
		End Set
	End Property
	Protected _Machine As IMachine
	Public ReadOnly Property Machine() As IMachine
		Get
			Return _Machine
		End Get
	End Property
	Protected _Tool As ITool
	Public ReadOnly Property Tool() As ITool
		Get
			Return _Tool
		End Get
	End Property
	''' <summary>
	''' Location of this component; SetSimuToolComponent in ToolHolder transforms it into simulation
	''' coordinates to place the holder model.
	''' </summary>
	Protected _Position As New XYZ
	Public ReadOnly Property Position() As XYZ
		Get
			Return _Position
		End Get
	End Property
	''' <summary>
	''' Point where the next component attaches, saved as the NextAttachPosition element; for
	''' example, ToolOffset sets it to (0, 0, -ToolLength) for mill tools.
	''' </summary>
	Protected _NextAttachPosition As New XYZ
	Public Property NextAttachPosition() As XYZ
		Get
			Return _NextAttachPosition
		End Get
		Set(ByVal value As XYZ)
			_NextAttachPosition = value
		End Set
	End Property
#End Region

	''' <summary>
	''' Stores only the machine and tool; derived constructors must set _Type themselves, or it
	''' stays Unknown.
	''' </summary>
	Public Sub New(ByRef Machine As IMachine, ByVal Tool As ITool)
		Try
			_Machine = Machine
			_Tool = Tool
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Factory that returns Nothing when ToolComponent.xml is missing, has no ToolComponent root,
	''' or has a Type other than ToolHolder or ToolOffset. Any exception, including one rethrown by
	''' ToolHolder.ReadTemplate, is swallowed and also gives Nothing.
	''' </summary>
	Public Overloads Shared Function Create(ByRef Machine As IMachine, ByRef Tool As ITool, ByVal FolderPath As String) As IToolComponent
		Dim XmlDoc As New XmlDocument
		Dim XmlNode As XmlNode = Nothing
		Dim XmlStrType As String = ""
		Dim ToolComponent As IToolComponent = Nothing
		Try
			Dim FilePath As String = _GetTemplateXMLFilePath(FolderPath)
			If Not System.IO.File.Exists(FilePath) Then
				Exit Try
			Else
				XmlDoc.Load(FilePath)
			End If

			XmlReadUtilities.GetSingleNode(XmlDoc, "/ToolComponent", XmlNode)
			If XmlNode Is Nothing Then
				Exit Try
			Else
				XmlReadUtilities.GetAttribute(XmlNode, "Type", XmlStrType)
			End If

			Select Case XmlStrType
				Case "ToolHolder"
					ToolComponent = New ToolHolder(Machine, Tool)
					' The constructor only sets defaults, so the template is read afterwards and
					' its values replace them; the call dispatches to the subclass override where
					' one exists.
					ToolComponent.ReadTemplate(FolderPath)
				Case "ToolOffset"
					ToolComponent = New ToolOffset(Machine, Tool)
					ToolComponent.ReadTemplate(FolderPath)
			End Select
		Catch ex As Exception
		End Try
		Return ToolComponent
	End Function
	''' <summary>
	''' Returns without change when _IsValidTemplate fails; later errors are ignored, so fields read
	''' before the failure keep their new values and the rest keep their defaults.
	''' </summary>
	Public Overridable Sub ReadTemplate(ByVal FolderPath As String)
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

		Catch ex As Exception
			'do nothing (use default parameter values instead)
		End Try
	End Sub
	''' <summary>
	''' Delegates to the overridable _WriteTemplate so subclasses can add their own elements to the
	''' same file.
	''' </summary>
	Public Overridable Sub Write(ByRef FolderPath As String)
		Try
			_WriteTemplate(FolderPath)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Builds a ToolComponent root with Name and Type attributes and a NextAttachPosition child,
	''' then saves it over any existing ToolComponent.xml in the folder; ReadTemplate reads this
	''' same layout back.
	''' </summary>
	Protected Overridable Sub _WriteTemplate(ByVal FolderPath As String)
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

			xmlDoc.AppendChild(xmlNode)

			FilePath = _GetTemplateXMLFilePath(FolderPath)
			xmlDoc.Save(FilePath)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Maps a stored type name to the enum, for example "ToolOffset" to Types.ToolOffset and any
	''' other text to Unknown.
	''' </summary>
	Protected Function _GetType(ByRef TypeName As String) As Types
		_GetType = IToolComponent.Types.Unknown
		Try
			Select Case TypeName
				Case "ToolHolder"
					Return IToolComponent.Types.ToolHolder
				Case "ToolOffset"
					Return IToolComponent.Types.ToolOffset
			End Select
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' Reverse of the string overload, so Unknown is written as "Unknown" and reads back as
	''' Unknown.
	''' </summary>
	Protected Function _GetType(ByRef type As Types) As String
		_GetType = "Unknown"
		Try
			Select Case type
				Case Types.ToolHolder : _GetType = "ToolHolder"
				Case Types.ToolOffset : _GetType = "ToolOffset"
			End Select
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' Returns an empty string if Path.Combine throws, for example on a null folder; File.Exists is
	''' then false for that path.
	''' </summary>
	Protected Shared Function _GetTemplateXMLFilePath(ByVal FolderPath As String) As String
		_GetTemplateXMLFilePath = ""
		Try
			_GetTemplateXMLFilePath = Path.Combine(FolderPath, "ToolComponent.xml")
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' True only when the file exists, loads as XML and has a ToolComponent root; a parse error is
	''' caught and gives False.
	''' </summary>
	Protected Function _IsValidTemplate(ByVal FolderPath As String) As Boolean
		_IsValidTemplate = False
		Try
			Dim FilePath As String = _GetTemplateXMLFilePath(FolderPath)
			If Not System.IO.File.Exists(FilePath) Then
				Exit Try
			End If
			Dim xmlDoc As New XmlDocument
			xmlDoc.Load(FilePath)
			Dim xmlNode As XmlNode = Nothing
			XmlReadUtilities.GetSingleNode(xmlDoc, "/ToolComponent", xmlNode)
			If xmlNode Is Nothing Then
				Exit Try
			End If
			_IsValidTemplate = True
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' Does nothing in the base class, so components that do not override it add nothing to the
	''' simulated tool.
	''' </summary>
	Public Overridable Sub SetSimuToolComponent(ByRef SimuTool As EspritSimulation.ISimuTool)
	End Sub

	Public Overridable Sub Clear()
		On Error Resume Next
	End Sub

End Class
