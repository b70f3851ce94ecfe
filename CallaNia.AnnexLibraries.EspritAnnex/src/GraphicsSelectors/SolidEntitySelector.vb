' Provides typed pickers for solid-model edges, faces, loops and vertices. The generic
' SolidEntitySelector looks up the digitize type that matches its type argument in a shared table
' built on first use. It passes that type as a one-element array to a GraphicsSelector base
' constructor, along with the prompt and either a selection limit or an abort flag. The four
' concrete classes only fix the type argument and forward their constructors unchanged.
Namespace GraphicsSelectors
    Public Class SolidEntitySelector(Of T As EspritSolids.ISolidEntity)
        Inherits GraphicsSelector(Of T)

        ''' <summary>
        ''' Shared fields of a generic class exist separately for each closed type, so this table is
        ''' built once per type argument.
        ''' </summary>
        Private Shared _digitizeType As Dictionary(Of Type, EspritConstants.espDigitizeType)

        ''' <summary>
        ''' Lookup uses the exact Type of T, so any T other than the four listed interfaces makes
        ''' the indexer throw KeyNotFoundException before the base constructor is reached.
        ''' </summary>
        Private Shared ReadOnly Property digitizeType As Dictionary(Of Type, EspritConstants.espDigitizeType)
            Get
                If _digitizeType Is Nothing Then
                    _digitizeType = New Dictionary(Of Type, EspritConstants.espDigitizeType) From {
                        {GetType(EspritSolids.ISolidEdge), EspritConstants.espDigitizeType.espDigitizeEdge},
                        {GetType(EspritSolids.ISolidFace), EspritConstants.espDigitizeType.espDigitizeFace},
                        {GetType(EspritSolids.ISolidLoop), EspritConstants.espDigitizeType.espDigitizeLoop},
                        {GetType(EspritSolids.ISolidVertex), EspritConstants.espDigitizeType.espDigitizeVertex}
                    }
                End If
                Return _digitizeType
            End Get
        End Property

        Public Sub New(ByVal prompt As String)
            ' For example, SolidFaceSelector arrives here with T = ISolidFace, so the base
            ' receives {espDigitizeFace}.
            MyBase.New(prompt, {digitizeType(GetType(T))})
        End Sub

        ''' <summary>
        ''' The Integer and Boolean overloads are told apart by argument type, each reaching the
        ''' matching base constructor.
        ''' </summary>
        Public Sub New(ByVal prompt As String, ByVal selectionLimit As Integer)
            MyBase.New(prompt, selectionLimit, {digitizeType(GetType(T))})
        End Sub

        Public Sub New(ByVal prompt As String, ByVal allowAbort As Boolean)
            MyBase.New(prompt, allowAbort, {digitizeType(GetType(T))})
        End Sub

    End Class

    ''' <summary>
    ''' Fixes T to edges; the vertex, face and loop classes below follow the same forwarding
    ''' pattern.
    ''' </summary>
    Public Class SolidEdgeSelector
        Inherits SolidEntitySelector(Of EspritSolids.ISolidEdge)

        Public Sub New(ByVal prompt As String)
            MyBase.New(prompt)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal selectionLimit As Integer)
            MyBase.New(prompt, selectionLimit)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal allowAbort As Boolean)
            MyBase.New(prompt, allowAbort)
        End Sub

    End Class

    Public Class SolidFaceSelector
        Inherits SolidEntitySelector(Of EspritSolids.ISolidFace)

        Public Sub New(ByVal prompt As String)
            MyBase.New(prompt)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal selectionLimit As Integer)
            MyBase.New(prompt, selectionLimit)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal allowAbort As Boolean)
            MyBase.New(prompt, allowAbort)
        End Sub

    End Class

    Public Class SolidLoopSelector
        Inherits SolidEntitySelector(Of EspritSolids.ISolidLoop)

        Public Sub New(ByVal prompt As String)
            MyBase.New(prompt)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal selectionLimit As Integer)
            MyBase.New(prompt, selectionLimit)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal allowAbort As Boolean)
            MyBase.New(prompt, allowAbort)
        End Sub

    End Class

    Public Class SolidVertexSelector
        Inherits SolidEntitySelector(Of EspritSolids.ISolidVertex)

        Public Sub New(ByVal prompt As String)
            MyBase.New(prompt)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal selectionLimit As Integer)
            MyBase.New(prompt, selectionLimit)
        End Sub

        Public Sub New(ByVal prompt As String, ByVal allowAbort As Boolean)
            MyBase.New(prompt, allowAbort)
        End Sub

    End Class

End Namespace
