''' <summary>
''' Defines methods, enumerations, properties and events to simplify
'''   general working with Esprit document properties.
''' </summary>
Public Class DocumentPropertiesUtilitiesActive
    Inherits DocumentPropertiesUtilities

    ''' <summary>
    ''' A CRLF is added only when needed. For example, notes "abc" plus "def" give "abc" CRLF
    ''' "def". Notes "abc" CRLF plus "def" give the same result, and empty notes give just
    ''' "def".
    ''' </summary>
    Public Shared Sub AppendDocumentNotes(ByVal text As String)

        With DocumentManager.ActiveDocumentProperties
            If .Notes.Length = 0 Then
                .Notes = text
            ElseIf .Notes.EndsWith(vbCrLf) Then
                .Notes = .Notes + text
            Else
                .Notes = .Notes + vbCrLf + text
            End If
        End With

    End Sub

    Public Shared Function GetDocumentNotes() As String
        Dim notes As System.Text.StringBuilder = New System.Text.StringBuilder(DocumentManager.ActiveDocumentProperties.Notes)
        ' The notes are returned as a VB string expression. For example, notes A CRLF B become
        ' "A" & vbCrLf & "B", with the outer quotes added by the next two lines.
        notes.Replace(vbCrLf, """ & vbCrLf & """)
        notes.Insert(0, """"c)
        notes.Append(""""c)
        Return notes.ToString
    End Function

    Public Shared Function GetFullName() As String
        Return DocumentManager.ActiveDocumentProperties.Path
    End Function

    Public Shared Function IsFromOlderBuild() As Boolean
        ' With a blank Path the If is skipped, and the function returns False by default.
        If Not String.IsNullOrWhiteSpace(DocumentManager.ActiveDocumentProperties.Path) Then
            ' True when the saved major version is lower than that of the running application,
            ' or the major versions match and the saved build number is lower.
            Return (LastSavedMajorVersion() < ApplicationManagerBase.Application.MajorVersion) OrElse
                   (LastSavedMajorVersion() = ApplicationManagerBase.Application.MajorVersion AndAlso
                    LastSavedBuildNumber() < ApplicationManagerBase.Application.BuildNumber)
        End If
    End Function

    Public Shared Function IsFromOlderVersion() As Boolean
        If Not String.IsNullOrWhiteSpace(DocumentManager.ActiveDocumentProperties.Path) Then

            ' True when the saved major version is lower than that of the running application,
            ' or the major versions match and the saved minor version is lower. A blank Path gives False.
            Return (LastSavedMajorVersion() < ApplicationManagerBase.Application.MajorVersion) OrElse
                   (LastSavedMajorVersion() = ApplicationManagerBase.Application.MajorVersion AndAlso
                    LastSavedMinorVersion() < ApplicationManagerBase.Application.MinorVersion)
        End If
    End Function

    Public Shared Function LastSavedBuildNumber() As Integer
        Return LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationBuildNumber)
    End Function

    Public Shared Function LastSavedMajorVersion() As Integer
        Return LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationMajorVersion)
    End Function

    Public Overloads Shared Function LastSavedMajorVersionName() As String
        Return LastSavedMajorVersionName(DocumentManagerBase.ActiveDocument)
    End Function

    Public Shared Function LastSavedMinorVersion() As Integer
        Return LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationMinorVersion)
    End Function

    Public Shared Function LastSavedServiceRelease() As Integer
        Return LastSavedVersionInfo(EspritVersionInformationFields.EspritVersionInformationServiceRelease)
    End Function

    Private Shared Function LastSavedVersionInfo(ByVal fieldNumber As EspritVersionInformationFields) As Integer
        ' BuildLastSaved is split on dots, and the enum value is used directly as the array
        ' index. If the string has too few fields or the field is empty, the function returns
        ' 0 by default. The chosen text field is converted to Integer on return.
        Dim versionInfo() As String = Split(DocumentManager.ActiveDocumentProperties.BuildLastSaved, ".")
        If versionInfo.Length > fieldNumber AndAlso Not String.IsNullOrEmpty(versionInfo(fieldNumber)) Then
            Return versionInfo(fieldNumber)
        End If
    End Function

End Class
