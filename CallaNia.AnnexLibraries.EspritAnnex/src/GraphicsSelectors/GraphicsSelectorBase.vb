Imports System.Linq
Namespace GraphicsSelectors
Partial Public MustInherit Class GraphicsSelectorBase
                         Implements IDisposable
    Protected aborted As Boolean
    Protected cleared As Boolean
    Protected document As Esprit.Document
    ''' <summary>
    ''' Maps each picked object to the digitize info of the batch it came in. Dictionary.Add throws
    ''' if the same object is reported twice without being removed.
    ''' </summary>
    Protected cn As New Dictionary(Of Object, Esprit.DigitizeInformation)
    Protected selectionLimit As Integer?

    ''' <summary>The selection set that corresponds to this selector.</summary>
    Protected WithEvents selectionSet As Esprit.SelectionSet

    ''' <summary>Invoked when the selection changes due to an item being added or removed.</summary>
    ''' <remarks>This event is *not* invoked when items are added that exceed the SelectionLimit; in this case, the SelectionCompleted event is invoked.</remarks>
    Public Event SelectionChanged()

    ''' <summary>Invoked when the selection is completed, either due to user input (aborted), or due to reaching the selection limit.</summary>
    Public Event SelectionCompleted()

    Private Sub initialize(prompt As String, ParamArray masks() As EspritConstants.espDigitizeType)
        document = EspritManager.Document
        ' A new GUID gives each selector its own uniquely named set in the document, so selectors
        ' do not share picks. Dispose removes the set by this name.
        selectionSet = document.SelectionSets.Add(System.Guid.NewGuid().ToString())
        With selectionSet
            .DigitizePrompt = prompt
            .DigitizeMask = masks
        End With
        ' _Enabled starts False, so this always runs the setter. That clears the new set and makes
        ' it active, and it must come after selectionSet is assigned.
        Me.Enabled = True
    End Sub

    ''' <summary>Initializes a new selector with the given selection, uses a given prompt, and sets the digitizing masks.</summary>
    Public Sub New(prompt As String, ParamArray masks() As EspritConstants.espDigitizeType)
        initialize(prompt, masks)
    End Sub

    ''' <summary>Initializes a new selector with the given selection, uses a given prompt, sets the digitizing masks, and sets the selection limit.</summary>
    Public Sub New(prompt As String, selectionLimit As Integer, ParamArray masks() As EspritConstants.espDigitizeType)
        ' A limit of zero or less leaves selectionLimit empty, which means there is no limit.
        If selectionLimit > 0 Then Me.selectionLimit = selectionLimit
        initialize(prompt, masks)
    End Sub

    ''' <summary>Initializes a new selector with the given selection, uses a given prompt, sets the digitizing masks, and specifies whether the selection can be aborted.</summary>
    Public Sub New(prompt As String, allowAbort As Boolean, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New()
        ' Overrides the property's default of True, which is applied before this constructor body
        ' runs.
        Me.AllowAbort = allowAbort
        initialize(prompt, masks)
    End Sub

    ''' <summary>Clear the selector (but keep it active).</summary>
    Public Sub Clear()
        ' Suppresses SelectionChanged from OnRemove while the set is emptied, so a clear raises no
        ' change events.
        cleared = True
        cn.Clear()
        selectionSet.Clear()
        cleared = False
    End Sub

    ''' <summary>If True, the selection can be aborted.</summary>
    Public Property AllowAbort As Boolean = True

    Private _Enabled As Boolean

    ''' <summary>When false, indicates that the selection is no longer in progress (possibly because the selection was completed or canceled). Set to True to continue selection.</summary>
    Public Overridable Property Enabled As Boolean
        Get
            Return _Enabled
        End Get
        Set(value As Boolean)
            ' Setting the same value again does nothing, so it does not discard the current picks.
            If _Enabled <> value Then
                _Enabled = value
                If _Enabled Then
                    ' Re-enabling resets the abort flag and discards earlier picks, so a restarted
                    ' selection begins empty.
                    aborted = False
                    Clear()
                    TrySetActiveSelectionSet()
                Else
                    TryClearActiveSelectionSet()
                End If
            End If
        End Set
    End Property

    ''' <summary>The user prompt.</summary>
    Public ReadOnly Property Prompt As String
        Get
            Return selectionSet.DigitizePrompt
        End Get
    End Property

    ''' <summary>Releases the current selection set and clears the current selection.</summary>
    Public Sub Reset()
        ' Assigning Nothing to a WithEvents field detaches its handlers, so no further OnAdd,
        ' OnRemove or OnAbort reaches this selector.
        If selectionSet IsNot Nothing Then
            Me.Enabled = False
            Try
                document.SelectionSets.Remove(selectionSet.Name)
            Catch ex As Exception
            End Try
        End If
        selectionSet = Nothing
    End Sub

    ''' <summary>Makes this selector's set the document's active selection set, so that the operator's picks go to it.</summary>
    ''' <returns>True when the set is now the active one.</returns>
    Protected Function TrySetActiveSelectionSet() As Boolean
        Try
            document.ActiveSelectionSet = selectionSet
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Stops this selector's set being the document's active selection set (another selector's active set stays).</summary>
    ''' <returns>True when the set is no longer the active one.</returns>
    Protected Function TryClearActiveSelectionSet() As Boolean
        Try
            If document.ActiveSelectionSet Is selectionSet Then document.ActiveSelectionSet = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub selectionSet_OnAbort() Handles selectionSet.OnAbort
        ' When aborting is not allowed, the abort is ignored and selection stays enabled.
        If Not AllowAbort Then Exit Sub
        aborted = True
        ' Disabled before the event is raised, so handlers see Enabled = False and may set it True
        ' to restart.
        Me.Enabled = False
        RaiseEvent SelectionCompleted()
    End Sub

    Private Sub selectionSet_OnAdd(ByRef Objects As System.Array, ByVal DigitizedInfo As Object) Handles selectionSet.OnAdd
        With cn
            For Each key In Objects
                ' All objects of one batch share the same DigitizedInfo.
                .Add(key, DigitizedInfo)
            Next
        End With
        ' The count comes from the selection set, and reaching or passing the limit ends
        ' selection. For example, with a limit of 3, a batch taking the count from 2 to 4
        ' completes, and that batch raises no SelectionChanged.
        If selectionLimit.HasValue AndAlso (selectionSet.Count >= selectionLimit.Value) Then
            Me.Enabled = False
            RaiseEvent SelectionCompleted()
        Else
            RaiseEvent SelectionChanged()
        End If
    End Sub

    Private Sub selectionSet_OnRemove(ByRef Objects As System.Array) Handles selectionSet.OnRemove
        With cn
            For Each key In Objects
                .Remove(key)
            Next
        End With
        ' Removals made by Clear stay silent.
        If Not cleared Then RaiseEvent SelectionChanged()
    End Sub

#Region "Dispose"
    Private disposedValue As Boolean 'To detect redundant calls
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            Me.cn = Nothing
            Try
                ' A failed removal is swallowed so the references below are still released.
                document.SelectionSets.Remove(selectionSet.Name)
            Catch ex As Exception
            End Try
            Me.selectionSet = Nothing
            Me.document = Nothing
        End If
        ' Set after the first run, so later calls do nothing.
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
Namespace GraphicsSelectors
''' <summary>
''' Keeps a dictionary typed as T next to the base's untyped one. Both classes handle the same
''' selection set events.
''' </summary>
Public Class GraphicsSelectorBase(Of T)
       Inherits GraphicsSelectorBase

    ''' <summary>A dictionary of the selected items for this selection and their digitized data.</summary>
    Protected selection As Dictionary(Of T, Esprit.DigitizeInformation)

    Public Sub New(prompt As String, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, masks)
        ' Created only after the base constructor has already enabled selection.
        selection = New Dictionary(Of T, Esprit.DigitizeInformation)
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks.</summary>
    Public Sub New(prompt As String, selectionLimit As Integer, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, selectionLimit, masks)
        selection = New Dictionary(Of T, Esprit.DigitizeInformation)
    End Sub

    ''' <summary>Initializes a selector for object T with a user-defined prompt and digitize masks, specifying whether the selection can be aborted.</summary>
    Public Sub New(prompt As String, allowAbort As Boolean, ParamArray masks() As EspritConstants.espDigitizeType)
        MyBase.New(prompt, allowAbort, masks)
        selection = New Dictionary(Of T, Esprit.DigitizeInformation)
    End Sub

    ''' <summary>Invoked when the selection changes due to an item being added or removed.</summary>
    Public Shadows Event SelectionChanged()

    ''' <summary>Invoked when the selection is completed, either due to user input (aborted), or due to reaching the selection limit.</summary>
    Public Shadows Event SelectionCompleted()

    ''' <summary>
    ''' OnAbort is handled only in the base, so base completions are passed on to this class's
    ''' shadowing event.
    ''' </summary>
    Private Sub _selectionCompleted() Handles MyBase.SelectionCompleted
        RaiseEvent SelectionCompleted()
    End Sub

    Private Sub selectionSet_OnAdd(ByRef Objects As System.Array, ByVal DigitizedInfo As Object) Handles selectionSet.OnAdd
        With selection
            ' Cast throws InvalidCastException if a picked object is not a T. ToList is there
            ' because ForEach is a List method.
            Objects _
                .Cast(Of T) _
                .ToList _
                .ForEach(Sub(item) .Add(item, DirectCast(DigitizedInfo, Esprit.DigitizeInformation)))
        End With
        If selectionLimit.HasValue AndAlso (selectionSet.Count >= selectionLimit.Value) Then
            Me.Enabled = False
            RaiseEvent SelectionCompleted()
        Else
            RaiseEvent SelectionChanged()
        End If
    End Sub

    Private Sub selectionSet_OnRemove(ByRef Objects As System.Array) Handles selectionSet.OnRemove
        With selection
            Objects _
                .Cast(Of T) _
                .ToList _
                .ForEach(Sub(item) .Remove(item))
        End With
        ' Removals made by Clear stay silent here too.
        If Not cleared Then RaiseEvent SelectionChanged()
    End Sub
End Class
End Namespace
