' Maps technology types to counterpart types and rescales the length-based parameters of a
' technology. ConvertedTechnologyTypes is built once on first access from a fixed table of numeric
' pairs, then filled in for every other enumeration value by swapping name prefixes through
' ConversionMapItem, or by mapping a value to itself. IsConvertableType and HasConvertableType
' look a type up in that map, and TryConvertTechnologyType uses the result to create a new
' technology and copy the source parameters into it. ConvertTechnologyUnit multiplies numeric
' parameters by a scale factor, skipping those whose names mark them as angles, percentages or
' ratios.
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class TechnologyConversionUtilities

  ' Needed to preserve syntax while transitioning to ESPRIT 2017, which doesn't have the espTechnologyType enumeration anymore.

  Public Shared ReadOnly Property MaxTechnologyType As Integer
    Get
      ' Computed on the first read only, then served from the nullable cache field.
      If Not _MaxTechnologyType.HasValue Then
        _MaxTechnologyType = EnumerationUtilities.GetMaxEnumValue(Of EspritConstants.espTechnologyType)
      End If
      Return _MaxTechnologyType.Value
    End Get
  End Property
  Private Shared _MaxTechnologyType As Integer?

  Public Shared ReadOnly Property TechnologyTypes As Dictionary(Of String, EspritConstants.espTechnologyType)
    Get
      ' The name-to-value dictionary is built on the first read and reused, so later reads return
      ' the same instance.
      If _TechnologyTypes Is Nothing Then _TechnologyTypes = EnumerationUtilities.ToDictionary(Of EspritConstants.espTechnologyType)()
      Return _TechnologyTypes
    End Get
  End Property
  Private Shared _TechnologyTypes As Dictionary(Of String, EspritConstants.espTechnologyType)

  Public Shared ReadOnly Property ConvertedTechnologyTypes As Dictionary(Of EspritConstants.espTechnologyType, EspritConstants.espTechnologyType)
    Get
      If _ConvertedTechnologyTypes Is Nothing Then
        ' The explicit pairs below are added before the prefix pass, so they take precedence over
        ' it. Several pairs point both ways (for example 316 to 283 and 283 to 316), some values
        ' map to themselves, and some map to 0.
        _ConvertedTechnologyTypes = New Dictionary(Of EspritConstants.espTechnologyType, EspritConstants.espTechnologyType)

        With _ConvertedTechnologyTypes
          .Add(CType(316, EspritConstants.espTechnologyType), CType(283, EspritConstants.espTechnologyType))
          .Add(CType(230, EspritConstants.espTechnologyType), CType(169, EspritConstants.espTechnologyType))
          .Add(CType(147, EspritConstants.espTechnologyType), CType(83, EspritConstants.espTechnologyType))
          .Add(CType(283, EspritConstants.espTechnologyType), CType(316, EspritConstants.espTechnologyType))
          .Add(CType(169, EspritConstants.espTechnologyType), CType(230, EspritConstants.espTechnologyType))
          .Add(CType(83, EspritConstants.espTechnologyType), CType(147, EspritConstants.espTechnologyType))
          .Add(CType(317, EspritConstants.espTechnologyType), CType(173, EspritConstants.espTechnologyType))
          .Add(CType(5, EspritConstants.espTechnologyType), CType(302, EspritConstants.espTechnologyType))
          .Add(CType(20, EspritConstants.espTechnologyType), CType(308, EspritConstants.espTechnologyType))
          .Add(CType(9, EspritConstants.espTechnologyType), CType(301, EspritConstants.espTechnologyType))
          .Add(CType(4, EspritConstants.espTechnologyType), CType(37, EspritConstants.espTechnologyType))
          .Add(CType(28, EspritConstants.espTechnologyType), CType(306, EspritConstants.espTechnologyType))
          .Add(CType(271, EspritConstants.espTechnologyType), CType(301, EspritConstants.espTechnologyType))
          .Add(CType(270, EspritConstants.espTechnologyType), CType(301, EspritConstants.espTechnologyType))
          .Add(CType(22, EspritConstants.espTechnologyType), CType(309, EspritConstants.espTechnologyType))
          .Add(CType(6, EspritConstants.espTechnologyType), CType(301, EspritConstants.espTechnologyType))
          .Add(CType(517, EspritConstants.espTechnologyType), CType(517, EspritConstants.espTechnologyType))
          .Add(CType(514, EspritConstants.espTechnologyType), CType(514, EspritConstants.espTechnologyType))
          .Add(CType(516, EspritConstants.espTechnologyType), CType(516, EspritConstants.espTechnologyType))
          .Add(CType(714, EspritConstants.espTechnologyType), CType(714, EspritConstants.espTechnologyType))
          .Add(CType(515, EspritConstants.espTechnologyType), CType(515, EspritConstants.espTechnologyType))
          .Add(CType(243, EspritConstants.espTechnologyType), CType(0, EspritConstants.espTechnologyType))
          .Add(CType(245, EspritConstants.espTechnologyType), CType(0, EspritConstants.espTechnologyType))
          .Add(CType(244, EspritConstants.espTechnologyType), CType(0, EspritConstants.espTechnologyType))
          .Add(CType(218, EspritConstants.espTechnologyType), CType(0, EspritConstants.espTechnologyType))
          .Add(CType(170, EspritConstants.espTechnologyType), CType(0, EspritConstants.espTechnologyType))
          .Add(CType(1, EspritConstants.espTechnologyType), CType(0, EspritConstants.espTechnologyType))
        End With

        ' Add the remaining technology types, mapped by prefix or to themselves
        Dim techTypeEntry As KeyValuePair(Of String, EspritConstants.espTechnologyType)
        For Each techTypeEntry In TechnologyTypes
          ' This skips values that already have an entry, whether from the explicit table or from
          ' an earlier name with the same value, which keeps Add from throwing on a duplicate key.
          If Not _ConvertedTechnologyTypes.ContainsKey(techTypeEntry.Value) Then
            Dim convertedValueName As String = Nothing
            If ConversionMapItem.HasConvertedType(techTypeEntry.Key, convertedValueName) Then
              ' A swapped-prefix name may not exist in the enumeration. That name is only logged,
              ' and the value gets no entry at all, so lookups for it fail.
              If TechnologyTypes.ContainsKey(convertedValueName) Then
                _ConvertedTechnologyTypes.Add(techTypeEntry.Value, TechnologyTypes(convertedValueName))
              Else
                My.Application.Log.WriteEntry("convertedValueName = " & convertedValueName)
              End If
            Else
              ' Names that match no prefix map to themselves, and IsConvertableType then reports
              ' them as not convertible.
              _ConvertedTechnologyTypes.Add(techTypeEntry.Value, techTypeEntry.Value)
            End If
          End If
        Next

      End If
      Return _ConvertedTechnologyTypes
    End Get
  End Property
  Private Shared _ConvertedTechnologyTypes As Dictionary(Of EspritConstants.espTechnologyType, EspritConstants.espTechnologyType)

  Public Shared Function HasConvertableType(ByVal technology As EspritTechnology.ITechnology, Optional ByRef returnConvertedType As EspritConstants.espTechnologyType = Nothing) As Boolean

    ' Delegates to IsConvertableType using the technology's own type.
    Return IsConvertableType(technology.TechnologyType, returnConvertedType)

  End Function

  Public Shared Function IsConvertableType(ByVal technologyType As EspritConstants.espTechnologyType, Optional ByRef returnConvertedType As EspritConstants.espTechnologyType = Nothing) As Boolean

    ' True only when an entry exists and differs from the input. A self-mapped type gives False
    ' but still sets returnConvertedType to itself. A type mapped to 0, such as 243, gives True
    ' with 0. A missing entry gives False, and TryGetValue resets the output to its default.
    Return (ConvertedTechnologyTypes.TryGetValue(technologyType, returnConvertedType) AndAlso technologyType <> returnConvertedType)

  End Function

  Public Shared Function TryConvertTechnologyType(ByVal technology As EspritTechnology.ITechnology, ByRef returnConvertedTechnology As EspritTechnology.Technology) As Boolean
    ' The technology is only created when a differing target type exists, and parameters are
    ' copied only after creation succeeds. Otherwise the method returns False, and
    ' returnConvertedTechnology holds whatever TryCreateTechnology left in it.
    Dim convertedType As EspritConstants.espTechnologyType = Nothing
    If HasConvertableType(technology, convertedType) Then
      If TechnologyUtilities.TryCreateTechnology(convertedType, returnConvertedTechnology, Nothing) Then
        TechnologyParameterUtilities.CopyParameters(technology, returnConvertedTechnology, True)
        Return True
      End If
    End If
    Return False
  End Function

  Public Shared Sub ConvertTechnologyUnit(ByVal technology As EspritTechnology.Technology, ByVal scaleFactor As Double)

    ' Each parameter that HasUnit accepts is multiplied in place. For example, a value of 0.5 with
    ' scaleFactor 25.4 becomes 12.7, while angle, percent and ratio parameters keep their values.
    For Each parameter As EspritTechnology.Parameter In technology
      Dim value As Double
      If HasUnit(parameter, value) Then
        parameter.Value = value * scaleFactor
      End If
    Next

  End Sub

  Private Shared Function HasUnit(ByVal parameter As EspritTechnology.Parameter) As Boolean

    ' Only numeric codes can carry a unit. Any other code type is rejected before its Value is
    ' read.
    If parameter.TechnologyCodeType <> EspritConstants.espTechnologyCodeType.espTechCodeNumeric Then
      Return False
    End If

    Return (Not IsAngle(parameter)) AndAlso (Not IsPercent(parameter)) AndAlso (Not IsRatio(parameter))

  End Function

  Private Shared Function HasUnit(ByVal parameter As EspritTechnology.Parameter, ByRef returnValue As Double) As Boolean

    If parameter.TechnologyCodeType <> EspritConstants.espTechnologyCodeType.espTechCodeNumeric Then
      Return False
    End If

    ' The value is read before the name checks, so returnValue is set even when the method then
    ' returns False because of the parameter's name.
    returnValue = CDbl(parameter.Value)
    Return (Not IsAngle(parameter)) AndAlso (Not IsPercent(parameter)) AndAlso (Not IsRatio(parameter))

  End Function

  Private Shared Function IsAngle(ByVal parameter As EspritTechnology.Parameter) As Boolean

    If String.IsNullOrWhiteSpace(parameter?.Name) Then Return False

    Dim name As String = parameter.Name
    ' The search runs over every occurrence of "angle" without regard to case. An occurrence
    ' counts unless it is the tail of "rectangle".
    Dim angleIndex As Integer = name.IndexOf("angle", StringComparison.OrdinalIgnoreCase)
    Do While angleIndex >= 0
      Select Case angleIndex
        ' An index from 0 to 3 leaves no room for "rect" before it, so "triangle" (index 3) counts
        ' as an angle.
        Case 0 To 3
          ' e.g. "angle", "100_angle", etc.
          Return True
        Case Is >= 4
          ' e.g. "rectangle" contains "angle", but we don't want to treat it as an angle.
          If name.IndexOf("rectangle", angleIndex - 4, StringComparison.OrdinalIgnoreCase) <> angleIndex - 4 Then Return True
        Case Else
          Return False
      End Select
      angleIndex = name.IndexOf("angle", angleIndex + 1, StringComparison.OrdinalIgnoreCase)
    Loop
    Return False

  End Function

  Private Shared Function IsPercent(ByVal parameter As EspritTechnology.Parameter) As Boolean

    If String.IsNullOrWhiteSpace(parameter?.Name) Then Return False
    ' Any name containing "percent", in any case and at any position, is treated as having no
    ' unit.
    Return (parameter.Name.IndexOf("percent", StringComparison.OrdinalIgnoreCase) >= 0)

  End Function

  Private Shared Function IsRatio(ByVal parameter As EspritTechnology.Parameter) As Boolean

    If String.IsNullOrWhiteSpace(parameter?.Name) Then Return False

    Dim name As String = parameter.Name
    ' Only these three ratio spellings are recognised, matched as substrings without regard to
    ' case, so a name such as "ratio" on its own still counts as having a unit.
    If name.IndexOf("faceRatio", StringComparison.OrdinalIgnoreCase) >= 0 Then
      Return True
    ElseIf name.IndexOf("StepRatio", StringComparison.OrdinalIgnoreCase) >= 0 Then
      Return True
    ElseIf name.IndexOf("WidthRatio", StringComparison.OrdinalIgnoreCase) >= 0 Then
      Return True
    End If
    Return False

  End Function

  Private Class ConversionMapItem

    ''' <summary>
    ''' The entries swap the Mill and Mold name prefixes between the lathe and non-lathe forms in
    ''' both directions. HasConvertedType uses the first entry in list order that matches.
    ''' </summary>
    Private Shared ReadOnly conversionMap As New List(Of ConversionMapItem) From {
      New ConversionMapItem("espTechLatheMill", "espTechMill"),
      New ConversionMapItem("espTechLatheMold", "espTechMold"),
      New ConversionMapItem("espTechMill", "espTechLatheMill"),
      New ConversionMapItem("espTechMold", "espTechLatheMold")
      }

    ''' <summary>
    ''' The length is cached so that HasConvertedType can cut the old prefix off the value name.
    ''' </summary>
    Private ReadOnly fromTypePrefixLength As Integer

    Public ReadOnly FromTypePrefix As String
    Public ReadOnly ToTypePrefix As String

    Private Sub New(ByVal fromTypePrefix As String, ByVal toTypePrefix As String)
      Me.FromTypePrefix = fromTypePrefix
      Me.fromTypePrefixLength = fromTypePrefix.Length
      Me.ToTypePrefix = toTypePrefix
    End Sub

    Public Shared Function HasConvertedType(ByVal techTypeValueName As String, ByRef convertedValueName As String) As Boolean

      For Each item As ConversionMapItem In conversionMap
        ' The prefix match ignores case, and the suffix is kept as written. For example,
        ' "espTechMillX" becomes "espTechLatheMillX".
        If techTypeValueName.StartsWith(item.FromTypePrefix, StringComparison.OrdinalIgnoreCase) Then
          convertedValueName = item.ToTypePrefix & techTypeValueName.Substring(item.fromTypePrefixLength)
          Return True
        End If
      Next
      ' When no prefix matches, convertedValueName is left unchanged.
      Return False

    End Function

  End Class

End Class
