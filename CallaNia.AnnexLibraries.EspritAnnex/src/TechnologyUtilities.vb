' Static helpers for ESPRIT technology objects. They create default technologies through the
' manager's TechnologyUtility, read the technology and inserted technologies of a PartOperation,
' serialize them to process strings, and test whether a tool is referenced. Most predicates
' classify a technology only by matching the string from TypeName against fixed prefixes, suffixes
' or substrings, and a few use TechnologyType instead. All creation paths (TryCreateTechnology,
' TryClone, GetDraftFeatureRecognitionTechnology) go through CreateDefaultTechnology, which turns
' any failure into Nothing. Shared state is limited to EspritAnnex.EspritManager and a lazily
' built list of parameter names.
Imports System.Collections.Generic
Imports System.Linq

Imports EspritConstants
Imports EspritTechnology


Public Class TechnologyUtilities
	''' <summary>
	''' Callers must test the result for Nothing, because every exception from the utility call or
	''' the cast is swallowed. An omitted unit falls back to the manager's system unit.
	''' </summary>
	Public Shared Function CreateDefaultTechnology(technologyType As espTechnologyType, Optional unit As espUnitType? = Nothing) As EspritTechnology.Technology
		' The unit is nullable so that a caller can pass an explicit unit. Only an absent value is
		' replaced, and unit.Value below is then always set.
		If Not unit.HasValue Then unit = EspritAnnex.EspritManager.SystemUnit
		Dim newTech As EspritTechnology.Technology
		Try
			Dim technologyUtility As EspritTechnology.TechnologyUtility = TechnologyUtilities.GetTechnologyUtility
			newTech = CType(technologyUtility.CreateTechnology(technologyType, unit.Value), EspritTechnology.Technology)
		Catch ex As Exception
			' Any failure, including an invalid type for the current setup, becomes a Nothing
			' result instead of an exception.
			newTech = Nothing
		End Try
		Return newTech
	End Function


	''' <summary>
	''' TryCast gives Nothing for Nothing input or for an object that is not a Technology, so this
	''' never throws, unlike GetTechnology.
	''' </summary>
	Public Shared Function CTechnology(technology As Object) As EspritTechnology.Technology
		Return TryCast(technology, EspritTechnology.Technology)
	End Function


	''' <summary>
	''' Backing field stays Nothing until the property is first read.
	''' </summary>
	Private Shared _EncodedGeometryParameterNames As List(Of String)
	''' <summary>
	''' The list is built on first access, and every later read returns that same instance. Changes
	''' a caller makes to it are therefore seen by all later readers.
	''' </summary>
	Public Shared ReadOnly Property EncodedGeometryParameterNames() As List(Of String)
		Get
			If _EncodedGeometryParameterNames Is Nothing Then
				_EncodedGeometryParameterNames = New List(Of String) From {"BoundaryFeature", "BoundaryIslandFeatures", "BoundaryProfiles", "CenterOfRotation", "CrossPocketFeatures", "CuttingProfiles", "DriveCurve", "DriveSegment", "DriveSurface", "EndElement", "EndProfile", "EntryPtopFeature", "Faces", "FirstProfile", "InsideProfile", "IslandFeatures", "LowerProfile", "MachiningProfiles", "NonCrossPocketFeatures", "OutsideProfile", "PredefinedPoints", "PreviousOperations", "ProjectElement", "PunchProfile", "SecondProfile", "StartElement", "StartEndSurfaces", "StartProfile", "TrimFeature", "UpperProfile"}
			End If
			Return _EncodedGeometryParameterNames
		End Get
	End Property


	''' <summary>
	''' The created object is converted to DraftFeatureRecognition and configured in place. There is
	''' no check for Nothing before the With block, so a failed creation only surfaces when
	''' DisplayErrorMessages is set.
	''' </summary>
	Public Shared Function GetDraftFeatureRecognitionTechnology(partType As espDraftFeatureType, priority As espDraftFeaturePriority, Optional displayErrorMessages As Boolean = False, Optional unit As espUnitType? = Nothing) As DraftFeatureRecognition
		Dim dfrTech As DraftFeatureRecognition = CreateDefaultTechnology(espTechnologyType.esprit_draft_feature_recognition, unit)
		With dfrTech
			.DisplayErrorMessages = displayErrorMessages
			.PartType = partType
			.Priority = priority
		End With
		Return dfrTech

	End Function


	''' <summary>
	''' Insert items are indexed from 1 to InsertTechnologyCount. A count of 0 gives an empty list,
	''' and DirectCast throws if any item is not a Technology.
	''' </summary>
	Public Shared Function GetInsertedTechnology(operation As Esprit.PartOperation) As List(Of EspritTechnology.Technology)
		Dim insertTechs As New List(Of EspritTechnology.Technology)
		With operation
			' One-based loop. For a count of 3, items 1, 2 and 3 are read in order, so the list
			' keeps the operation's insert order.
			For i = 1 To .InsertTechnologyCount
				insertTechs.Add(DirectCast(.InsertTechnologyItem(i), EspritTechnology.Technology))
			Next
		End With
		Return insertTechs
	End Function


	''' <summary>
	''' Uses the same one-based index as the list overload. An out-of-range index or a
	''' non-Technology item is caught and returns Nothing.
	''' </summary>
	Public Shared Function GetInsertedTechnology(operation As Esprit.PartOperation, insertedItemIndex As Integer) As EspritTechnology.Technology
		Try
			Return DirectCast(operation.InsertTechnologyItem(insertedItemIndex), EspritTechnology.Technology)
		Catch ex As Exception
			Return Nothing
		End Try
	End Function


	Public Shared Function GetProcess(operation As Esprit.PartOperation) As String
		' SaveProcessToString takes an object array, so the single technology is wrapped in a
		' one-element array.
		Return GetTechnologyUtility.SaveProcessToString(New Object() {operation.Technology})
	End Function


	Public Shared Function GetInsertedProcesses(operation As Esprit.PartOperation) As String
		' All inserted technologies go into one string. An operation with no inserts passes an
		' empty array.
		Return GetTechnologyUtility.SaveProcessToString(GetInsertedTechnology(operation).ToArray)
	End Function


	Public Shared Function GetTechnology(operation As Esprit.PartOperation) As EspritTechnology.Technology
		' CType throws InvalidCastException when the object is not a Technology; CTechnology
		' returns Nothing in that case instead.
		Return CType(operation.Technology, EspritTechnology.Technology)
	End Function


	''' <summary>
	''' Single access point to the manager's utility, used by the creation and process-string
	''' helpers.
	''' </summary>
	Public Shared Function GetTechnologyUtility() As EspritTechnology.TechnologyUtility
		Return EspritAnnex.EspritManager.TechnologyUtility
	End Function


	''' <summary>
	''' Reads the configured directory for the technology file type.
	''' </summary>
	Public Shared Function GetTechnologyFolder() As String
		Dim strFolder As String
		With EspritAnnex.EspritManager.Configuration
			strFolder = .GetFileDirectory(espFileType.esprit_file_technology)
		End With
		Return strFolder
	End Function


	''' <summary>
	''' Case-insensitive substring test anywhere in the type name. A name containing "LatheMill5x"
	''' also contains "Mill5x", so it counts here as well as in IsLathe5x, but not in IsMill5x.
	''' </summary>
	Public Shared Function Is5x(technology As ITechnology) As Boolean
		' The name-only predicates never dereference technology. TypeName(Nothing) is "Nothing",
		' which matches none of the patterns, so they return False for Nothing.
		Select Case True
			Case TypeName(technology).IndexOf("Mill5x", StringComparison.OrdinalIgnoreCase) >= 0 : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsLathe5x(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).IndexOf("LatheMill5x", StringComparison.OrdinalIgnoreCase) >= 0 : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Only the end of the name counts. A name ending in any one of the three suffixes is treated
	''' as a link move.
	''' </summary>
	Public Shared Function IsLink(technology As ITechnology) As Boolean
		Dim strTechnologyTypeName As String = TypeName(technology)
		Select Case True
			Case strTechnologyTypeName.EndsWith("Link", StringComparison.OrdinalIgnoreCase),
				 strTechnologyTypeName.EndsWith("MoldApproach", StringComparison.OrdinalIgnoreCase),
				 strTechnologyTypeName.EndsWith("MoldDetach", StringComparison.OrdinalIgnoreCase)
				Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Narrows Is5x by excluding names that also contain "LatheMill5x", so Is5x is true exactly
	''' when IsMill5x or IsLathe5x is true.
	''' </summary>
	Public Shared Function IsMill5x(technology As ITechnology) As Boolean
		Dim strTypeName As String = TypeName(technology)
		Select Case True
			Case strTypeName.IndexOf("Mill5x", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso strTypeName.IndexOf("LatheMill5x", StringComparison.OrdinalIgnoreCase) < 0 : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Suffix test only, so it covers both tool and cycle types. It equals IsCustomCycle Or
	''' IsCustomTool.
	''' </summary>
	Public Shared Function IsCustom(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).EndsWith("Custom", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' A "Custom" suffix whose name does not begin with "ITool". This is the complement of
	''' IsCustomTool within the custom types.
	''' </summary>
	Public Shared Function IsCustomCycle(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.EndsWith("Custom", StringComparison.OrdinalIgnoreCase) AndAlso strTechnologyType.StartsWith("ITool", StringComparison.OrdinalIgnoreCase) = False : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Both conditions are required. A name such as "IToolMillCustom" qualifies, while
	''' "ITechMillCustom" goes to IsCustomCycle.
	''' </summary>
	Public Shared Function IsCustomTool(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.EndsWith("Custom", StringComparison.OrdinalIgnoreCase) AndAlso strTechnologyType.StartsWith("ITool", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' The "ITech" prefix keeps tool types out even when their names contain "Drill". Wrap drilling
	''' names containing "Drill4x" also match when they start with "ITech".
	''' </summary>
	Public Shared Function IsDrilling(technology As ITechnology) As Boolean
		Dim strTypeName As String = TypeName(technology)
		Select Case True
			Case strTypeName.IndexOf("Drill", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso strTypeName.StartsWith("ITech", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Prefix match, so every name beginning "ITechEDM" counts as a master, whatever follows.
	''' </summary>
	Public Shared Function IsEdmMaster(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).StartsWith("ITechEDM", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Subordinate EDM types have their own prefix, which never overlaps with "ITechEDM".
	''' </summary>
	Public Shared Function IsEdmSubordinate(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).StartsWith("ISubTechEDM", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Union of IsEdmMaster and IsEdmSubordinate in a single name lookup.
	''' </summary>
	Public Shared Function IsEdm(technology As ITechnology) As Boolean
		Dim strTechnologyTypeName As String = TypeName(technology)
		Select Case True
			Case strTechnologyTypeName.StartsWith("ITechEDM", StringComparison.OrdinalIgnoreCase),
				 strTechnologyTypeName.StartsWith("ISubTechEDM", StringComparison.OrdinalIgnoreCase)
				Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsEngraving(technology As ITechnology) As Boolean
		Select Case True
			' The suffix is "MillEngraving", so only names ending in that exact run match.
			Case TypeName(technology).EndsWith("MillEngraving", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Two independent tests. Draft feature recognition counts as GUI whatever its type name. For
	''' Nothing input the name test fails first, and reading TechnologyType then throws, unlike the
	''' name-only predicates.
	''' </summary>
	Public Shared Function IsGUI(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.StartsWith("ITechGUI", StringComparison.OrdinalIgnoreCase),
				 technology.TechnologyType = espTechnologyType.esprit_draft_feature_recognition
				Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' An "Insert" suffix alone is not enough; the name must also begin with "ITech".
	''' </summary>
	Public Shared Function IsInsertTech(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.EndsWith("Insert", StringComparison.OrdinalIgnoreCase) AndAlso strTechnologyType.StartsWith("ITech", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Prefix test covering every name that starts "ITechLatheMill".
	''' </summary>
	Public Shared Function IsLatheMill(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' A Case is tried only when the earlier ones fail. Either prefix is enough, and the order does
	''' not change the result because they are disjoint.
	''' </summary>
	Public Shared Function IsLatheMillOrMill(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case strTechnologyType.StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Lathe mold types are matched by their own prefix.
	''' </summary>
	Public Shared Function IsLatheMold(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' The "ITechLathe" prefix also matches "ITechLatheMill" and "ITechLatheMold" names. Use
	''' IsTurning for pure turning.
	''' </summary>
	Public Shared Function IsLathe(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).StartsWith("ITechLathe", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Tool-side counterpart of IsLathe, keyed on the "IToolLathe" prefix.
	''' </summary>
	Public Shared Function IsLatheTool(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).StartsWith("IToolLathe", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Any "Manual" suffix counts, from any family; IsManualEDM and IsManualMilling narrow it.
	''' </summary>
	Public Shared Function IsManual(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).EndsWith("Manual", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsManualEDM(technology As ITechnology) As Boolean
		Dim strTypeName As String = TypeName(technology)
		Select Case True
			' Requires both the EDM master prefix and the "Manual" suffix, so subordinate EDM
			' types never match.
			Case strTypeName.EndsWith("Manual", StringComparison.OrdinalIgnoreCase) AndAlso strTypeName.StartsWith("ITechEDM", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsManualMilling(technology As ITechnology) As Boolean
		Select Case True
			' The suffix "MillManual" also matches names such as "ITechLatheMillManual".
			Case TypeName(technology).EndsWith("MillManual", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsMill(technology As ITechnology) As Boolean
		Select Case True
			' "ITechMill" is a prefix test, so "ITechLatheMill" names do not match; they begin
			' with "ITechLathe".
			Case TypeName(technology).StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsMillMold(technology As ITechnology) As Boolean
		Select Case True
			' The mill mold family uses the "ITechMold" prefix, not "ITechMill".
			Case TypeName(technology).StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Union of IsMill and IsMillMold, which leaves out both lathe-hosted families.
	''' </summary>
	Public Shared Function IsMillOrMillMold(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case strTechnologyType.StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsMillTool(technology As ITechnology) As Boolean
		Select Case True
			Case TypeName(technology).StartsWith("IToolMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' True for all four milling-capable families: IsMill, IsLatheMill, IsMillMold and IsLatheMold.
	''' </summary>
	Public Shared Function IsMilling(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.StartsWith("ITechMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case strTechnologyType.StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case strTechnologyType.StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case strTechnologyType.StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Only the two lathe-hosted milling families; plain mill and mold types return False.
	''' </summary>
	Public Shared Function IsMillTurn(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase) : Return True
			Case strTechnologyType.StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Mold on either host, which is IsMillMold Or IsLatheMold.
	''' </summary>
	Public Shared Function IsMold(technology As ITechnology) As Boolean
		Dim strTechnologyType As String = TypeName(technology)
		Select Case True
			Case strTechnologyType.StartsWith("ITechMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case strTechnologyType.StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsPark(technology As ITechnology) As Boolean
		Select Case True
			' Suffix test only, so any family ending in "Park" qualifies.
			Case TypeName(technology).EndsWith("Park", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsProbing(technology As ITechnology) As Boolean
		With technology
			' Both CL codes must be present; missing either one returns False before the type
			' checks.
			If Not .HasClCode(4399) OrElse Not .HasClCode(4400) Then Return False
		End With
		' Once the CL codes are found, a technology passes as manual milling by name or as one of
		' the two measure technology types.
		Return (IsManualMilling(technology) OrElse
			  technology.TechnologyType = espTechnologyType.esprit_tech_Measure OrElse
			  technology.TechnologyType = espTechnologyType.esprit_tech_MeasureAlign)
	End Function


	''' <summary>
	''' The Case order matters. Non-lathe names are rejected first, then the lathe-hosted mill and
	''' mold families. Example: "ITechLatheMoldX" passes the first Case but returns False at the
	''' third.
	''' </summary>
	Public Shared Function IsTurning(technology As ITechnology) As Boolean
		Dim strTypeName As String = TypeName(technology)
		Select Case True
			Case strTypeName.StartsWith("ITechLathe", StringComparison.OrdinalIgnoreCase) = False : Return False
			Case strTypeName.StartsWith("ITechLatheMill", StringComparison.OrdinalIgnoreCase) : Return False
			Case strTypeName.StartsWith("ITechLatheMold", StringComparison.OrdinalIgnoreCase) : Return False
			Case Else : Return True
		End Select
	End Function


	Public Shared Function IsTurningTransition(technology As ITechnology) As Boolean
		' Chosen by TechnologyType, not by name, so this throws for Nothing input.
		Select Case technology.TechnologyType
			Case espTechnologyType.esprit_tech_EndElement,
				 espTechnologyType.esprit_tech_OffsetPlane,
				 espTechnologyType.esprit_tech_PlaneOfRotation,
				 espTechnologyType.esprit_tech_StartElement,
				 espTechnologyType.esprit_tech_off_length_turn : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsTool(technology As ITechnology) As Boolean
		Select Case True
			' Prefix covers every tool type; IsLatheTool and IsMillTool are subsets of it.
			Case TypeName(technology).StartsWith("ITool", StringComparison.OrdinalIgnoreCase) : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' Either substring counts. "MillWrap" also appears inside "LatheMillWrap", so lathe wrap types
	''' return True here.
	''' </summary>
	Public Shared Function IsWrap(technology As ITechnology) As Boolean
		Dim strTypeName As String = TypeName(technology)
		Select Case True
			Case strTypeName.IndexOf("Drill4x", StringComparison.OrdinalIgnoreCase) >= 0 : Return True
			Case strTypeName.IndexOf("MillWrap", StringComparison.OrdinalIgnoreCase) >= 0 : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsWrapDrill(technology As ITechnology) As Boolean
		Select Case True
			' Substring test, so "Drill4x" can occur anywhere in the name.
			Case TypeName(technology).IndexOf("Drill4x", StringComparison.OrdinalIgnoreCase) >= 0 : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsLatheWrap(technology As ITechnology) As Boolean
		Select Case True
			' Lathe-hosted wrap milling only; IsMillWrap excludes exactly these names.
			Case TypeName(technology).IndexOf("LatheMillWrap", StringComparison.OrdinalIgnoreCase) >= 0 : Return True
			Case Else : Return False
		End Select
	End Function


	Public Shared Function IsMillWrap(technology As ITechnology) As Boolean
		Dim strTypeName As String = TypeName(technology)
		Select Case True
			' Example: "ITechLatheMillWrap" contains "MillWrap" but also "LatheMillWrap", so it
			' returns False here and True in IsLatheWrap.
			Case strTypeName.IndexOf("MillWrap", StringComparison.OrdinalIgnoreCase) >= 0 AndAlso strTypeName.IndexOf("LatheMillWrap", StringComparison.OrdinalIgnoreCase) < 0 : Return True
			Case Else : Return False
		End Select
	End Function


	''' <summary>
	''' The Object overloads use TryCast, so a non-Technology argument becomes Nothing and the
	''' comparison returns False instead of throwing.
	''' </summary>
	Public Shared Function SameTypeAndSubType(technology1 As Object, technology2 As Object) As Boolean
		Return SameTypeAndSubType(TryCast(technology1, Technology), TryCast(technology2, Technology))
	End Function

	Public Shared Function SameTypeAndSubType(technology1 As Object, technology2 As ITechnology) As Boolean
		Return SameTypeAndSubType(TryCast(technology1, Technology), technology2)
	End Function

	Public Shared Function SameTypeAndSubType(technology1 As ITechnology, technology2 As Object) As Boolean
		Return SameTypeAndSubType(technology1, TryCast(technology2, Technology))
	End Function

	Public Shared Function SameTypeAndSubType(technology1 As ITechnology, technology2 As ITechnology) As Boolean
		' AndAlso stops at the first failed test, so TechnologyType is never read from a Nothing
		' argument. Both type and subtype must be equal.
		Return technology1 IsNot Nothing AndAlso
			   technology2 IsNot Nothing AndAlso
			   technology1.TechnologyType = technology2.TechnologyType AndAlso
			   technology1.TechnologySubType = technology2.TechnologySubType
	End Function


	''' <summary>
	''' Creates a fresh default of the same TechnologyType in the system unit, then has the source
	''' CopyTo it. The name is assigned explicitly after the copy. On failure returnTechnology is
	''' left as Nothing and False is returned.
	''' </summary>
	Public Shared Function TryClone(technology As ITechnology, ByRef returnTechnology As ITechnology, Optional enableWithEvents As Boolean = False) As Boolean
		Dim cloned As Boolean
		With technology
			' Only TechnologyType is passed in. The subtype must come across through CopyTo for
			' SameTypeAndSubType to hold afterwards.
			cloned = TryCreateTechnology(.TechnologyType, returnTechnology)
			If cloned Then
				.CopyTo(returnTechnology, enableWithEvents)
				returnTechnology.Name = .Name
			End If
		End With
		Return cloned
	End Function


	Public Shared Function TryCreateTechnology(technologyType As espTechnologyType, ByRef returnTechnology As ITechnology, Optional unit As espUnitType? = Nothing) As Boolean
		' Reset first so a failed call never leaves a stale object in the ByRef argument.
		returnTechnology = Nothing
		Try
			returnTechnology = CreateDefaultTechnology(technologyType, unit)
		Catch ex As Exception
			Return False
		End Try
		' CreateDefaultTechnology already catches its own exceptions, so success is decided by
		' this Nothing check.
		Return returnTechnology IsNot Nothing
	End Function


	Public Shared Function TryCreateTechnology(Of T)(technologyType As espTechnologyType,
													 ByRef returnTechnology As T,
													 Optional unit As espUnitType? = Nothing) As Boolean
		returnTechnology = Nothing
		Try
			Dim newTech As EspritTechnology.Technology = CreateDefaultTechnology(technologyType, unit)
			' CObj boxes the result so it can be converted to any T. A T the object cannot convert
			' to raises an exception, which is caught, leaving Nothing and a False result.
			returnTechnology = CType(CObj(newTech), T)
		Catch ex As Exception
		End Try
		Return returnTechnology IsNot Nothing
	End Function


	''' <summary>
	''' The parameter is looked up through the default indexer, using the CL code as a string key.
	''' Its value is compared as text ignoring case, so a stored "T12" matches a toolId of "t12".
	''' </summary>
	Private Shared Function UsesTool(technology As ITechnology, clCode As Integer, toolId As String) As Boolean
		Dim param As EspritTechnology.IParameter
		With technology
			If .HasClCode(clCode) Then
				param = technology(clCode.ToString())
				Return param.Value.ToString().Equals(toolId, StringComparison.OrdinalIgnoreCase)
			End If
		End With
		Return False
	End Function


	Public Shared Function UsesTool(technology As ITechnology, toolID As String) As Boolean
		' Any stops at the first CL code in ToolUtilities.ToolIDCLCodeValues that holds the tool
		' ID.
		Return ToolUtilities.ToolIDCLCodeValues.Any(Function(clCode As Integer) UsesTool(technology, clCode, toolID))
	End Function


	Public Shared Function UsesTool(technology As ITechnology, toolID As String, ByRef returnToolCLCodes As IEnumerable(Of Integer)) As Boolean
		' Where is deferred. The returned sequence is evaluated again on each enumeration, against
		' the technology as it is at that time.
		returnToolCLCodes = ToolUtilities.ToolIDCLCodeValues.Where(Function(clcode As Integer) UsesTool(technology, clcode, toolID))
		' Any enumerates only until the first match, so the full set of codes is computed only
		' when the caller enumerates it.
		Return returnToolCLCodes.Any
	End Function


	''' <summary>
	''' Only values 1 and 2 are defined, so an uninitialized TechEditResult (0) matches neither
	''' member.
	''' </summary>
	Public Enum TechEditResult As Integer

		OK = 1
		Cancel = 2

	End Enum

End Class
