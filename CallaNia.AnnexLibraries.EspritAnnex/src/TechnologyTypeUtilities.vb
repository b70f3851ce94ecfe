' Sorts the values of the espTechnologyType enumeration in two ways. One way tries to create each
' value through EspritManager.TechnologyUtility. The other matches prefixes and suffixes of the
' enum member name. The shared properties build their results on first read and cache them in
' private fields, and they build on one another: TechnologyTypes feeds the creatable dictionary,
' whose keys give the creatable list, which is then split into custom cycles and the rest, and
' into types with and without custom settings. The name helpers in the region below make no calls
' into EspritManager and can be used in any order.
Imports System.Collections.Generic
Imports System.Linq
Imports EspritConstants
Imports EspritTechnology

Public Class TechnologyTypeUtilities

    ''' <summary>
    ''' Provides a list of all available technology types (may not be creatable)
    ''' </summary>
    Private Shared _TechnologyTypes As List(Of espTechnologyType)
    ''' <summary>
    ''' Enum.GetValues returns the declared values in ascending order of value. The array is
    ''' converted to a list once, and the same List instance is returned on every later read, so a
    ''' change a caller makes to it is seen by every other reader, including the derived properties
    ''' below.
    ''' </summary>
    Public Shared ReadOnly Property TechnologyTypes() As List(Of espTechnologyType)
        Get
            If _TechnologyTypes Is Nothing Then
                _TechnologyTypes = DirectCast(System.Enum.GetValues(GetType(espTechnologyType)), espTechnologyType()).ToList
            End If
            Return _TechnologyTypes
        End Get
    End Property

    ''' <summary>
    ''' Provides a list of technology types that are creatable
    ''' </summary>
    Private Shared _TechnologyTypesCreatable As List(Of espTechnologyType)
    Public Shared ReadOnly Property TechnologyTypesCreatable() As List(Of espTechnologyType)
        Get
            If _TechnologyTypesCreatable Is Nothing Then
                ' The keys come from the dictionary so that the creation attempts happen only
                ' inside TechnologyTypesCreatableWithDefaultNames. If
                ' CheckTechnologyTypeHasCustomSettings has already run, this field is set and the
                ' getter returns the list that method built instead.
                _TechnologyTypesCreatable = TechnologyTypesCreatableWithDefaultNames.Keys.ToList()
            End If
            Return _TechnologyTypesCreatable
        End Get
    End Property

    ''' <summary>
    ''' Provides a dictionary of technology types with default names that are creatable
    ''' </summary>
    Private Shared _TechnologyTypesCreatableWithDefaultNames As Dictionary(Of espTechnologyType, String)
    Public Shared ReadOnly Property TechnologyTypesCreatableWithDefaultNames() As Dictionary(Of espTechnologyType, String)
        Get
            If _TechnologyTypesCreatableWithDefaultNames Is Nothing Then
                _TechnologyTypesCreatableWithDefaultNames = New Dictionary(Of espTechnologyType, String)
                Dim tName As String = String.Empty
                With _TechnologyTypesCreatableWithDefaultNames
                    ' Each type is tried with the String overload of IsCreatable in metric units,
                    ' and a type whose creation throws or yields Nothing is left out. tName is
                    ' reused across iterations, but that overload writes it only on success, so
                    ' each added value is the Name of the technology just created.
                    For Each actTechType As espTechnologyType In TechnologyTypes
                        If TechnologyTypeUtilities.IsCreatable(actTechType, tName) Then
                            .Add(actTechType, tName)
                        End If
                    Next
                End With
            End If
            Return _TechnologyTypesCreatableWithDefaultNames
        End Get
    End Property

    ''' <summary>
    ''' Provides a list of technology types that are not creatable
    ''' </summary>
    Private Shared _TechnologyTypesNotCreatable As List(Of espTechnologyType)
    Public Shared ReadOnly Property TechnologyTypesNotCreatable() As List(Of espTechnologyType)
        Get
            If _TechnologyTypesNotCreatable Is Nothing Then
                ' Except works as a set difference: the result keeps the order of TechnologyTypes
                ' and drops duplicates. For example, with types A, B, C where only B is creatable,
                ' the result is A, C.
                _TechnologyTypesNotCreatable = TechnologyTypes.Except(TechnologyTypesCreatable).ToList
            End If
            Return _TechnologyTypesNotCreatable
        End Get
    End Property

    ''' <summary>
    ''' Provides a list of technology types that are creatable and custom cycles
    ''' </summary>
    Private Shared _TechnologyTypesCreatableCustomCycles As List(Of espTechnologyType)
    Public Shared ReadOnly Property TechnologyTypesCreatableCustomCycles() As List(Of espTechnologyType)
        Get
            If _TechnologyTypesCreatableCustomCycles Is Nothing Then
                ' FindAll keeps the creatable types whose member name ends in Custom and does not
                ' start with espTool, so custom tools are not included.
                _TechnologyTypesCreatableCustomCycles = TechnologyTypesCreatable.FindAll(Function(listItem) TechnologyTypeUtilities.IsCustomCycle(listItem))
            End If
            Return _TechnologyTypesCreatableCustomCycles
        End Get
    End Property

    ''' <summary>
    ''' Provides a list of technology types that are creatable and not custom cycles
    ''' </summary>
    Private Shared _TechnologyTypesCreatableOtherThanCustomCycles As List(Of espTechnologyType)
    Public Shared ReadOnly Property TechnologyTypesCreatableOtherThanCustomCycles() As List(Of espTechnologyType)
        Get
            If _TechnologyTypesCreatableOtherThanCustomCycles Is Nothing Then
                ' Reading TechnologyTypesCreatableCustomCycles here may fill that cache as a side
                ' effect.
                _TechnologyTypesCreatableOtherThanCustomCycles = TechnologyTypesCreatable.Except(TechnologyTypesCreatableCustomCycles).ToList
            End If
            Return _TechnologyTypesCreatableOtherThanCustomCycles
        End Get
    End Property

    ''' <summary>
    ''' Provides a list of technology types with custom settings.
    ''' </summary>
    Private Shared _TechnologyTypesCreatableWithCustomSettings As List(Of espTechnologyType)
    ''' <summary>
    ''' CheckTechnologyTypeHasCustomSettings always fills this field together with
    ''' _TechnologyTypesCreatableWithCustomSettings, and either field being Nothing makes its getter
    ''' call that method.
    ''' </summary>
    Private Shared _TechnologyTypesCreatableWithoutCustomSettings As List(Of espTechnologyType)


    ''' <summary>
    ''' Scans the technology's parameters and returns True at the first one whose Name begins with
    ''' CustomSetting, in any letter case. A name that holds the text further in, such as
    ''' XCustomSetting, does not count. With no match the loop ends and the function returns the
    ''' default False.
    ''' </summary>
    Private Shared Function HasCustomSettings(ByVal technology As ITechnology) As Boolean
        For Each param As Parameter In technology
            If param.Name.IndexOf("CustomSetting", System.StringComparison.OrdinalIgnoreCase) = 0 Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills the two lists with the technology types sorted either in the creatable list, if it has customs settings, or the not creatable list, if it has no custom settings.
    ''' </summary>
    Private Shared Sub CheckTechnologyTypeHasCustomSettings()
        ' Both lists are replaced on every call, so calling the method again rebuilds them instead
        ' of appending to them.
        _TechnologyTypesCreatableWithCustomSettings = New List(Of espTechnologyType)
        _TechnologyTypesCreatableWithoutCustomSettings = New List(Of espTechnologyType)
        ' When the creatable list is not cached yet, a single pass creates each technology and
        ' fills the creatable, not creatable and both custom-settings lists together, so there is
        ' no second round of creation.
        If _TechnologyTypesCreatable Is Nothing Then
            _TechnologyTypesCreatable = New List(Of espTechnologyType)
            _TechnologyTypesNotCreatable = New List(Of espTechnologyType)
            For Each tType In TechnologyTypes
                Dim technology As ITechnology = Nothing
                ' Because the argument is an ITechnology variable, this call uses the overload
                ' that hands back the created object, which HasCustomSettings then inspects.
                If IsCreatable(tType, technology) Then
                    _TechnologyTypesCreatable.Add(tType)
                    If HasCustomSettings(technology) Then
                        _TechnologyTypesCreatableWithCustomSettings.Add(tType)
                    Else

                        _TechnologyTypesCreatableWithoutCustomSettings.Add(tType)

                    End If
                Else
                    _TechnologyTypesNotCreatable.Add(tType)
                End If
            Next
        Else
            ' Otherwise the cached creatable list is reused, and each technology is created again
            ' in metric units. There is no Try here, so an exception from CreateTechnology reaches
            ' whoever read the getter.
            For Each tType In _TechnologyTypesCreatable
                If HasCustomSettings(EspritManager.TechnologyUtility.CreateTechnology(tType, EspritConstants.espUnitType.espMetric)) Then
                    _TechnologyTypesCreatableWithCustomSettings.Add(tType)
                Else
                    _TechnologyTypesCreatableWithoutCustomSettings.Add(tType)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Either this getter or the one below starts the shared fill, which sets both lists in one
    ''' call.
    ''' </summary>
    Public Shared ReadOnly Property TechnologyTypesCreatableWithCustomSettings() As List(Of espTechnologyType)
        Get
            If _TechnologyTypesCreatableWithCustomSettings Is Nothing Then
                CheckTechnologyTypeHasCustomSettings()
            End If

            Return _TechnologyTypesCreatableWithCustomSettings
        End Get
    End Property

    Public Shared ReadOnly Property TechnologyTypesCreatableWithoutCustomSettings() As List(Of espTechnologyType)
        Get
            If _TechnologyTypesCreatableWithoutCustomSettings Is Nothing Then
                CheckTechnologyTypeHasCustomSettings()
            End If

            Return _TechnologyTypesCreatableWithoutCustomSettings
        End Get
    End Property

    ''' <summary>
    ''' Provides a list of technology types which are custom settings other than cycles.
    ''' </summary>
    Private Shared _TechnologyTypesCreatableWithCustomSettingsOtherThanCustomCycles As List(Of espTechnologyType)
    Public Shared ReadOnly Property TechnologyTypesCreatableWithCustomSettingsOtherThanCustomCycles() As List(Of espTechnologyType)
        Get
            If _TechnologyTypesCreatableWithCustomSettingsOtherThanCustomCycles Is Nothing Then
                ' Keeps a type when it has custom settings and is not a custom cycle. Reading both
                ' source properties may fill their caches first.
                _TechnologyTypesCreatableWithCustomSettingsOtherThanCustomCycles = TechnologyTypesCreatableWithCustomSettings.Except(TechnologyTypesCreatableCustomCycles).ToList
            End If

            Return _TechnologyTypesCreatableWithCustomSettingsOtherThanCustomCycles
        End Get
    End Property

    ''' <summary>
    ''' Checks if a technology can be created using a technology type.
    ''' </summary>
    ''' <param name="technologyType">Technology type</param>
    ''' <param name="returnTechnology">Returns the technology if technology type is creatable, optional, default nothing</param>
    ''' <param name="unit">Unit using creating technology, optional</param>
    ''' <returns></returns>
    ''' <remarks>Parameter returnTechnology is not disposed. Consider dispose of this parameter.</remarks>
    Public Shared Function IsCreatable(ByVal technologyType As espTechnologyType, Optional ByRef returnTechnology As ITechnology = Nothing, Optional ByVal unit As EspritConstants.espUnitType = EspritConstants.espUnitType.espMetric) As Boolean
        ' Cleared first so that the caller gets Nothing back, not an earlier object, when creation
        ' throws.
        returnTechnology = Nothing

        Try
            returnTechnology = EspritManager.TechnologyUtility().CreateTechnology(technologyType, unit)
        Catch ex As Exception
            Return False
        End Try

        ' A creation that returns Nothing counts as not creatable, the same as one that throws.
        Return returnTechnology IsNot Nothing
    End Function

    ''' <summary>
    ''' Checks if a technology can be created using a technology type.
    ''' </summary>
    ''' <param name="technologyType">Technology type</param>
    ''' <param name="returnTechnologyName">Returns the technology name if technology type is creatable</param>
    ''' <param name="unit">Unit using creating technology, optional</param>
    ''' <returns></returns>
    Public Shared Function IsCreatable(ByVal technologyType As espTechnologyType, ByRef returnTechnologyName As String, Optional ByVal unit As EspritConstants.espUnitType = EspritConstants.espUnitType.espMetric) As Boolean
        ' Unlike the other overload, returnTechnologyName is left untouched on failure. A
        ' technology of Nothing skips the If and the function returns the default False.
        Dim technology As ITechnology
        Try
            technology = EspritManager.TechnologyUtility().CreateTechnology(technologyType, unit)
        Catch ex As Exception
            Return False
        End Try

        If technology IsNot Nothing Then
            returnTechnologyName = technology.Name
            Return True
        End If
    End Function

#Region "Technology Types Helper"

    ''' <summary>
    ''' Names matched by IsLathe5x are counted as 5x here too, so this is true for both mill 5x and
    ''' lathe-mill 5x types.
    ''' </summary>
    Public Shared Function Is5x(ByVal technologyType As espTechnologyType) As Boolean
        ' All helpers below classify by the enum member name from ToString. A value with no
        ' declared name turns into digits and matches no prefix. This check matches
        ' "espTechMill5x" or "espTechLatheMill5x" anywhere in the name, not only at the start.
        Return technologyType.ToString().IndexOf("espTechMill5x", System.StringComparison.OrdinalIgnoreCase) >= 0 OrElse
            IsLathe5x(technologyType)
    End Function

    ''' <summary>
    ''' Matches any name that contains espTechLatheMill5x. Is5x includes these names and IsMill5x
    ''' excludes them.
    ''' </summary>
    Public Shared Function IsLathe5x(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().IndexOf("espTechLatheMill5x", System.StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Only the end of the name is checked: a name ending in Link, MoldApproach or MoldDetach
    ''' counts, in any letter case.
    ''' </summary>
    Public Shared Function IsLink(ByVal technologyType As espTechnologyType) As Boolean
        Dim name As String = technologyType.ToString()
        Return name.EndsWith("Link", System.StringComparison.OrdinalIgnoreCase) OrElse
            name.EndsWith("MoldApproach", System.StringComparison.OrdinalIgnoreCase) OrElse
            name.EndsWith("MoldDetach", System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Together with IsLathe5x, this splits the names that Is5x accepts. A name containing both
    ''' substrings counts only as lathe.
    ''' </summary>
    Public Shared Function IsMill5x(ByVal technologyType As espTechnologyType) As Boolean
        Dim name As String = technologyType.ToString()
        Return name.IndexOf("espTechMill5x", System.StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
            name.IndexOf("espTechLatheMill5x", System.StringComparison.OrdinalIgnoreCase) < 0
    End Function

    ''' <summary>
    ''' Matches tools and cycles alike. IsCustomCycle and IsCustomTool divide this set by whether
    ''' the name starts with espTool.
    ''' </summary>
    Public Shared Function IsCustom(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().EndsWith("Custom", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsCustomCycle(ByVal technologyType As espTechnologyType) As Boolean
        Dim name As String = technologyType.ToString()
        Return name.EndsWith("Custom", System.StringComparison.OrdinalIgnoreCase) AndAlso
            Not name.StartsWith("espTool", System.StringComparison.OrdinalIgnoreCase)
    End Function


    ''' <summary>
    ''' An empty sequence gives True, since no element fails the test. The loop stops at the first
    ''' type that is not a custom cycle.
    ''' </summary>
    Public Shared Function ContainsOnlyCustomCycles(ByVal technologyTypes As IEnumerable(Of espTechnologyType)) As Boolean
        For Each technologyType As espTechnologyType In technologyTypes
            If Not IsCustomCycle(technologyType) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Shared Function IsCustomTool(ByVal technologyType As espTechnologyType) As Boolean
        Dim name As String = technologyType.ToString()
        Return name.EndsWith("Custom", System.StringComparison.OrdinalIgnoreCase) AndAlso name.StartsWith("espTool", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsEdmMaster(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espTechEDM", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsEdmSubordinate(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espSubTechEDM", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsEdm(ByVal technologyType As espTechnologyType) As Boolean
        Dim name As String = technologyType.ToString()
        Return name.StartsWith("espTechEDM", System.StringComparison.OrdinalIgnoreCase) OrElse
            name.StartsWith("espSubTechEDM", System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' IsLathe's espTechLathe prefix also matches these names, so IsLathe is true for lathe-mill
    ''' types. IsTurning is the helper that leaves them out.
    ''' </summary>
    Public Shared Function IsLatheMill(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espTechLatheMill", System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The function returns the default False when neither prefix matches. Both checks are needed
    ''' because espTechLatheMill does not begin with espTechMill.
    ''' </summary>
    Public Shared Function IsLatheMillOrMill(ByVal technologyType As espTechnologyType) As Boolean
        With technologyType.ToString()
            If .StartsWith("espTechLatheMill", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            If .StartsWith("espTechMill", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        End With
    End Function

    Public Shared Function IsLatheMold(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espTechLatheMold", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsLathe(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espTechLathe", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsLatheTool(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espToolLathe", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsMill(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espTechMill", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsMillMold(ByVal technologyType As espTechnologyType) As Boolean
        ' Mill mold types are the names beginning espTechMold. Lathe mold names begin
        ' espTechLatheMold, so they do not match here.
        Return technologyType.ToString().StartsWith("espTechMold", System.StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsMillOrMillMold(ByVal technologyType As espTechnologyType) As Boolean
        With technologyType.ToString()
            If .StartsWith("espTechMill", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            If .StartsWith("espTechMold", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        End With
    End Function

    Public Shared Function IsMillTool(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espToolMill", System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Any of four prefixes counts as milling: mill, lathe-mill, mold and lathe-mold. Plain lathe
    ''' names fall through to False.
    ''' </summary>
    Public Shared Function IsMilling(ByVal technologyType As espTechnologyType) As Boolean
        With technologyType.ToString()
            If .StartsWith("espTechMill", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            If .StartsWith("espTechLatheMill", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            If .StartsWith("espTechMold", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            If .StartsWith("espTechLatheMold", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Accepts lathe names that also mill or mold. Within IsLathe, IsTurning takes the remaining
    ''' names.
    ''' </summary>
    Public Shared Function IsMillTurn(ByVal technologyType As espTechnologyType) As Boolean
        With technologyType.ToString()
            If .StartsWith("espTechLatheMill", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            If .StartsWith("espTechLatheMold", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        End With
    End Function

    Public Shared Function IsMold(ByVal technologyType As espTechnologyType) As Boolean
        With technologyType.ToString()
            If .StartsWith("espTechMold", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            If .StartsWith("espTechLatheMold", System.StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        End With
    End Function

    ''' <summary>
    ''' Example: a name starting espTechLatheMold passes the outer espTechLathe test but fails the
    ''' inner test, so the function ends with the default False.
    ''' </summary>
    Public Shared Function IsTurning(ByVal technologyType As espTechnologyType) As Boolean
        With technologyType.ToString()
            If .StartsWith("espTechLathe", System.StringComparison.OrdinalIgnoreCase) Then
                If Not .StartsWith("espTechLatheMill", System.StringComparison.OrdinalIgnoreCase) AndAlso
                    Not .StartsWith("espTechLatheMold", System.StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Covers lathe tools, mill tools and custom tools, since all of them begin with espTool.
    ''' </summary>
    Public Shared Function IsTool(ByVal technologyType As espTechnologyType) As Boolean
        Return technologyType.ToString().StartsWith("espTool", System.StringComparison.OrdinalIgnoreCase)
    End Function

#End Region

End Class
