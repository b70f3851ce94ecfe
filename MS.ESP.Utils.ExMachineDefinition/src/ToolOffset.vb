'==============================================================================
'
' File:		    ToolOffset.vb 
'
' Description:	ToolOffset class.
'				
' $Revision: 4 $
' $Date: 28.06.10 15:29 $
'
'==============================================================================

Imports MS.VB.Utils.CommonResources

''' <summary>
''' Class represents tool offset.
''' </summary>
''' <remarks></remarks>
Public Class ToolOffset
	Inherits IToolComponent

	Public Sub New(ByRef Machine As IMachine, ByRef Tool As ITool)
		MyBase.New(Machine, Tool)
		_Type = Types.ToolOffset
		_Name = Captions.TXT_COMMON_OFFSET
		ReadESPRITToolLength()
	End Sub
	''' <summary>
	''' Only for mill tools, this sets the attach point to the tool length in the negative Z
	''' direction; for example, a length of 80 gives (0, 0, -80). Other tools keep their current
	''' value.
	''' </summary>
	Public Sub ReadESPRITToolLength()
		If _Tool.Type = ITool.Types.MillTool Then
			_NextAttachPosition.X = 0
			_NextAttachPosition.Y = 0
			_NextAttachPosition.Z = CType(_Tool, IMillTool).ToolLength * -1
		End If
	End Sub

End Class
