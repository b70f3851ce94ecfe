Imports System.IO
Imports System.Runtime.CompilerServices

''' <summary>
''' String helpers shared by the annex libraries. A module, so InsertAheadOfExtension is an
''' extension of String wherever this namespace is imported.
''' </summary>
Public Module StringUtilities

#Region " Fields"

  Private Const Quote As String = """"

  Private Const Comma As String = ","

#End Region

#Region " Public Methods"

  ''' <summary>
  ''' Formats with format, falling back to fallbackFormat when format is Nothing, empty or not a
  ''' valid format for the arguments (a missing or broken localized resource).
  ''' </summary>
  Public Function SafeFormat(ByVal format As String, ByVal fallbackFormat As String, ByVal ParamArray args() As Object) As String
    If Not String.IsNullOrEmpty(format) Then
      Try
        Return String.Format(format, args)
      Catch ex As FormatException
      End Try
    End If
    Return String.Format(fallbackFormat, args)
  End Function

  ''' <summary>
  ''' A name not in names comes back unchanged; otherwise numbers from 1 up are appended directly,
  ''' with no separator, until a free name is found: "Sel", "Sel1", "Sel2". The comparison is case
  ''' sensitive.
  ''' </summary>
  Public Function GetUniqueStringName(ByVal baseName As String, ByVal names As IEnumerable(Of String)) As String
    Dim existingNames As New HashSet(Of String)(names)
    If Not existingNames.Contains(baseName) Then Return baseName

    Dim count As Integer = 0
    Dim uniqueName As String
    Do
      count += 1
      uniqueName = baseName & count
    Loop While existingNames.Contains(uniqueName)
    Return uniqueName
  End Function

  ''' <summary>
  ''' Feature and saved-selection names follow the same rule as GetUniqueStringName.
  ''' </summary>
  Public Function GetUniqueFeatureName(ByVal baseName As String, ByVal featureNames As IEnumerable(Of String)) As String
    Return GetUniqueStringName(baseName, featureNames)
  End Function

  ''' <summary>
  ''' Wraps the text in double quotes: abc gives "abc". Quotes inside the text are left as they are.
  ''' </summary>
  Public Function QuoteMe(ByVal text As String) As String
    Return Quote & text & Quote
  End Function

  ''' <summary>
  ''' Removes one leading and one trailing double quote where present: "abc" gives abc, "abc gives
  ''' abc. Nothing stays Nothing.
  ''' </summary>
  Public Function UnquoteMe(ByVal text As String) As String
    If String.IsNullOrEmpty(text) Then Return text
    If text.StartsWith(Quote) Then text = text.Substring(1)
    If text.EndsWith(Quote) Then text = text.Substring(0, text.Length - 1)
    Return text
  End Function

  ''' <summary>
  ''' Joins the items with commas and no spaces: {"1", "2"} gives 1,2.
  ''' </summary>
  Public Function CommaSeparate(ByVal items As IEnumerable(Of String)) As String
    Return String.Join(Comma, items)
  End Function

  ''' <summary>
  ''' Inserts text just before the file extension: "Part.esp" with " Inch" gives "Part Inch.esp".
  ''' Text with no extension gets the insert at its end. The folder part is kept.
  ''' </summary>
  <Extension()>
  Public Function InsertAheadOfExtension(ByVal pathName As String, ByVal insert As String) As String
    Dim extension As String = Path.GetExtension(pathName)
    Return pathName.Substring(0, pathName.Length - extension.Length) & insert & extension
  End Function

#End Region

End Module
