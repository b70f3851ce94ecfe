' Wraps the technology parameter API (ITechnology and Parameter) in shared helpers that create,
' look up, read, write, copy and restyle parameters keyed by integer CL codes. Most helpers follow
' the same pattern: HasClCode checks for the code, then either Item fetches the existing Parameter
' using the code converted to a string, or AddClCode creates a new one. The Add family requires an
' existing code to have the requested code type, while the Get family returns whatever exists and
' applies a default only on creation. The Try helpers turn missing codes or exceptions into a
' False result. The visibility helpers share the three color fields so locked and unlocked
' parameters are drawn consistently.
Imports System.Drawing
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports EspritTechnology

''' <summary>
''' All members are Shared, and the class holds no state besides the three read-only color values.
''' </summary>
Public Class TechnologyParameterUtilities
	''' <summary>
	''' These colors are written to Parameter.Background and Foreground. Unlocking restores a white
	''' background and black text, while locking sets only the slate gray foreground.
	''' </summary>
	Public Shared ReadOnly UnlockedBackgroundColor As UInt32 = ColorUtilities.ToUInt32(Color.White)
	Public Shared ReadOnly LockedParameterColor As UInt32 = ColorUtilities.ToUInt32(Color.SlateGray)
	Public Shared ReadOnly UnlockedParameterColor As UInt32 = ColorUtilities.ToUInt32(Color.Black)

#Region "Add CLCodes"

	''' <summary>
	''' Ensures a parameter exists for the CL code without assigning a value. A new parameter gets
	''' parameterName, or the code's digits when the name is blank (code 1234 becomes "1234"). An
	''' existing parameter is returned as it is, but an ArgumentException is thrown when its code
	''' type differs, so a code cannot be silently reused as another type.
	''' </summary>
	Public Shared Function AddCLCode(technology As ITechnology, CLCode As Integer,
									 codeType As espTechnologyCodeType, Optional parameterName As String = Nothing) _
									 As Parameter
		Dim tech As ITechnology = technology
		If Not tech.HasClCode(CLCode) Then
			If String.IsNullOrWhiteSpace(parameterName) Then
				parameterName = CLCode
			End If
			Return tech.AddClCode(CLCode, codeType, parameterName)
		Else
			' Existing parameters are fetched by the code's string form, which is the lookup key
			' used throughout this class.
			Dim returnParameter = tech.Item(CStr(CLCode))
			If returnParameter.TechnologyCodeType <> codeType Then
				Throw New ArgumentException(
					"A parameter with the specified CLCode but of a different type already exists.", "CLCode")
			End If
			Return returnParameter
		End If
	End Function

	''' <summary>
	''' Works like the overload above but also stores a value and a caption. The value is assigned
	''' only when the parameter is newly created, so an existing parameter keeps its current value.
	''' The caption is always assigned, so omitting it clears any caption already on an existing
	''' parameter.
	''' </summary>
	Public Shared Function AddCLCode(technology As ITechnology, CLCode As Integer, value As Object,
									 Optional codeType As espTechnologyCodeType? = Nothing, Optional caption As String = Nothing,
									 Optional parameterName As String = Nothing) _
									 As Parameter
		' Infers the type from the runtime value. Passing 2.5 yields espRealCode and True yields
		' espBooleanCode, while a Single or a Long falls through to espNone.
		If Not codeType.HasValue Then codeType = GetCodeType(value)
		Dim newParameter As Parameter = Nothing
		Dim tech As ITechnology = technology
		If Not tech.HasClCode(CLCode) Then
			If String.IsNullOrWhiteSpace(parameterName) Then
				parameterName = CLCode
			End If
			newParameter = tech.AddClCode(CLCode, CType(codeType, espTechnologyCodeType), parameterName)
			newParameter.Value = value
		Else
			newParameter = tech.Item(CStr(CLCode))
			' When codeType is omitted it is filled in above, so this comparison always sees a
			' value.
			If newParameter.TechnologyCodeType <> codeType Then
				Throw New ArgumentException(
					"A parameter with the specified CLCode but of a different type already exists.", "CLCode")
			End If
		End If
		tech = Nothing
		newParameter.Caption = caption
		Return newParameter
	End Function

	''' <summary>
	''' Only Boolean, Integer, Double and String map to code types. Any other value, including
	''' Nothing, gives espNone.
	''' </summary>
	Private Shared Function GetCodeType(value As Object) As espTechnologyCodeType
		Select Case True
			Case TypeOf value Is Boolean
				Return espTechnologyCodeType.espBooleanCode
			Case TypeOf value Is Integer
				Return espTechnologyCodeType.espIntegerCode
			Case TypeOf value Is Double
				Return espTechnologyCodeType.espRealCode
			Case TypeOf value Is String
				Return espTechnologyCodeType.espStringCode
			Case Else
				Return espTechnologyCodeType.espNone
		End Select
	End Function

	''' <summary>
	''' The typed wrappers below fix the code type and delegate to AddCLCode. The Catch rethrows
	''' unchanged, so a type-clash ArgumentException reaches the caller.
	''' </summary>
	Public Shared Function AddBooleanCLCode(technology As ITechnology, CLCode As Integer,
											parameterName As String) As Parameter
		Try
			Return AddCLCode(technology, CLCode, espTechnologyCodeType.espBooleanCode, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddBooleanCLCode(technology As ITechnology, CLCode As Integer, value As Boolean,
											Optional caption As String = Nothing,
											Optional parameterName As String = Nothing) As Parameter
		Try
			Return AddCLCode(technology, CLCode, value, espTechnologyCodeType.espBooleanCode, caption, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Uses a code type cast from the integer 579 rather than a named member of
	''' espTechnologyCodeType. The first GetEnum overload uses the same value, so the two must stay
	''' in step.
	''' </summary>
	Public Shared Function AddCustomEnumCLCode(technology As ITechnology, CLCode As Integer,
											   parameterName As String) As Parameter
		Try
			Return AddCLCode(technology, CLCode, CType(579, espTechnologyCodeType), parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddCustomEnumCLCode(technology As ITechnology, CLCode As Integer, value As Integer,
											   Optional caption As String = Nothing,
											   Optional parameterName As String = Nothing) As Parameter
		Try
			Return AddCLCode(technology, CLCode, value, CType(579, espTechnologyCodeType), caption, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddIntegerCLCode(technology As ITechnology, CLCode As Integer,
											parameterName As String) As Parameter
		Try
			Return AddCLCode(technology, CLCode, espTechnologyCodeType.espIntegerCode, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddIntegerCLCode(technology As ITechnology, CLCode As Integer, value As Integer,
											Optional caption As String = Nothing,
											Optional parameterName As String = Nothing) As Parameter
		Try
			Return AddCLCode(technology, CLCode, value, espTechnologyCodeType.espIntegerCode, caption, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddRealCLCode(technology As ITechnology, CLCode As Integer, parameterName As String) _
		As Parameter
		Try
			Return AddCLCode(technology, CLCode, espTechnologyCodeType.espRealCode, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddRealCLCode(technology As ITechnology, CLCode As Integer, value As Double,
										 Optional caption As String = Nothing, Optional parameterName As String = Nothing) _
		As Parameter
		Try
			Return AddCLCode(technology, CLCode, value, espTechnologyCodeType.espRealCode, caption, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddStringCLCode(technology As ITechnology, CLCode As Integer, parameterName As String) _
		As Parameter
		Try
			Return AddCLCode(technology, CLCode, espTechnologyCodeType.espStringCode, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Unlike the other value overloads, caption is required here.
	''' </summary>
	Public Shared Function AddStringCLCode(technology As ITechnology, CLCode As Integer, value As String,
										   caption As String, Optional parameterName As String = Nothing) _
										   As Parameter
		Try
			Return AddCLCode(technology, CLCode, value, espTechnologyCodeType.espStringCode, caption, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Yes/No parameters use espYesNoCode, which is distinct from espBooleanCode. A code added here
	''' therefore fails the type check if it is later requested through AddBooleanCLCode, and the
	''' reverse is also true.
	''' </summary>
	Public Shared Function AddYesNoCLCode(technology As ITechnology, CLCode As Integer, parameterName As String) _
		As Parameter
		Try
			Return AddCLCode(technology, CLCode, espTechnologyCodeType.espYesNoCode, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

	Public Shared Function AddYesNoCLCode(technology As ITechnology, CLCode As Integer, value As Boolean,
										  Optional caption As String = Nothing,
										  Optional parameterName As String = Nothing) As Parameter
		Try
			Return AddCLCode(technology, CLCode, value, espTechnologyCodeType.espYesNoCode, caption, parameterName)
		Catch ex As Exception
			Throw
		End Try
	End Function

#End Region 'Add CLCodes

#Region "Copy Parameters"

	''' <summary>
	''' For every source parameter whose CL code already exists in the target, copies Expression and
	''' then Value. Codes the target lacks are skipped, and neither code type nor name is compared.
	''' </summary>
	Public Shared Sub CopyParameters(fromTechnology As ITechnology, toTechnology As ITechnology)
		For Each param As Parameter In fromTechnology
			If toTechnology.HasClCode(param.ClCode) Then
				Dim matchingParam = toTechnology.Item(CStr(param.ClCode))
				matchingParam.Expression = param.Expression
				matchingParam.Value = param.Value
			End If
		Next
	End Sub

	''' <summary>
	''' With addMissingParameters False, this behaves exactly like the overload above. Otherwise
	''' absent codes are first created in the target with the source parameter's code type and name,
	''' and then every parameter receives the source's Expression and Value.
	''' </summary>
	Public Shared Sub CopyParameters(fromTechnology As ITechnology, toTechnology As ITechnology,
									 addMissingParameters As Boolean)
		If Not addMissingParameters Then
			CopyParameters(fromTechnology, toTechnology)
			Exit Sub
		End If

		For Each param As Parameter In fromTechnology
			Dim toParam As Parameter
			If toTechnology.HasClCode(param.ClCode) Then
				toParam = toTechnology.Item(CStr(param.ClCode))
			Else
				toParam = toTechnology.AddClCode(param.ClCode, param.TechnologyCodeType, param.Name)
			End If
			toParam.Expression = param.Expression
			toParam.Value = param.Value
		Next
	End Sub

#End Region 'Copy Parameters

#Region "Get Parameter"

	''' <summary>
	''' Shared lookup-or-create helper behind the Get functions. Unlike AddCLCode, it does not check
	''' the code type of an existing parameter, and defaultValue is used only on creation. Example:
	''' GetInteger(tech, 5000, "Passes", 3) on a technology without code 5000 creates parameter
	''' "5000" holding 3; a later call with default 7 returns it still holding 3. The caption is
	''' overwritten on every call.
	''' </summary>
	Private Shared Function GetParameter(technology As ITechnology, CLCode As Integer, caption As String,
										 defaultValue As Object, codeType As espTechnologyCodeType,
										 Optional parameterName As String = Nothing) As Parameter
		If String.IsNullOrWhiteSpace(parameterName) Then parameterName = CLCode
		Dim returnParameter As Parameter
		If technology.HasClCode(CLCode) Then
			returnParameter = technology.Item(CStr(CLCode))
		Else
			returnParameter = technology.AddClCode(CLCode, CType(codeType, espTechnologyCodeType), parameterName)
			returnParameter.Value = defaultValue
		End If
		returnParameter.Caption = caption
		Return returnParameter
	End Function

	Public Shared Function GetBoolean(technology As ITechnology, CLCode As Integer, caption As String,
									  Optional defaultValue As Boolean = False, Optional parameterName As String = Nothing) _
		As Parameter
		Return GetParameter(technology, CLCode, caption, defaultValue, espTechnologyCodeType.espBooleanCode,
							parameterName)
	End Function

	Public Shared Function GetBooleanYesNo(technology As ITechnology, CLCode As Integer, caption As String,
										   Optional defaultValue As Boolean = False, Optional parameterName As String = Nothing) _
		As Parameter
		Return GetParameter(technology, CLCode, caption, defaultValue, espTechnologyCodeType.espYesNoCode,
							parameterName)
	End Function

	''' <summary>
	''' Creates missing parameters with the same 579-based code type as AddCustomEnumCLCode. The
	''' overload below lets the caller choose the code type instead.
	''' </summary>
	Public Shared Function GetEnum(technology As ITechnology, CLCode As Integer, caption As String,
								   Optional defaultValue As Integer = 0, Optional parameterName As String = Nothing) _
		As Parameter
		Return GetParameter(technology, CLCode, caption, defaultValue, CType(579, espTechnologyCodeType), parameterName)
	End Function

	Public Shared Function GetEnum(technology As ITechnology, CLCode As Integer, codeType As espTechnologyCodeType, caption As String,
								   Optional defaultValue As Integer = 0, Optional parameterName As String = Nothing) _
		As Parameter
		Return GetParameter(technology, CLCode, caption, defaultValue, codeType, parameterName)
	End Function

	Public Shared Function GetInteger(technology As ITechnology, CLCode As Integer, caption As String,
									  Optional defaultValue As Integer = 0, Optional parameterName As String = Nothing) _
		As Parameter
		Return GetParameter(technology, CLCode, caption, defaultValue, espTechnologyCodeType.espIntegerCode,
							parameterName)
	End Function

	Public Shared Function GetReal(technology As ITechnology, CLCode As Integer, caption As String,
								   Optional defaultValue As Double = 0.0, Optional parameterName As String = Nothing) _
		As Parameter
		Return GetParameter(technology, CLCode, caption, defaultValue, espTechnologyCodeType.espRealCode, parameterName)
	End Function

	Public Shared Function GetString(technology As ITechnology, CLCode As Integer, caption As String,
									 Optional defaultValue As String = Nothing, Optional parameterName As String = Nothing) _
		As Parameter
		Return GetParameter(technology, CLCode, caption, defaultValue, espTechnologyCodeType.espStringCode,
							parameterName)
	End Function

#End Region 'Get Parameter

#Region "Has Parameter"

	''' <summary>
	''' Looks up by CL code. Returns False with returnParameter set to Nothing when the code is
	''' absent; otherwise reports whether Item returned a parameter.
	''' </summary>
	Public Shared Function HasParameter(technology As ITechnology, CLCode As Integer,
										Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		returnParameter = Nothing
		With technology
			If .HasClCode(CLCode) Then returnParameter = .Item(CStr(CLCode))
		End With
		Return returnParameter IsNot Nothing
	End Function

	''' <summary>
	''' Looks up by name instead of by code. Any exception from Item is treated as not found and
	''' leaves returnParameter as Nothing.
	''' </summary>
	Public Shared Function HasParameter(technology As ITechnology, parameterName As String,
										Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		returnParameter = Nothing
		Try
			returnParameter = technology.Item(parameterName)
		Catch ex As Exception
			Return False
		End Try
		Return returnParameter IsNot Nothing
	End Function

	''' <summary>
	''' Returns True only for a parameter that exists, has UserAdded set and has the given code
	''' type. When the code exists but the flag or type does not match, the result is False, yet
	''' returnParameter still holds the found parameter. Callers should therefore test the result,
	''' not the reference.
	''' </summary>
	Public Shared Function HasParameterUserAdded(technology As ITechnology, matchingCLCode As Integer,
												 matchingTechnologyCodeType As espTechnologyCodeType,
												 Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		returnParameter = Nothing
		With technology
			If Not .HasClCode(matchingCLCode) Then Return False
			returnParameter = .Item(CStr(matchingCLCode))
		End With

		With returnParameter
			Return .UserAdded AndAlso .TechnologyCodeType = matchingTechnologyCodeType
		End With
	End Function

	Public Shared Function HasUserAddedBoolean(technology As ITechnology, matchingCLCode As Integer,
											   Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		Return HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espBooleanCode, returnParameter)
	End Function

	''' <summary>
	''' On success, also copies the parameter's Value into returnValue. On failure returnValue is
	''' left unchanged, so callers should initialise it.
	''' </summary>
	Public Shared Function HasUserAddedBoolean(technology As ITechnology, matchingCLCode As Integer,
											   ByRef returnValue As Boolean,
											   Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		If HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espBooleanCode, returnParameter) _
			Then
			' Value is an Object, so this relies on implicit conversion to Boolean.
			returnValue = returnParameter.Value
			Return True
		End If
		Return False
	End Function

	Public Shared Function HasUserAddedInteger(technology As ITechnology, matchingCLCode As Integer,
											   Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		Return HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espIntegerCode, returnParameter)
	End Function

	''' <summary>
	''' Integer form of the value-returning overload above; returnValue is written only on success.
	''' </summary>
	Public Shared Function HasUserAddedInteger(technology As ITechnology, matchingCLCode As Integer,
											   ByRef returnValue As Integer,
											   Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		If HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espIntegerCode, returnParameter) _
			Then
			returnValue = returnParameter.Value
			Return True
		End If
		Return False
	End Function

	Public Shared Function HasUserAddedReal(technology As ITechnology, matchingCLCode As Integer,
											Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		Return HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espRealCode, returnParameter)
	End Function

	''' <summary>
	''' Double form; the conversion from Value happens only after the code type has been confirmed
	''' as espRealCode.
	''' </summary>
	Public Shared Function HasUserAddedReal(technology As ITechnology, matchingCLCode As Integer,
											ByRef returnValue As Double,
											Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		If HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espRealCode, returnParameter) Then
			returnValue = returnParameter.Value
			Return True
		End If
		Return False
	End Function

	Public Shared Function HasUserAddedString(technology As ITechnology, matchingCLCode As Integer,
											  Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		Return HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espStringCode, returnParameter)
	End Function

	Public Shared Function HasUserAddedString(technology As ITechnology, matchingCLCode As Integer,
											  ByRef returnValue As String,
											  Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		If HasParameterUserAdded(technology, matchingCLCode, espTechnologyCodeType.espStringCode, returnParameter) _
			Then
			returnValue = returnParameter.Value
			Return True
		End If
		Return False
	End Function

#End Region 'Has Parameter

	''' <summary>
	''' Matches on CL code and code type only; the name is ignored.
	''' </summary>
	Public Shared Function ParameterCompatible(testParameter As Parameter, CLCode As Integer,
											   technologyCodeType As espTechnologyCodeType) As Boolean
		With testParameter
			If .ClCode <> CLCode Then Return False
			If .TechnologyCodeType <> technologyCodeType Then Return False
		End With
		Return True
	End Function

	''' <summary>
	''' Adds a case-insensitive name match, so "Depth" matches "DEPTH".
	''' </summary>
	Public Shared Function ParameterCompatible(testParameter As Parameter, CLCode As Integer, name As String,
											   technologyCodeType As espTechnologyCodeType) As Boolean
		With testParameter
			If .ClCode <> CLCode Then Return False
			If Not .Name.Equals(name, StringComparison.OrdinalIgnoreCase) Then Return False
			If .TechnologyCodeType <> technologyCodeType Then Return False
		End With
		Return True
	End Function

	''' <summary>
	''' parameter1 supplies the expected code, type and (optionally) name, and parameter2 is tested
	''' against them by the ParameterCompatible overloads.
	''' </summary>
	Public Shared Function ParametersCompatible(parameter1 As Parameter, parameter2 As Parameter,
												Optional namesMustMatch As Boolean = False) As Boolean
		With parameter1
			If Not namesMustMatch Then
				Return ParameterCompatible(parameter2, .ClCode, .TechnologyCodeType)
			Else
				Return ParameterCompatible(parameter2, .ClCode, .Name, .TechnologyCodeType)
			End If
		End With
	End Function

	''' <summary>
	''' Both the CL-code check and the lookup must succeed. An exception from either (a name that is
	''' no CL code fails the check) is reported as False with returnParameter Nothing.
	''' </summary>
	Public Shared Function ParameterExists(technology As ITechnology, parameterName As String,
										   Optional ByRef returnParameter As Parameter = Nothing) As Boolean
		returnParameter = Nothing
		Try
			If Not technology.HasClCode(parameterName) Then Return False
			returnParameter = technology.Item(parameterName)
		Catch ex As Exception
			Return False
		End Try
		Return returnParameter IsNot Nothing
	End Function

	''' <summary>
	''' T must be an Enum whose values are CL codes, because [Enum].GetValues throws for other
	''' types. Each value is converted to Integer and looked up. Only parameters with UserAdded set
	''' have their caption cleared, so non-user-added parameters keep theirs.
	''' </summary>
	Public Shared Sub ResetAllCaptions(Of T)(technology As ITechnology)
		With technology
			For Each clCodeEnum As Integer In [Enum].GetValues(GetType(T))
				If Not .HasClCode(clCodeEnum) Then Continue For
				Dim tableParameter = .Item(CStr(clCodeEnum))
				If Not tableParameter.UserAdded Then Continue For
				tableParameter.Caption = Nothing
			Next
		End With
	End Sub

#Region "Try Get CLCode Value"

	''' <summary>
	''' Returns Nothing both for a missing code and for a parameter whose Value is Nothing, so
	''' callers cannot tell these two cases apart.
	''' </summary>
	Private Shared Function GetValue(technology As ITechnology, CLCode As Integer) As Object
		If Not technology.HasClCode(CLCode) Then Return Nothing
		Return technology.Item(CStr(CLCode)).Value
	End Function

	''' <summary>
	''' Parses the value's text rather than casting it. A stored Boolean True becomes "True" and
	''' succeeds, while an Integer 1 becomes "1" and fails Boolean.TryParse.
	''' </summary>
	Public Shared Function TryGetBooleanValue(technology As ITechnology, CLCode As Integer, ByRef returnValue As Boolean) _
		As Boolean
		Dim value = GetValue(technology, CLCode)
		If value Is Nothing Then Return False
		Return Boolean.TryParse(value.ToString, returnValue)
	End Function

	''' <summary>
	''' The text round-trips through ToString and Double.TryParse, both of which use the current
	''' culture. An Integer 5 yields 5.0, while a string "abc" yields False.
	''' </summary>
	Public Shared Function TryGetDoubleValue(technology As ITechnology, CLCode As Integer, ByRef returnValue As Double) _
		As Boolean
		Dim value = GetValue(technology, CLCode)
		If value Is Nothing Then Return False
		Return Double.TryParse(value.ToString, returnValue)
	End Function

	''' <summary>
	''' Integer.TryParse rejects decimal text, so a stored Double 2.5 reports False even though the
	''' code exists.
	''' </summary>
	Public Shared Function TryGetIntegerValue(technology As ITechnology, CLCode As Integer, ByRef returnValue As Integer) _
		As Boolean
		Dim value = GetValue(technology, CLCode)
		If value Is Nothing Then Return False
		Return Integer.TryParse(value.ToString, returnValue)
	End Function

	''' <summary>
	''' Succeeds only when the stored value is already a String. No conversion is attempted, and
	''' returnValue is untouched on failure.
	''' </summary>
	Public Shared Function TryGetStringValue(technology As ITechnology, CLCode As Integer, ByRef returnValue As String) _
		As Boolean
		Dim value = GetValue(technology, CLCode)
		If TypeOf value Is String Then
			returnValue = value
			Return True
		End If
		Return False
	End Function

#End Region 'Try Get CLCode Value

#Region "Try Set CLCode"

	''' <summary>
	''' Ensures a Boolean parameter exists, writes value only if it differs, then re-reads Value to
	''' confirm the write took effect. Any exception, including the type-clash ArgumentException
	''' from AddCLCode, yields False with returnParameter set to Nothing.
	''' </summary>
	Public Shared Function TrySetBooleanCLCode(technology As ITechnology, CLCode As Integer, value As Boolean,
											   Optional parameterName As String = Nothing,
											   Optional ByRef returnParameter As Parameter = Nothing) As Boolean

		Try
			returnParameter = AddBooleanCLCode(technology, CLCode, parameterName)
			If CBool(returnParameter.Value) <> value Then returnParameter.Value = value
			Return CBool(returnParameter.Value) = value
		Catch ex As Exception
			returnParameter = Nothing
			Return False
		End Try
	End Function

	Public Shared Function TrySetIntegerCLCode(technology As ITechnology, CLCode As Integer, value As Integer,
											   Optional parameterName As String = Nothing,
											   Optional ByRef returnParameter As Parameter = Nothing) As Boolean

		Try
			returnParameter = AddIntegerCLCode(technology, CLCode, parameterName)
			' CInt throws if the stored Value cannot convert, and the Catch turns that into False;
			' the same pattern is used for the Real and String setters.
			If CInt(returnParameter.Value) <> value Then returnParameter.Value = value
			Return CInt(returnParameter.Value) = value
		Catch ex As Exception
			returnParameter = Nothing
			Return False
		End Try
	End Function

	Public Shared Function TrySetRealCLCode(technology As ITechnology, CLCode As Integer, value As Double,
											Optional parameterName As String = Nothing,
											Optional ByRef returnParameter As Parameter = Nothing) As Boolean

		Try
			returnParameter = AddRealCLCode(technology, CLCode, parameterName)
			If CDbl(returnParameter.Value) <> value Then returnParameter.Value = value
			Return CDbl(returnParameter.Value) = value
		Catch ex As Exception
			returnParameter = Nothing
			Return False
		End Try
	End Function

	Public Shared Function TrySetStringCLCode(technology As ITechnology, CLCode As Integer, value As String,
											  Optional parameterName As String = Nothing,
											  Optional ByRef returnParameter As Parameter = Nothing) As Boolean

		Try
			returnParameter = AddStringCLCode(technology, CLCode, parameterName)
			If CStr(returnParameter.Value) <> value Then returnParameter.Value = value
			Return CStr(returnParameter.Value) = value
		Catch ex As Exception
			returnParameter = Nothing
			Return False
		End Try
	End Function

#End Region 'Try Set CLCode

#Region "Hide, Lock, Show, and Unlock"

	''' <summary>
	''' Changes only Hidden; the lock state and colors are untouched.
	''' </summary>
	Public Shared Sub HideParameter(parameter As Parameter)
		parameter.Hidden = True
	End Sub

	''' <summary>
	''' Hides the parameter, greys its text with LockedParameterColor and locks it. The background
	''' is left as it is.
	''' </summary>
	Public Shared Sub HideAndLockParameter(parameter As Parameter)
		With parameter
			.Hidden = True
			.Foreground = LockedParameterColor
			.Locked = True
		End With
	End Sub

	Public Shared Sub LockParameter(parameter As Parameter)
		With parameter
			.Foreground = LockedParameterColor
			.Locked = True
		End With
	End Sub

	''' <summary>
	''' Clears Hidden and Locked for each listed code present in the technology and skips absent
	''' codes. Unlike UnlockParameter, it does not reset the colors, so a parameter greyed by
	''' LockParameter keeps its gray text.
	''' </summary>
	Public Shared Sub ShowParameters(technology As ITechnology, clCodes As IEnumerable(Of Integer))
		For Each clCode In clCodes
			With technology
				If .HasClCode(clCode) Then
					Dim parameter = .Item(CStr(clCode))
					parameter.Hidden = False
					parameter.Locked = False
				End If
			End With
		Next
	End Sub

	''' <summary>
	''' Applies the same Hidden/Locked reset to every parameter with UserAdded set, again leaving
	''' the colors unchanged.
	''' </summary>
	Public Shared Sub ShowAllUserAddedParameters(technology As ITechnology)
		For Each parameter As Parameter In technology
			If Not parameter.UserAdded Then Continue For
			With parameter
				.Hidden = False
				.Locked = False
			End With
		Next
	End Sub

	Public Shared Sub ShowParameter(parameter As Parameter)
		parameter.Hidden = False
	End Sub

	''' <summary>
	''' Combines showing with the full unlock, including the color reset.
	''' </summary>
	Public Shared Sub ShowAndUnlockParameter(parameter As Parameter)
		parameter.Hidden = False
		UnlockParameter(parameter)
	End Sub

	''' <summary>
	''' Counterpart of LockParameter: clears Locked and restores the white background and black
	''' text.
	''' </summary>
	Public Shared Sub UnlockParameter(parameter As Parameter)
		With parameter
			.Locked = False
			.Background = UnlockedBackgroundColor
			.Foreground = UnlockedParameterColor
		End With
	End Sub

	''' <summary>
	''' The Try variants accept Nothing and simply return, so the parameter from a failed lookup
	''' such as HasParameter can be passed in directly.
	''' </summary>
	Public Shared Sub TryHideParameter(parameter As Parameter)
		If parameter Is Nothing Then Exit Sub
		parameter.Hidden = True
	End Sub

	''' <summary>
	''' When resetCaption is True, the caption is set to Nothing after hiding.
	''' </summary>
	Public Shared Sub TryHideParameter(parameter As Parameter, resetCaption As Boolean)
		If parameter Is Nothing Then Exit Sub
		parameter.Hidden = True
		If resetCaption Then parameter.Caption = Nothing
	End Sub

	Public Shared Sub TryLockParameter(parameter As Parameter)
		If parameter Is Nothing Then Exit Sub
		LockParameter(parameter)
	End Sub

	Public Shared Sub TryShowParameter(parameter As Parameter)
		If parameter Is Nothing Then Exit Sub
		ShowParameter(parameter)
	End Sub

	Public Shared Sub TryUnlockParameter(parameter As Parameter)
		If parameter Is Nothing Then Exit Sub
		UnlockParameter(parameter)
	End Sub

#End Region 'Hide, Lock, Show, and Unlock

End Class
