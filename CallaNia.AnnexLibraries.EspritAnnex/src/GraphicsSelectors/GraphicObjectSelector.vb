' Maps the element type T to an Esprit digitize mask and builds the selector's mask array from it,
' then hands that array and the prompt to the GraphicsSelector base. Every constructor looks T up
' in a shared table and pairs the result with a second mask. Which second mask is chosen depends
' on the constructor and, for the limited one, on the limit. The base then creates the selection
' set, applies the prompt and masks, and enables selection.
Namespace GraphicsSelectors

Public Class GraphicObjectSelector(Of T As Esprit.IGraphicObject)
                   Inherits GraphicsSelector(Of T)

    ''' <summary>
    ''' Shared fields in a generic class exist once per constructed type, so each T builds and keeps
    ''' its own copy of this table when a constructor first reads digitizeType.
    ''' </summary>
    Private Shared _digitizeType As Dictionary(Of Type, EspritConstants.espDigitizeType)
    Private Shared ReadOnly Property digitizeType As Dictionary(Of Type, EspritConstants.espDigitizeType)
        Get
            If _digitizeType Is Nothing Then
                ' Keys are exact types, so GetType(T) must equal one of them; otherwise the
                ' dictionary indexer throws KeyNotFoundException during construction.
                _digitizeType = New Dictionary(Of Type, EspritConstants.espDigitizeType)() From {
                    {GetType(Esprit.IAnnotation), EspritConstants.espDigitizeType.espANNOTATION},
                     {GetType(Esprit.IArc), EspritConstants.espDigitizeType.espARC},
                      {GetType(Esprit.ICircle), EspritConstants.espDigitizeType.espCIRCLE},
                       {GetType(Esprit.ICurve), EspritConstants.espDigitizeType.espCURVE},
                        {GetType(Esprit.Dimension), EspritConstants.espDigitizeType.espDIMENSION},
                         {GetType(Esprit.IDraftConicFeature), EspritConstants.espDigitizeType.espDRAFT_ELLIPSE},
                          {GetType(Esprit.IFeatureChain), EspritConstants.espDigitizeType.espFEATURECHAIN},
                           {GetType(Esprit.IFeaturePtop), EspritConstants.espDigitizeType.espFEATUREPTOP},
                            {GetType(Esprit.IFeatureSet), EspritConstants.espDigitizeType.espFEATURESET},
                             {GetType(Esprit.Hatch), EspritConstants.espDigitizeType.espHATCH},
                              {GetType(Esprit.Leader), EspritConstants.espDigitizeType.espLEADER},
                               {GetType(Esprit.ILine), EspritConstants.espDigitizeType.espLINE},
                                {GetType(Esprit.IPoint), EspritConstants.espDigitizeType.espLOC},
                                 {GetType(Esprit.IRuledFeature), EspritConstants.espDigitizeType.espFEATURE_RULED},
                                  {GetType(Esprit.ISegment), EspritConstants.espDigitizeType.espSEG},
                                               {GetType(Esprit.ISolid), EspritConstants.espDigitizeType.espSOLID},
                                                {GetType(Esprit.ISTL_Model), EspritConstants.espDigitizeType.espSTL},
                                                 {GetType(Esprit.IWorkCoordinate), EspritConstants.espDigitizeType.espUCS}
                                            }
                _digitizeType.Add(GetType(Esprit.PartOperation), EspritConstants.espDigitizeType.espPartInstance)
            End If

            Return _digitizeType
        End Get
    End Property

    Public Sub New(prompt As String)
        ' Always pairs T's mask with espLOOKAT, so ArcSelector gets {espARC, espLOOKAT}.
        MyBase.New(prompt, new EspritConstants.espDigitizeType() {digitizeType(GetType(T)), EspritConstants.espDigitizeType.espLOOKAT})
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks.</summary>
    Public Sub New(prompt As String, selectionLimit As Integer)
        ' A limit above 1 gets espLOOKAT as the second mask; a limit of 1, 0 or below gets the raw
        ' value 3003. For example, ArcSelector with limit 1 passes {espARC, 3003}. The base keeps
        ' only limits above 0.
        MyBase.New(prompt, selectionLimit, If(selectionLimit > 1, 
                                               {digitizeType(GetType(T)), EspritConstants.espDigitizeType.espLOOKAT},
                                               {digitizeType(GetType(T)), CType(3003, EspritConstants.espDigitizeType)}))
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks, specifying whether the selection can be aborted.</summary>
    Public Sub New(prompt As String, allowAbort As Boolean)
        ' Uses the same 3003 second mask as the single-item limit, whatever allowAbort is.
        MyBase.New(prompt, allowAbort, {digitizeType(GetType(T)), CType(3003, EspritConstants.espDigitizeType)})
    End Sub

End Class

End Namespace
