Option Explicit On
Option Infer Off
Option Strict On

''' <remarks>If further "manager" classes are added to the annex, create an interface defining how they interact with one another
''' and use these methods to synchronize the managers, such as reacting to document open/close/initialize events.</remarks>
Partial Public NotInheritable Class EspritAnnexManager
  Inherits EspritManager

  ''' <summary>
  ''' The shared constructor runs once, before the type is first used. The handlers are therefore
  ''' attached exactly once, however many times the manager is requested.
  ''' </summary>
  Shared Sub New()
    AddHandler BeforeDocumentClose, AddressOf BeforeDocumentCloseHandler
    AddHandler InitializeDocument, AddressOf InitializeDocumentHandler
  End Sub

  Private Sub New(espritApplication As Esprit.Application)
    ' GetEspritManager runs before the base constructor body. The base singleton therefore already
    ' exists and is left unchanged.
    MyBase.New(GetEspritManager(espritApplication))
  End Sub
  ''' <summary>
  ''' Only the first call uses espritApplication. Later calls return the existing instance.
  ''' </summary>
  Public Shared Function GetEspritAnnexManager(espritApplication As Esprit.Application) As EspritAnnexManager
    If _EspritAnnexManager Is Nothing Then
      _EspritAnnexManager = New EspritAnnexManager(espritApplication)
    End If
    Return _EspritAnnexManager
  End Function
  Private Shared _EspritAnnexManager As EspritAnnexManager

  Protected Friend Shared Shadows Sub FinalReleaseComObjects()
    ' This set comes from DocumentCustomProperties, so it is released before the base releases the
    ' document's objects.
    If _OriginalKeysLastRecorded IsNot Nothing Then
      Runtime.InteropServices.Marshal.FinalReleaseComObject(_OriginalKeysLastRecorded)
    End If

    EspritManager.FinalReleaseComObjects()
  End Sub

  Private Shared ReadOnly Property OriginalKeysLastRecorded() As EspritProperties.CustomProperties
    Get
      If _OriginalKeysLastRecorded Is Nothing Then
        ' An existing set is returned through the last argument. A new set is added only when none
        ' is found, so a document holds at most one set with this name.
        If Not CustomPropertyUtilities.HasCustomProperties(DocumentCustomProperties, originalKeysLastRecordedPropertiesName, _OriginalKeysLastRecorded) Then
          _OriginalKeysLastRecorded = CustomPropertyUtilities.AddCustomProperties(DocumentCustomProperties, originalKeysLastRecordedPropertiesName, False, True, Nothing, Nothing)
        End If
      End If
      Return _OriginalKeysLastRecorded
    End Get
  End Property
  Private Shared _OriginalKeysLastRecorded As EspritProperties.CustomProperties

  Public Shared ReadOnly Property SelectionsManager() As SelectionsManager
    Get
      Return _SelectionsManager
    End Get
  End Property
  Private Shared _SelectionsManager As SelectionsManager

  Public Shared ReadOnly Property STL_Models() As STL_Models
    Get
      If _STL_Models Is Nothing Then
        InitializeSTL_Models()
      End If
      Return _STL_Models
    End Get
  End Property
  Private Shared _STL_Models As STL_Models

#Region " BeforeDocumentCloseHandler methods "
  ''' <summary>
  ''' Detaches the closing document's events and drops the caches that belong to it.
  ''' </summary>
  Private Shared Sub BeforeDocumentCloseHandler()
    If Document IsNot Nothing Then
      RemoveHandler Document.BeforeDocumentSave, AddressOf Document_BeforeDocumentSave
      RemoveHandler GraphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
      RemoveHandler GraphicsCollection.OnDelete, AddressOf GraphicsCollection_OnDelete
    End If
    _OriginalKeysLastRecorded = Nothing
    _STL_Models = Nothing
    _SelectionsManager = Nothing
  End Sub

  ''' <summary>
  ''' Starts the per-document state: new caches and SelectionsManager, the document's save and
  ''' graphics collection events, and the original keys.
  ''' </summary>
  Private Shared Sub InitializeDocumentHandler(fileName As String)
    _OriginalKeysLastRecorded = Nothing
    _STL_Models = Nothing
    _SelectionsManager = New SelectionsManager
    ' Removed first, so a document initialized twice keeps one handler each.
    RemoveHandler Document.BeforeDocumentSave, AddressOf Document_BeforeDocumentSave
    RemoveHandler GraphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
    RemoveHandler GraphicsCollection.OnDelete, AddressOf GraphicsCollection_OnDelete
    AddHandler Document.BeforeDocumentSave, AddressOf Document_BeforeDocumentSave
    AddHandler GraphicsCollection.OnCreate, AddressOf GraphicsCollection_OnCreate
    AddHandler GraphicsCollection.OnDelete, AddressOf GraphicsCollection_OnDelete
    RecordOriginalKeys()
  End Sub

  'Handles the Esprit DocComEvent_Event.BeforeDocumentClose event for the active document by adding a handler to the Esprit manager; 
  'using BeforeDocumentClose avoids execution due to Document.Close and Application.Documents.CloseAll
  Private Shared Sub Document_BeforeDocumentSave()
    ' Invariant culture keeps the stored text independent of the user's regional settings.
    Dim timeStamp As String = Now.ToString(System.Globalization.CultureInfo.InvariantCulture)
    'add the current date/time as a document property for each tracked graphic object type
    '(does not save the document)
    For Each type As EspritConstants.espGraphicObjectType In typesTracked
      CustomPropertyUtilities.AddCustomString(OriginalKeysLastRecorded, type.ToString, timeStamp, False, True, Nothing, Nothing)
    Next
  End Sub

