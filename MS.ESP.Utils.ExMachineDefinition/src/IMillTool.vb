''' <summary>
''' A milling tool: its length is what a ToolOffset component puts between holder and tip.
''' </summary>
Public Class IMillTool
    Inherits ITool

    Protected _ToolLength As Double

    ReadOnly Property ToolLength() As Double
        Get
            ToolLength = _ToolLength
        End Get
    End Property

    Public Sub New(ByRef Document As Esprit.Document, ByRef Machine As IMachine, ByRef Tool As EspritTechnology.Tool)
        MyBase.New(Document, Machine, Tool, Types.MillTool)
    End Sub

    ''' <summary>
    ''' The base constructor calls this before it reads the components, so a ToolOffset finds
    ''' the length.
    ''' </summary>
    Protected Overrides Sub _ReadParameters(ByRef Tool As EspritTechnology.Tool)
        _ToolLength = Tool.ToolLength
    End Sub

End Class
