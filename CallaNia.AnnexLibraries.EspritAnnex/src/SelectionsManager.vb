' Keeps named, saved selections of Esprit geometry for the active document as a shared
' name-to-string dictionary, where each string comes from Document.EncodeTechnologyGeometry and is
' turned back into objects with DecodeTechnologyGeometry. The dictionary is filled lazily on first
' access from a custom-property group in the document and, once per document, from a Groups.csv
' file in the Esprit user folder; SaveSelections writes it back to that property group. Save,
' replace, rename, remove and sort all work on the same dictionary and raise SelectionsChanged
' after loading, adding, removing, renaming or sorting, while a second dictionary caches decoded
' objects per name. A separate STL_Models class keeps STL_Model objects in a shared dictionary
' reached by key or by 1-based position.
Imports System.Linq.Enumerable
Imports Esprit
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class SelectionsManager

#Region "Public Interface"
#Region "Properties"

    ''' <summary>
    ''' Built on the first read: every property of the selection-manager group is copied in (name to
    ''' encoded string), then groups from Groups.csv are merged in if their names are not already
    ''' present and lack the active-group prefix. Later reads return the same dictionary until a
    ''' sort replaces it.
    ''' </summary>
    Private Shared ReadOnly Property SavedSelections As Dictionary(Of String, String)
        Get
            ' Load the saved selections if we haven't already.
            If _SavedSelections Is Nothing Then
                _SavedSelections = New Dictionary(Of String, String)
                ' Cleared before the lookup below, which is given this field as its last argument
                ' to receive the property group.
                selectionManagerProperties = Nothing
                If CustomPropertyUtilities.HasCustomProperties(EspritManager.DocumentCustomProperties, selectionManagerPropertiesName, selectionManagerProperties) Then
                    For Each customProperty As EspritProperties.CustomProperty In selectionManagerProperties
                        _SavedSelections.Add(customProperty.Name, customProperty.Value.ToString())
                    Next
                End If

                ' Uncache the objects because their handles probably have changed.
                selectionObjects = New Dictionary(Of String, Array)

                ' Now check if old groups have been saved to consistently restore them.
                Dim oldGroupsArray = GetOldGroups(documentCustomProperties)

                If oldGroupsArray IsNot Nothing AndAlso oldGroupsArray.Any Then
                    ' Headers are read only while index is below lastIndex, so a header on the
                    ' final line is not read, since no member lines could follow it; a one-line
                    ' file is still read once because the Do body runs before the test.
                    Dim index = 0, lastIndex = oldGroupsArray.Count - 1
                    ' Splitting on a quote followed by a comma turns a header such as "Pockets",3
                    ' into two items, "Pockets and 3, while commas inside the quoted name do not
                    ' split it.
                    Dim csvSeparators = {""","}

                    Do
                        Dim oldGroupsCsvLine = oldGroupsArray(index)
                        Dim csvItems = oldGroupsCsvLine.Split(csvSeparators, StringSplitOptions.None)

                        ' Must account for the possibility that other processes write to the csv file whose lines
                        ' have numbers of values that vary;  any with exactly two values are groups (name, count).
                        If csvItems.Count = 2 Then
                            Dim groupName = StringUtilities.UnquoteMe(csvItems(0))
                            Dim groupCount As Integer

                            ' A group is imported only if its name is not already a saved
                            ' selection, so document properties win over the file; it must also
                            ' not be the active group and must have a positive count.
                            If Not _SavedSelections.ContainsKey(groupName) AndAlso
                               Not groupName.StartsWith(oldGroupsActiveGroupNamePrefix) AndAlso
                               Integer.TryParse(csvItems(1), groupCount) AndAlso groupCount > 0 Then
                                ' GetGroupMembers moves index onto the group's last member line,
                                ' so the increment at the loop's end lands on the next header.
                                Dim groupMembers = GetGroupMembers(index, groupCount, oldGroupsArray)

                                ' Save it in the format expected by the decoder.
                                If Not String.IsNullOrWhiteSpace(groupMembers) Then
                                    ' Substring(1) drops the leading pipe: members "|5,0|7,2" are
                                    ' stored as "5,0|7,2".
                                    _SavedSelections.Add(groupName, groupMembers.Substring(1))
                                End If
                            Else
                                ' Steps over the member lines of a group that isn't imported, by
                                ' the count held in groupCount, so they aren't read as headers.
                                index += groupCount
                            End If
                        End If

                        index += 1
                    Loop While index < lastIndex

                    ' Mark the document as needing to be saved once the groups have been imported from the
                    ' Groups.csv file.
                    If CustomPropertyUtilities.AddCustomBoolean(documentCustomProperties,
                                                              oldGroupsImportedPropertyName,
                                                              True, False, True, Nothing, Nothing) IsNot Nothing Then
                        ' The stored flag is what GetOldGroups checks; marking the document
                        ' unsaved lets the flag and the imported selections be written on the next
                        ' save, after which the file is no longer read.
                        EspritManager.Document.Saved = False
                    End If
                End If

                ' Raised only on the loading read, so listeners learn the list now exists.
                RaiseEvent SelectionsChanged()
            End If

            Return _SavedSelections
        End Get
    End Property

    ''' <summary>
    ''' Callers receive the live dictionary, so changes they make to it raise no SelectionsChanged.
    ''' </summary>
    Public Shared Function GetSavedSelections() As Dictionary(Of String, String)
        Return SavedSelections
    End Function

    ''' <summary>
    ''' Adds the stored active group's objects to EspritManager.Group without adding them to
    ''' SavedSelections. The group comes from the first property in the selection-manager group
    ''' whose name starts with "ActiveGroup at ", or, only when that property group doesn't exist,
    ''' from the active-group block of Groups.csv, which GetOldGroups returns only until the import
    ''' flag is set.
    ''' </summary>
    Friend Shared Sub GetActiveSelection()
        Dim customProperty As EspritProperties.CustomProperty, decodedOldGroupsActiveFeaturesString As String = Nothing
        Dim oldGroupsArray As String()
        Dim selectionProperties As EspritProperties.CustomProperties = Nothing

        ' Prefer the active group saved in the document's custom properties;  otherwise fall back to the
        ' Groups.csv file.
        If (CustomPropertyUtilities.HasCustomProperties(EspritManager.DocumentCustomProperties, selectionManagerPropertiesName, selectionProperties)) Then
            ' The active group is the first one with that prefix.
            customProperty = selectionProperties.Cast(Of EspritProperties.CustomProperty)().FirstOrDefault(
                Function(ByVal item As EspritProperties.CustomProperty) item.Name.StartsWith(oldGroupsActiveGroupNamePrefix))
            ' With no active-group property the string stays Nothing and nothing is added.
            If customProperty IsNot Nothing Then
                decodedOldGroupsActiveFeaturesString = customProperty.Value.ToString()
            End If
        Else
            ' We won't add these to the saved selections, only make the active group.
            oldGroupsArray = GetOldGroups(EspritManager.DocumentCustomProperties)

            If oldGroupsArray IsNot Nothing AndAlso oldGroupsArray.Any Then
                ' Looking for the active group, so no need to examine all the lines.
                Dim index = 0, lastIndex = oldGroupsArray.Count - 1
                Dim csvSeparators = {""","}

                Do
                    Dim oldGroupsCsvLine = oldGroupsArray(index)
                    Dim csvItems = oldGroupsCsvLine.Split(csvSeparators, StringSplitOptions.None)

                    ' Must account for the possibility that other processes write to the csv file whose lines
                    ' have numbers of values that vary;  any with exactly two values are groups (name, count).
                    If csvItems.Count = 2 Then
                        Dim groupName = StringUtilities.UnquoteMe(csvItems(0))
                        Dim groupCount As Integer

                        ' Only the first header with the active-group prefix and a positive count
                        ' is used.
                        If groupName.StartsWith(oldGroupsActiveGroupNamePrefix) AndAlso
                           Integer.TryParse(csvItems(1), groupCount) AndAlso groupCount > 0 Then
                            ' The null-conditional call yields Nothing instead of calling
                            ' Substring when none of the member lines has three parsable values.
                            decodedOldGroupsActiveFeaturesString = GetGroupMembers(index, groupCount, oldGroupsArray)?.Substring(1)

                            ' Only one active group is written to the Groups.csv file, so no need to look farther.
                            Exit Do
                        End If

                        ' Skip the lines of this group's members.
                        index += groupCount
                    End If

                    index += 1
                Loop While index < lastIndex
            End If
        End If

        If Not String.IsNullOrWhiteSpace(decodedOldGroupsActiveFeaturesString) Then
            Dim decodedSelection As List(Of Object)

            ' The decoded result is cast to Object(); null entries in it are skipped when adding
            ' to the group.
            decodedSelection = DirectCast(EspritManager.Document.DecodeTechnologyGeometry(decodedOldGroupsActiveFeaturesString), Object()).ToList()

            decodedSelection.ForEach(
                Sub(ByVal item As Object)
                    If item IsNot Nothing Then
                        Call EspritManager.Group.Add(item)
                    End If
                End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Reads the groupCount member lines after the header at currentLineIndex, advancing that ByRef
    ''' index past each one, rejected lines included, so the caller resumes after the group. Quotes
    ''' are removed and each line is split on commas; only lines with exactly three values whose
    ''' first and third parse as integers add "|seqno,index". Example: 5,"Edge",0 and 7,"Face",2
    ''' give "|5,0|7,2"; if no line qualifies, the result is Nothing.
    ''' </summary>
    Private Shared Function GetGroupMembers(ByRef currentLineIndex As Integer,
                                ByVal groupCount As Integer,
                                ByVal oldGroups As String()) As String
        Dim returnValue As String = Nothing

        For seqnoPairIndex = 1 To groupCount
            currentLineIndex += 1
            Dim csvItems = oldGroups(currentLineIndex).Replace("""", String.Empty).Split({","}, StringSplitOptions.None)

            ' Must account for the possibility that other processes write to the csv file whose lines
            ' have numbers of values that vary;  we want those with exactly three values, whose first
            ' and last are the object's seqno and index.
            Dim objectSeqno As Integer, objectIndex As Integer

            If csvItems.Count = 3 AndAlso Integer.TryParse(csvItems(0), objectSeqno) AndAlso
               Integer.TryParse(csvItems(2), objectIndex) Then
                returnValue &= "|" & objectSeqno & "," & objectIndex
            End If
        Next

        Return returnValue
    End Function

    ''' <summary>
    ''' Returns the lines of Groups.csv only when the file exists and the imported flag read from
    ''' the properties isn't True; a failed read is swallowed and, like the other cases, gives
    ''' Nothing.
    ''' </summary>
    Private Shared Function GetOldGroups(ByVal documentCustomProperties As EspritProperties.CustomProperties) As String()
        Dim groupsCsvFilename = IO.Path.Combine(ApplicationUtilities.EspritUserFolder, "Groups.csv")

        If IO.File.Exists(groupsCsvFilename) Then
            ' Only import from the Groups.csv file once.
            If Not CustomPropertyUtilities.GetCustomBooleanValue(documentCustomProperties, oldGroupsImportedPropertyName, Nothing).Equals(True) Then
                Try
                    ' All our if-conditions were met; import them to our collection before proceeding.
                    Return IO.File.ReadAllLines(groupsCsvFilename)
                Catch ex As Exception
                End Try
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the selections into the document's custom properties ahead of a save.
    ''' </summary>
    Private Sub document_BeforeDocumentSave()
        SaveSelections()
    End Sub

    ''' <summary>
    ''' Decodes the named selection and adds each non-null object to the active selection set, or to
    ''' EspritManager.Group when there is none. Returns False when the name is unknown, the decoded
    ''' value is not an Object() array, or the array is empty; a Nothing from TryGetDecodedObjects
    ''' counts as False in the If.
    ''' </summary>
    Public Shared Function ActivateSavedSelection(ByVal selectionName As String) As Boolean
        Dim returnDecodedObjects As Object() = Nothing

        If TryGetDecodedObjects(selectionName, returnDecodedObjects) Then
            ' If there's no active selection set, then add the objects to the active group.
            If EspritManager.Document.ActiveSelectionSet Is Nothing Then
                returnDecodedObjects.ToList.ForEach(
                    Sub(ByVal item As Object)
                        If item IsNot Nothing Then
                            Call EspritManager.Group.Add(item)
                        End If
                    End Sub)
            Else
                returnDecodedObjects.ToList.ForEach(
                    Sub(ByVal item As Object)
                        If item IsNot Nothing Then
                            Call EspritManager.Document.ActiveSelectionSet.Add(item)
                        End If
                    End Sub)
            End If

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing for an unknown name, otherwise whether the decoded array has items (Nothing
    ''' if it isn't an Object()). Decoded arrays are cached by name in selectionObjects; reading
    ''' SavedSelections first ensures that cache has been created.
    ''' </summary>
    Private Shared Function TryGetDecodedObjects(ByVal selectionName As String,
                                                 ByRef returnDecodedObjects As Object()) As Boolean?
        Dim selectionString As String = Nothing

        If SavedSelections.TryGetValue(selectionName, selectionString) Then
            Dim selectedObjects As Array = Nothing

            If Not selectionObjects.TryGetValue(selectionName, selectedObjects) Then
                selectedObjects = EspritManager.Document.DecodeTechnologyGeometry(selectionString)
                selectionObjects.Add(selectionName, selectedObjects)
            End If

            returnDecodedObjects = TryCast(selectedObjects, Object())

            Return returnDecodedObjects?.Any
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Passes every current name to GetUniqueFeatureName so the result does not collide with a
    ''' saved selection.
    ''' </summary>
    Public Shared Function GetUniqueSelectionName(ByVal baseName As String) As String
        Return StringUtilities.GetUniqueFeatureName(baseName, GetSavedSelections.Keys.ToList)
    End Function

    ''' <summary>
    ''' Dictionary.Remove uses the dictionary's case-sensitive comparer, so the name must match
    ''' exactly.
    ''' </summary>
    Public Shared Function RemoveSelection(ByVal selectionName As String) As Boolean
        If SavedSelections.Remove(selectionName) Then
            RaiseEvent SelectionsChanged()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Throws on a blank new name. Renames only when selectionName exists and newName does not;
    ''' both checks ignore case, so a new name that differs from an existing one only by case
    ''' returns False. The encoded string moves to the new key.
    ''' </summary>
    Public Shared Function RenameSelection(ByVal selectionName As String,
                                           ByVal newName As String) As Boolean
        If String.IsNullOrWhiteSpace(newName) Then
            Throw New ArgumentException("Name cannot be null or empty.", "newName")
        Else
            If SavedSelectionExists(selectionName) AndAlso Not SavedSelectionExists(newName) Then
                SavedSelections.Add(newName, SavedSelections(selectionName))
                SavedSelections.Remove(selectionName)
                RaiseEvent SelectionsChanged()
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Stores under the name even when it already exists; the Boolean result is discarded.
    ''' </summary>
    Public Shared Sub ReplaceSelection(ByVal selectionName As String,
                                       Optional selectionSetToSave As SelectionSet = Nothing)
        SaveOrReplaceSelection(selectionName, True, selectionSetToSave)
    End Sub

    ''' <summary>
    ''' Encodes the objects of selectionSetToSave, by default the active selection set, or a new set
    ''' filled from the current group when none is active, and stores the string under
    ''' selectionName. Returns True when the string was stored: always with allowReplace, otherwise
    ''' only for a new name. SelectionsChanged is raised only when a new name is added. Example:
    ''' SaveSelection on an existing name returns False and leaves the stored string unchanged.
    ''' </summary>
    Private Shared Function SaveOrReplaceSelection(ByVal selectionName As String,
                                                   ByVal allowReplace As Boolean,
                                                   Optional selectionSetToSave As SelectionSet = Nothing) As Boolean
        Dim selectionString As String

        If selectionSetToSave Is Nothing Then
            ' Default to the active selection set.
            If EspritManager.Document.ActiveSelectionSet Is Nothing Then
                selectionSetToSave = SelectionSetUtilities.GetSelectionSet
                selectionSetToSave.AddGroup()  ' Only the group will stick around after we return.
            Else
                selectionSetToSave = EspritManager.Document.ActiveSelectionSet
            End If
        End If

        ' Computed before the dictionary changes, since afterwards the name would always be
        ' present.
        Dim selectionSaved As Boolean = allowReplace OrElse Not SavedSelections.ContainsKey(selectionName)
        With selectionSetToSave.Cast(Of Object)()
            Dim selection As Array = .ToArray

            ' This string is what SaveSelections persists and TryGetDecodedObjects decodes.
            selectionString = EspritManager.Document.EncodeTechnologyGeometry(selection)

            If SavedSelections.ContainsKey(selectionName) Then
                If allowReplace Then
                    SavedSelections(selectionName) = selectionString
                End If
            Else
                SavedSelections.Add(selectionName, selectionString)
                RaiseEvent SelectionsChanged()
            End If

            ' An existing cache entry is replaced only when the string was stored; a name absent
            ' from the cache gets the new objects either way.
            If selectionObjects?.ContainsKey(selectionName) Then
                If selectionSaved Then
                    selectionObjects(selectionName) = CType(.ToArray, System.Array)
                End If
            Else
                selectionObjects.Add(selectionName, CType(.ToArray, System.Array))
            End If
        End With

        ' Called in every case, whether the set was created here, is the active set or came from
        ' the caller.
        SelectionSetUtilities.RemoveSelectionSet(selectionSetToSave)

        Return selectionSaved
    End Function

    ''' <summary>
    ''' Same path as ReplaceSelection but refuses an existing name, returning False.
    ''' </summary>
    Public Shared Function SaveSelection(ByVal selectionName As String,
                                         Optional selectionSetToSave As SelectionSet = Nothing) As Boolean
        Return SaveOrReplaceSelection(selectionName, False, selectionSetToSave)
    End Function

    ''' <summary>
    ''' Case-insensitive ordinal scan over every key, unlike the dictionary's own lookups, which are
    ''' case-sensitive.
    ''' </summary>
    Public Shared Function SavedSelectionExists(ByVal name As String) As Boolean
        Return SavedSelections.Any(Function(ByVal entry As KeyValuePair(Of String, String)) As Boolean
                                       Return entry.Key.Equals(name, StringComparison.OrdinalIgnoreCase)
                                   End Function)
    End Function
#End Region

#Region "Public Members"
#Region "Sort"
    ''' <summary>
    ''' Leading number of a name: "  12 Pockets" matches "  12", TrimStart leaves "12", result 12; a
    ''' name without leading digits gives Nothing.
    ''' </summary>
    Private Shared Function GetSelectionNumber(ByVal selectionName As String) As Integer?
        Dim matchValue = IsNumberedRegex.Match(selectionName)
        If matchValue.Success Then
            Return CInt(matchValue.Value.TrimStart)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Anchored at the start and allowing leading whitespace; created once and shared.
    ''' </summary>
    Private Shared ReadOnly Property IsNumberedRegex As System.Text.RegularExpressions.Regex
        Get
            If _IsNumberedRegex Is Nothing Then
                _IsNumberedRegex = New System.Text.RegularExpressions.Regex("^\s*\d+")
            End If

            Return _IsNumberedRegex
        End Get
    End Property

    ''' <summary>
    ''' Used by SortNumerically to separate numbered names from the rest.
    ''' </summary>
    Private Shared Function IsNumbered(ByVal selection As KeyValuePair(Of String, String)) As Boolean
        Return IsNumberedRegex.Match(selection.Key).Success
    End Function

    ''' <summary>
    ''' Rebuilds the property group from scratch: the old group is removed first so removed or
    ''' renamed selections are not left behind, and a new group is added only when there is at least
    ''' one selection. Each selection becomes a custom string named after it that holds its encoded
    ''' value.
    ''' </summary>
    Public Shared Sub SaveSelections()
        CustomPropertyUtilities.RemoveCustomProperty(documentCustomProperties, selectionManagerPropertiesName)

        If SavedSelections.Any Then
            selectionManagerProperties = CustomPropertyUtilities.AddCustomProperties(documentCustomProperties,
                                                                                    selectionManagerPropertiesName,
                                                                                    False, True, Nothing, Nothing)

            For Each savedSelection In SavedSelections
                CustomPropertyUtilities.AddCustomString(selectionManagerProperties, savedSelection.Key, savedSelection.Value, False, True, Nothing, Nothing)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the dictionary from the entries ordered by name with the default string comparison,
    ''' then notifies listeners so they re-read it.
    ''' </summary>
    Public Shared Sub SortAscending()
        _SavedSelections = SavedSelections.OrderBy(Function(ByVal entry As KeyValuePair(Of String, String))
                                                       Return entry.Key
                                                   End Function).ToDictionary(Function(entry) entry.Key, Function(entry) entry.Value)
        RaiseEvent SelectionsChanged()
    End Sub

    ''' <summary>
    ''' Same as SortAscending with the name order reversed.
    ''' </summary>
    Public Shared Sub SortDescending()
        _SavedSelections = SavedSelections.OrderByDescending(Function(ByVal entry As KeyValuePair(Of String, String))
                                                                 Return entry.Key
                                                             End Function).ToDictionary(Function(entry) entry.Key, Function(entry) entry.Value)
        RaiseEvent SelectionsChanged()
    End Sub

    ''' <summary>
    ''' Names starting with a number come first, ordered by that number; names sharing a number keep
    ''' name order because the second OrderBy is stable. All other names follow in name order.
    ''' Example: "10 a", "2 b", "Misc", "2 a" become "2 a", "2 b", "10 a", "Misc".
    ''' </summary>
    Public Shared Sub SortNumerically()
        Dim combined = SavedSelections.Where(Function(ByVal entry As KeyValuePair(Of String, String))
                                                 Return IsNumbered(entry)
                                             End Function
                                        ).OrderBy(Function(ByVal entry As KeyValuePair(Of String, String))
                                                      Return entry.Key
                                                  End Function
                                             ).OrderBy(Function(ByVal entry As KeyValuePair(Of String, String))
                                                           ' Only entries that passed IsNumbered reach this
                                                           ' selector, so GetSelectionNumber has a value here.
                                                           Return GetSelectionNumber(entry.Key).Value
                                                       End Function
                                                  ).Concat(
                    SavedSelections.Where(Function(ByVal entry As KeyValuePair(Of String, String))
                                              Return Not IsNumbered(entry)
                                          End Function
                                    ).OrderBy(Function(ByVal entry As KeyValuePair(Of String, String))
                                                  Return entry.Key
                                              End Function
                             )
                    )

        _SavedSelections = combined.ToDictionary(Function(entry) entry.Key, Function(entry) entry.Value)
        RaiseEvent SelectionsChanged()
    End Sub
#End Region
#End Region
#End Region

#Region "Private Interface"
    ''' <summary>
    ''' The first name is the custom-property group holding one string per saved selection; the
    ''' import flag's name nests under it, and the prefix marks the active group in Groups.csv.
    ''' </summary>
    Private Shared ReadOnly selectionManagerPropertiesName As String = "Accessories.SelectionManager",
                            oldGroupsImportedPropertyName As String = selectionManagerPropertiesName & ".OldGroupsCsvImported",
                            oldGroupsActiveGroupNamePrefix As String = "ActiveGroup at "

    ''' <summary>
    ''' Shared, so handlers hear changes without needing an instance.
    ''' </summary>
    Public Shared Event SelectionsChanged()

    Private espritDocument As Document
    ''' <summary>
    ''' selectionManagerProperties holds the group last found on load or created by SaveSelections.
    ''' </summary>
    Private Shared documentCustomProperties As EspritProperties.CustomProperties,
                   selectionManagerProperties As EspritProperties.CustomProperties
#End Region

    ''' <summary>
    ''' Decoded objects per selection name, replaced by an empty dictionary each time
    ''' SavedSelections loads.
    ''' </summary>
    Private Shared selectionObjects As Dictionary(Of String, System.Array)

    ''' <summary>
    ''' Name to encoded geometry string; Nothing until SavedSelections first loads it, then replaced
    ''' by each sort.
    ''' </summary>
    Private Shared _SavedSelections As Dictionary(Of String, String)

    Private Shared _IsNumberedRegex As System.Text.RegularExpressions.Regex
End Class

''' <summary>
''' The dictionary is Shared, so every instance sees the same models, and each construction replaces
''' them with an empty dictionary.
''' </summary>
Public Class STL_Models
    Implements IEnumerable
#Region "Public Interface"
#Region "Properties"

    ''' <summary>
    ''' An entry with the same key is removed first, so the new model replaces it instead of raising
    ''' a duplicate-key exception; returns the model passed in.
    ''' </summary>
    Friend Function Add(ByVal stlModel As STL_Model) As STL_Model
        Dim key = stlModel.Key

        With mCol
            If .ContainsKey(key) Then .Remove(key)

            .Add(key, stlModel)
        End With

        Return stlModel
    End Function

    ''' <summary>
    ''' An Integer is a 1-based position in the dictionary's enumeration order (1 is the first
    ''' entry; 0 or above Count gives Nothing); a String is a key lookup; any other type, Long or
    ''' Short included, gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal indexNameOrNumber As Object) As STL_Model
        Get
            With mCol
                If TypeOf indexNameOrNumber Is Integer Then
                    If CInt(indexNameOrNumber) > 0 AndAlso
                       CInt(indexNameOrNumber) <= .Count Then
                        Return .ElementAt(CInt(indexNameOrNumber) - 1).Value
                    End If
                ElseIf TypeOf indexNameOrNumber Is String Then
                    Dim returnValue As STL_Model = Nothing

                    If .TryGetValue(CStr(indexNameOrNumber), returnValue) Then
                        Return returnValue
                    End If
                End If
            End With

            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property Count As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Shared ReadOnly Property Document As Document
        Get
            Return EspritManager.Document
        End Get
    End Property
#End Region
#End Region

#Region "Private Interface"
#Region "Properties"

    Private Shared mCol As Dictionary(Of String, STL_Model)
#End Region
#End Region

    ''' <summary>
    ''' Enumerates the dictionary itself, so For Each yields KeyValuePair(Of String, STL_Model)
    ''' items, not STL_Model.
    ''' </summary>
    Private Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator()
    End Function

    ''' <summary>
    ''' Any exception from Remove, such as for a Nothing key, is swallowed; an unknown key removes
    ''' nothing.
    ''' </summary>
    Friend Sub RemoveKey(ByVal key As String)
        Try
            mCol.Remove(key)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same index rules as Item: a 1-based Integer position or a String key; out-of-range
    ''' positions, unknown keys and other types remove nothing.
    ''' </summary>
    Public Shared Sub Remove(ByVal indexNameOrNumber As Object)
        With mCol
            If TypeOf indexNameOrNumber Is Integer Then
                If CInt(indexNameOrNumber) > 0 AndAlso
                   CInt(indexNameOrNumber) <= .Count Then
                    Call .Remove(.ElementAt(CInt(indexNameOrNumber) - 1).Key)
                End If
            ElseIf TypeOf indexNameOrNumber Is String Then
                Call .Remove(CStr(indexNameOrNumber))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Replaces the shared dictionary, dropping models added through any earlier instance.
    ''' </summary>
    Friend Sub New()
        mCol = New Dictionary(Of String, STL_Model)
    End Sub
End Class
