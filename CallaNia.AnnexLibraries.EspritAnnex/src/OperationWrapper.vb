''' <summary>
''' Gives typed access to an Esprit PartOperation: nearly every member reads, writes or calls the
''' member of the same name on the wrapped operation, and Color also converts between OLE and
''' System.Drawing colors. The constructor is private, so instances come only from
''' GetOperationWrapper, and each wrapper keeps one operation for its lifetime. CustomProperties and
''' Technology cast the operation's object to a concrete type on the first read and keep that
''' result. Every other member goes to the operation on each call.
''' </summary>
Public Class OperationWrapper

   ''' <summary>
   ''' Private so that GetOperationWrapper, which has already checked the type, is the only way to
   ''' build one; the operation is never Nothing here.
   ''' </summary>
   Private Sub New(ByVal operation As Esprit.PartOperation)
      _Operation = operation
   End Sub

    ''' <summary>
    ''' The wrapped operation, set once by the constructor and never reassigned, so every forwarding
    ''' member talks to the same COM object.
    ''' </summary>
    Private _Operation As Esprit.PartOperation
    Public ReadOnly Property Operation As Esprit.PartOperation
      Get
         Return _Operation
      End Get
   End Property

   ''' <summary>
   ''' Accepts any object, such as an item from an untyped COM collection, and returns Nothing
   ''' instead of throwing when it is not a PartOperation; a Nothing argument also yields Nothing,
   ''' since TryCast passes it through.
   ''' </summary>
   Public Shared Function GetOperationWrapper(ByVal operation As Object) As OperationWrapper
      Dim partOperation = TryCast(operation, Esprit.PartOperation)
    If partOperation Is Nothing Then
        Return Nothing
    End If
    Return New OperationWrapper(partOperation)
   End Function

   Public Property Color As System.Drawing.Color
      Get
         ' The operation holds an OLE color, which packs red in the low byte; FromOle reads it as
         ' an Integer, so a stored 255 (0x0000FF) becomes pure red.
         Return System.Drawing.ColorTranslator.FromOle(CInt(_Operation.Color))
      End Get
      Set
         ' ToOle reverses the packing, so Color.Blue (0, 0, 255) becomes 16711680 (0xFF0000)
         ' before it is stored as UInteger.
         _Operation.Color = CUInt(System.Drawing.ColorTranslator.ToOle(Value))
      End Set
    End Property

    Public ReadOnly Property ComGraphicObject As Object
        Get
            Return _Operation.ComGraphicObject
        End Get
    End Property
    ''' <summary>
    ''' Cache for the cast CustomProperties object, filled on the first read of the property below.
    ''' </summary>
    Private _CustomProperties As EspritProperties.CustomProperties
    Public ReadOnly Property CustomProperties As EspritProperties.CustomProperties
      Get
         ' The cast runs once, and later reads return the cached object without asking the
         ' operation again. DirectCast throws InvalidCastException if the COM object is not of
         ' that type. A Nothing result is not cached, so the next read tries again.
         If _CustomProperties Is Nothing Then
            _CustomProperties = DirectCast(_Operation.CustomProperties, EspritProperties.CustomProperties)
         End If
         Return _CustomProperties
      End Get
   End Property

    Public ReadOnly Property Document As Esprit.Document
        Get
            Return _Operation.Document
        End Get
    End Property

    Public Function EditTechnology() As EspritConstants.espGuiReturnVal
        Return _Operation.EditTechnology()
    End Function

    Public ReadOnly Property Feature As Esprit.IFeature
        Get
            Return _Operation.Feature
        End Get
    End Property

    Public Sub FireProgrammableEvent()
        _Operation.FireProgrammableEvent()
    End Sub

    Public ReadOnly Property GraphicObjectType As EspritConstants.espGraphicObjectType
        Get
            Return _Operation.GraphicObjectType
        End Get
    End Property

    Public ReadOnly Property GraphicsCollectionIndex As Integer
        Get
            Return _Operation.GraphicsCollectionIndex
        End Get
    End Property

    Public Property Grouped As Boolean
        Get
            Return _Operation.Grouped
        End Get
        Set
            _Operation.Grouped = Value
        End Set
    End Property

    Public ReadOnly Property GuiTypeName As String
        Get
            Return _Operation.GuiTypeName
        End Get
    End Property

    Public Sub InsertTechnology(ByVal toolPathIndex As Integer, ByVal technology As EspritTechnology.ITechnology)
        _Operation.InsertTechnology(toolPathIndex, technology)
    End Sub