#End Region

#Region " GraphicsCollection event methods "
  'Handles the Esprit Graphicseventhandler.Create event for this document by adding a handler to the Esprit manager
  Private Shared Sub GraphicsCollection_OnCreate(graphicsArray As Object)
    Dim graphics As Esprit.GraphicsArray = DirectCast(graphicsArray, Esprit.GraphicsArray)

    ' If the list has not been built yet, it is not updated here. InitializeSTL_Models later reads
    ' every model, including this one, from GraphicsCollection.
    If _STL_Models IsNot Nothing Then
      AddSTL_Models(graphics)
    End If
    ' Keys are recorded for every created object, whether or not the STL list exists.
    RecordOriginalKeys(graphics)
  End Sub

  'Handles the Esprit Graphicseventhandler.Delete event for this document by adding a handler to the Esprit manager
  Private Shared Sub GraphicsCollection_OnDelete(graphicsArray As Object)
    Dim graphics As Esprit.GraphicsArray = DirectCast(graphicsArray, Esprit.GraphicsArray)
    If _STL_Models IsNot Nothing Then
      RemoveSTL_Models(graphics)
    End If
  End Sub
#End Region

  Private Shared Sub AddSTL_Models(graphicsArray As Esprit.GraphicsArray)
    With graphicsArray
      ' Items are indexed from 1 to Count. An empty array skips the loop.
      For c As Integer = 1 To .Count
        Dim stlModel As Esprit.STL_Model = Nothing
        ' On success, IsSTL_Model returns the typed model through its second argument.
        If GraphicObjectUtilities.IsSTL_Model(.Item(c), stlModel) Then
          _STL_Models.Add(stlModel)
        End If
      Next
    End With
  End Sub

  Private Shared Sub InitializeSTL_Models()
    ' With no graphics collection, _STL_Models stays Nothing. STL_Models then returns Nothing and
    ' retries on the next access.
    If GraphicsCollection IsNot Nothing Then
      _STL_Models = New STL_Models
      With _STL_Models
        For Each graphicObject As Esprit.GraphicObject In GraphicsCollection
          If graphicObject.GraphicObjectType = EspritConstants.espGraphicObjectType.espSTL_Model Then
            .Add(CType(graphicObject, Esprit.STL_Model))
          End If
        Next
      End With
    End If
  End Sub

  ''' <summary>
  ''' The CL code under which each operation's original key is also stored in its technology
  ''' parameters.
  ''' </summary>
  Private Const originalKeyCLCode As Integer = 4003
  ''' <summary>
  ''' Documents are searched for the set by this name. Renaming it means sets saved in existing
  ''' documents are no longer found.
  ''' </summary>
  Private Const originalKeysLastRecordedPropertiesName As String = "CallaNia_OriginalKeysLastRecorded"

  ''' <summary>
  ''' One timestamp is stored per type in this list. Any type added here also needs a case in
  ''' RecordOriginalKeys.
  ''' </summary>
  Private Shared ReadOnly typesTracked() As EspritConstants.espGraphicObjectType = {
  EspritConstants.espGraphicObjectType.espPART_OPERATION,
  EspritConstants.espGraphicObjectType.espSOLID
  }

  Private Shared Function OriginalKeysNeedRecording(forType As EspritConstants.espGraphicObjectType) As Boolean
    'this code is used to restore original keys that are lost in revision 2019 when baseGraphicObjects throw exceptions after initial establishment
    Dim lastRecorded As EspritProperties.CustomProperty = Nothing
    ' A type with no timestamp has never been recorded, so it needs recording.
    If Not CustomPropertyUtilities.HasCustomString(OriginalKeysLastRecorded, forType.ToString, lastRecorded) Then
      OriginalKeysNeedRecording = True 'add current date/time for this type
    Else
      'determine whether the original keys need recording based on when the document was last saved and when this type was recorded
      'if the original keys were recorded after the last save, then no need to do this again
      Try
        ' True only when the last save is at least one whole minute after the recorded time. For
        ' example, recorded at 10:00 and saved at 10:05 gives 5, so true; saved at 10:00 gives 0,
        ' so false.
        OriginalKeysNeedRecording = DateDiff(DateInterval.Minute, Date.Parse(CStr(lastRecorded.Value), System.Globalization.CultureInfo.InvariantCulture), CDate(CType(CType(Document, Esprit.IDualDocument).DocumentProperties, Esprit.IDocumentProperties).DateLastSaved)) > 0 'the document is newer than this class type
      Catch ex As Exception
        ' An unreadable stored date, or a missing document, skips recording rather than failing.
        OriginalKeysNeedRecording = False 'just assume the data is bad and don't do anything
      End Try
    End If
  End Function

  Private Shared Sub RecordOriginalKeyToOperation(operation As Esprit.PartOperation)
    'this code is used to restore original keys that are lost in revision 2019 when baseGraphicObjects throw exceptions after initial establishment
    With operation
      Dim properties As EspritProperties.CustomProperties = CType(.CustomProperties, EspritProperties.CustomProperties)
      ' An existing OriginalKey is never overwritten, so the first key recorded is kept across
      ' later key changes.
      If Not CustomPropertyUtilities.HasCustomString(properties, "OriginalKey") Then
        CustomPropertyUtilities.AddCustomString(properties, "OriginalKey", .Key, True, False, Nothing, Nothing)
        'need to add the original key to the parameters since their keys are not maintaned in Esprit
        TechnologyParameterUtilities.AddIntegerCLCode(CType(.Technology, EspritTechnology.Technology), originalKeyCLCode, "OriginalKey").Value = CInt(.Key)
      End If
    End With
  End Sub

  Private Shared Sub RecordOriginalKey(graphicObject As Esprit.IGraphicObject)
    'this code is used to restore original keys that are lost in revision 2019 when baseGraphicObjects throw exceptions after initial establishment
    With graphicObject
      Dim properties As EspritProperties.CustomProperties = CType(.CustomProperties, EspritProperties.CustomProperties)
      If Not CustomPropertyUtilities.HasCustomString(properties, "OriginalKey") Then
        CustomPropertyUtilities.AddCustomString(properties, "OriginalKey", .Key, True, False, Nothing, Nothing)
      End If
    End With
  End Sub

  Private Shared Sub RecordOriginalKeys()
    With Document
      ' Each type is checked separately, so operations can be recorded while solids are skipped,
      ' or the reverse.
      If OriginalKeysNeedRecording(EspritConstants.espGraphicObjectType.espPART_OPERATION) Then
        For Each operation As Esprit.PartOperation In .PartOperations
          RecordOriginalKeyToOperation(operation)
        Next
      End If
      If OriginalKeysNeedRecording(EspritConstants.espGraphicObjectType.espSOLID) Then
        For Each solid As Esprit.Solid In .Solids
          GraphicObjectUtilities.RecordOriginalKey(solid)
        Next
      End If
    End With
  End Sub

  ''' <summary>
  ''' Newly created objects are recorded without the timestamp check. Objects that already have an
  ''' OriginalKey are left unchanged.
  ''' </summary>
  Private Shared Sub RecordOriginalKeys(graphicsArray As Esprit.GraphicsArray)
    'this code is used to restore original keys that are lost in revision 2019 when baseGraphicObjects throw exceptions after initial establishment
    With graphicsArray
      For c As Integer = 1 To .Count
        Dim graphicObject As Esprit.IGraphicObject = .Item(c)
        Select Case graphicObject.GraphicObjectType
          Case EspritConstants.espGraphicObjectType.espPART_OPERATION
            Dim operation As Esprit.PartOperation = TryCast(graphicObject, Esprit.PartOperation)
            ' Objects reporting the operation type that do not cast to PartOperation are skipped.
            If operation IsNot Nothing Then
              RecordOriginalKeyToOperation(operation)
            End If
          Case EspritConstants.espGraphicObjectType.espSOLID
            GraphicObjectUtilities.RecordOriginalKey(graphicObject)
            'add additional graphic object types here if subsequently found to be lost
          Case Else
        End Select
      Next
    End With
  End Sub

  Private Shared Sub RemoveSTL_Models(graphicsArray As Esprit.GraphicsArray)
    With graphicsArray
      For c As Integer = 1 To .Count
        With .Item(c)
          If .GraphicObjectType = EspritConstants.espGraphicObjectType.espSTL_Model Then
            ' The list entry is removed using the deleted object's key.
            _STL_Models.RemoveKey(.Key)
          End If
        End With
      Next
    End With
  End Sub

End Class
