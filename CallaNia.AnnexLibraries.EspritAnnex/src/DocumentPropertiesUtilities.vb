''' <summary>
'''    Contains utilities related to Esprit DocumentProperties
''' </summary>
Public Class DocumentPropertiesUtilities

	''' <summary>
	'''    Appends text to the Documents notes.
	''' </summary>
	''' <param name="text">Text to be appended to the document's notes.</param>
	Public Shared Sub AppendDocumentNotes(text As String)

		With EspritManager.DocumentProperties
			' Empty or whitespace-only notes are replaced, not appended to.
			If String.IsNullOrWhiteSpace(.Notes) Then
				.Notes = text
				Return
			End If
			' A line break is added only when missing. "A" plus "B" gives "A", CRLF, "B", and
			' "A" already ending in CRLF gives the same.
			If (.Notes.EndsWith(vbCrLf)) Then
				.Notes &= text
			Else
				.Notes &= vbCrLf & text
			End If
		End With

	End Sub


	''' <summary>
	'''    Returns the description of the file license type.
	''' </summary>
	''' <param name="fileLicenseType">The license type.</param>
	''' <returns></returns>
	Public Shared Function FileLicenseTypeDescription(fileLicenseType As EspritConstants.espFileLicenseType) As String
		Select Case fileLicenseType
			Case EspritConstants.espFileLicenseType.espFileLicenseTypeAcademic
				Return "Academic"
			Case EspritConstants.espFileLicenseType.espFileLicenseTypeEvaluation
				Return "Evaluation"
			Case EspritConstants.espFileLicenseType.espFileLicenseTypeNone
				Return "None"
			Case EspritConstants.espFileLicenseType.espFileLicenseTypeNormal
				Return "Normal"
			Case EspritConstants.espFileLicenseType.espFileLicenseTypeResellerDemo
				Return "Reseller/Demo"
			Case Else
				Return "Unknown"
		End Select
	End Function

	''' <summary>
	'''    Returns the documents notes as a single string.
	''' </summary>
	''' <returns>String of the document's notes.</returns>
	Public Shared Function GetDocumentNotes() As String

		Dim notes As New Text.StringBuilder(EspritManager.DocumentProperties.Notes)
		' The output is a Visual Basic string expression: "A", CRLF, "B" becomes "A" & vbCrLf
		' & "B", including the outer quotes. Empty notes give just two quotes.
		notes.Replace(vbCrLf, """ & vbCrLf & """)
		notes.Insert(0, """")
		notes.Append("""")
		Return notes.ToString

	End Function

	''' <summary>
	'''    Gets the complete path of the active Esprit document.
	''' </summary>
	''' <returns>String of the ativate document's complete path.</returns>
	Public Shared Function GetFullName() As String
		Return EspritManager.DocumentProperties.Path
	End Function

	''' <summary>
	'''    Is the document from an older build?
	''' </summary>
	''' <returns>True is the build number is older than the Esprit version.</returns>
	Public Shared Function IsFromOlderBuild() As Boolean
		With EspritManager.Document
			' An unsaved document has no path and never counts as older.
			If Not String.IsNullOrWhiteSpace(.DocumentProperties.Path) Then
				With .Application
					Return (DocumentPropertiesUtilities.LastSavedMajorVersion < .MajorVersion) OrElse (DocumentPropertiesUtilities.LastSavedMajorVersion = .MajorVersion AndAlso DocumentPropertiesUtilities.LastSavedBuildNumber < .BuildNumber)
				End With
			End If
		End With
		Return False
	End Function

	''' <summary>
	'''    Is the document from an older version?
	''' </summary>
	''' <returns>True if the document was saved from an earlier version.</returns>
	Public Shared Function IsFromOlderVersion() As Boolean
		With EspritManager.DocumentProperties
			If Not String.IsNullOrWhiteSpace(.Path) Then
				Return (DocumentPropertiesUtilities.LastSavedMajorVersion < EspritManager.Application.MajorVersion) OrElse (DocumentPropertiesUtilities.LastSavedMajorVersion = EspritManager.Application.MajorVersion AndAlso DocumentPropertiesUtilities.LastSavedMinorVersion < EspritManager.Application.MinorVersion)
			End If
		End With
		Return False
	End Function

	''' <summary>
	''' Returns the last saved BuildNumber from the DocumentProperties.BuildLastSaved string
	''' </summary>
	''' <returns> int with the last saved Build Number </returns>
	Public Shared Function LastSavedBuildNumber() As Integer
		Return DocumentPropertiesUtilities.LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationBuildNumber)
	End Function


	''' <summary>
	''' Returns the last saved MajorVersion from the DocumentProperties.BuildLastSaved string
	''' </summary>
	''' <returns> int with the last saved MajorVersion </returns>
	Public Shared Function LastSavedMajorVersion() As Integer
		Return DocumentPropertiesUtilities.LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationMajorVersion)
	End Function

	Public Shared Function LastSavedMajorVersionName() As String
		Select Case DocumentPropertiesUtilities.LastSavedMajorVersion()
			' Major 20 and above share one name; 11 to 19 carry the year from VersionYear.
			Case Is >= 20
				Return "ESPRIT TNG"
			Case 11 To 19
				Return "ESPRIT " & DocumentPropertiesUtilities.VersionYear(LastSavedMajorVersion(), LastSavedMinorVersion())
			Case Else
				' Below 11 the name is returned only for a saved document; otherwise the
				' result is empty.
				If Not String.IsNullOrWhiteSpace(EspritManager.DocumentProperties.Path) Then
					Return "ESPRIT2002 Or Earlier"
				End If
		End Select

		Return String.Empty
	End Function


	''' <summary>
	''' Returns the last saved MinorVersion from the DocumentProperties.BuildLastSaved string
	''' </summary>
	''' <returns> int with the last saved MinorVersion </returns>
	Public Shared Function LastSavedMinorVersion() As Integer
		Return DocumentPropertiesUtilities.LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationMinorVersion)
	End Function


	''' <summary>
	''' Returns the last saved ServiceRelease from the DocumentProperties.BuildLastSaved string
	''' </summary>
	''' <returns> int with the last saved ServiceRelease </returns>
	Public Shared Function LastSavedServiceRelease() As Integer
		Return DocumentPropertiesUtilities.LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationServiceRelease)
	End Function

	''' <summary>
	''' Returns the requested field from the DocumentProperties.BuildLastSaved string
	''' </summary>
	''' <param name="fieldNumber">Uses an DocumentPropertyUtilities.EspritVersionInformation enum to indicate the requested field</param>
	''' <returns> int with the Requested field </returns>
	Protected Shared Function LastSavedVersionInfo(fieldNumber As EspritVersionInformationFields) As Integer
		' BuildLastSaved holds dot-separated fields in EspritVersionInformationFields order. A
		' field beyond the string's length or an empty field returns 0, the Integer default,
		' and any other non-numeric field makes CInt throw.
		Dim versionNumbers() As String = Split(EspritManager.DocumentProperties.BuildLastSaved, ".")
		If (versionNumbers.Length > CInt(fieldNumber)) AndAlso Not String.IsNullOrEmpty(versionNumbers(CInt(fieldNumber))) Then
			Return CInt(versionNumbers(CInt(fieldNumber)))
		End If
	End Function

	''' <summary>
	''' Returns the Full Version Year
	''' </summary>
	''' <param name="majorVersionNumber">expects version.MajorVersion from the current part</param>
	''' <param name="minorVersion">expects version.MinorVersion from the current part</param>
	''' <returns> expected value = Year </returns>
	Public Shared Function VersionYear(majorVersionNumber As Integer, Optional minorVersion As Integer = 0) As Integer
		Select Case majorVersionNumber
			Case Is >= 20
				' Major 20 gives 2020.
				Return majorVersionNumber + 2000
			Case 19
				Select Case minorVersion
                       ' Minor 15 and above gives minor plus 2000, so 19.16 gives 2016. Lower
                       ' minors map to 2014, 2013 or 2012.
                       Case Is >= 15
                           Return minorVersion + 2000
                       Case Is >= 9
                           Return 2014
                       Case Is >= 6
                           Return 2013
                       Case Else
                           Return 2012
                   End Select
			' Majors 12 to 18 give major plus 1993, so 12 gives 2005.
			Case Is >= 12
				Return majorVersionNumber + 1993
			Case 11
				Return 2003
			' Below 11, including the 0 returned for a missing field, the result is 2002.
			Case Else
				Return 2002
		End Select

	End Function

	''' <summary>
	''' Enum to make the Esprit VersionInformation string more readable (by splitting into an Array
	''' </summary>
	Public Enum EspritVersionInformationFields
		''' <summary>
		''' Member values 0 to 3 are the indexes into the split string; reordering them changes
		''' which field is read.
		''' </summary>
		EspritVersionInformationMajorVersion
		EspritVersionInformationMinorVersion
		EspritVersionInformationServiceRelease
		EspritVersionInformationBuildNumber
	End Enum
End Class