#Disable Warning IDE0003
    Public ReadOnly Property InsertTechnologyCount As Integer
        Get
            Return _Operation.InsertTechnologyCount
        End Get
    End Property
#Enable Warning IDE0003

    ''' <summary>
    ''' Cache used only by the Technology property further down.
    ''' </summary>
    Private _Technology As EspritTechnology.Technology
#Disable Warning IDE0003
    ''' <summary>
    ''' Because this is Default, a caller can write wrapper(i) as shorthand for
    ''' wrapper.InsertTechnologyItem(i); the index goes to the operation unchanged.
    ''' </summary>
    Default Public ReadOnly Property InsertTechnologyItem(ByVal insertTechnologyIndex As Integer) As EspritTechnology.Technology
#Enable Warning IDE0003
        Get
            Return _Operation.InsertTechnologyItem(insertTechnologyIndex)
        End Get
    End Property

    Public ReadOnly Property Key As String
        Get
            Return _Operation.Key
        End Get
    End Property
    Public Property Layer As Esprit.Layer
        Get
            Return _Operation.Layer
        End Get
        Set
            _Operation.Layer = Value
        End Set
    End Property
    Public ReadOnly Property LengthOfFeed As Double
        Get
            Return _Operation.LengthOfFeed
        End Get
    End Property
    Public ReadOnly Property LengthOfRapid As Double
        Get
            Return _Operation.LengthOfRapid
        End Get
    End Property
    Public Property LineType As EspritConstants.espLineType
        Get
            Return _Operation.LineType
        End Get
        Set
            _Operation.LineType = Value
        End Set
    End Property

    Public Property LineWeight As EspritConstants.espLineWeight
        Get
            Return _Operation.LineWeight
        End Get
        Set
            _Operation.LineWeight = Value
        End Set
    End Property
    Public Sub MakeDirty()
        _Operation.MakeDirty()
    End Sub
    Public Property Name As String
        Get
            Return _Operation.Name
        End Get
        Set
            _Operation.Name = Value
        End Set
    End Property
    Public Property NeedsPartialRebuild As Boolean
        Get
            Return _Operation.NeedsPartialRebuild
        End Get
        Set
            _Operation.NeedsPartialRebuild = Value
        End Set
    End Property

    Public Property NeedsRebuild As Boolean
        Get
            Return _Operation.NeedsRebuild
        End Get
        Set
            _Operation.NeedsRebuild = Value
        End Set
    End Property

    Public ReadOnly Property Parent As Object
        Get
            Return _Operation.Parent
        End Get
    End Property

    Public Sub PartialRebuild()
        _Operation.PartialRebuild()
    End Sub

    ''' <summary>
    ''' showError defaults to False and is passed straight to the operation's own Rebuild.
    ''' </summary>
    Public Sub Rebuild(Optional ByVal showError As Boolean = False)
        _Operation.Rebuild(showError)
    End Sub

    Public Property Rebuildable As Boolean
        Get
            Return _Operation.Rebuildable
        End Get
        Set
            _Operation.Rebuildable = Value
        End Set
    End Property

    Public Sub RemoveInsertTechnology(ByVal insertTechnologyIndex As Integer)
        _Operation.RemoveInsertTechnology(insertTechnologyIndex)
    End Sub

    Public Property Suppress As Boolean
        Get
            Return _Operation.Suppress
        End Get
        Set
            _Operation.Suppress = Value
        End Set
    End Property

    Public Property SuppressRebuildOnModify As Boolean
        Get
            Return _Operation.SuppressRebuildOnModify
        End Get
        Set
            _Operation.SuppressRebuildOnModify = Value
        End Set
    End Property

    Public ReadOnly Property Technology As EspritTechnology.Technology
        Get
            ' Same lazy cast as CustomProperties: the first non-Nothing result is what every later
            ' read returns for the wrapper's lifetime.
            If _Technology Is Nothing Then
                _Technology = DirectCast(_Operation.Technology, EspritTechnology.Technology)
            End If
            Return _Technology
        End Get
    End Property

    Public ReadOnly Property ToolPath As Esprit.ToolPath
        Get
            Return _Operation.ToolPath
        End Get
    End Property
#Disable Warning IDE0003
    Public ReadOnly Property TypeName As String
        Get
            Return _Operation.TypeName
        End Get
    End Property
#Enable Warning IDE0003

End Class
