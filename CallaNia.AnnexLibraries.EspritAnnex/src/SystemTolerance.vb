Imports CallaNia.AnnexLibraries.UtilityAnnex

''' <summary>
''' Object to track the tolerance for current system units.
''' </summary>
Public Class SystemTolerance

    ''' <summary>
    ''' The smallest tolerance value the class will expose.
    ''' </summary>
    Private Const MinimumTolerance As Double = 0.000001

    'Default to minimum value.
    Protected _Value As Double = MinimumTolerance

    ''' <summary>
    ''' Determines if the values are considered the same within the specifed tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <returns>Returns True if the values are within the value of the tolerance.</returns>
    Public Function EqualWithinTolerance(ByVal value1 As Double,
                                         ByVal value2 As Double) As Boolean

        ' The test is inclusive. Example with a tolerance of 0.001: 2.0 and 2.0005 are equal,
        ' since their difference of 0.0005 is within the tolerance.
        Return Math.Abs(value1 - value2) <= _Value

    End Function

    ''' <summary>
    ''' Determines if the values are considered the same within the specifed tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <param name="tolerance">The tolerance amount.</param>
    ''' <returns>Returns True if the values are within the value of the tolerance.</returns>
    Public Shared Function EqualWithinTolerance(ByVal value1 As Double,
                                                ByVal value2 As Double,
                                                ByVal tolerance As Double) As Boolean

        ' This tolerance is not floored at MinimumTolerance. Zero means exact equality, and a
        ' negative tolerance makes every comparison False.
        Return Math.Abs(value1 - value2) <= tolerance

    End Function

    ''' <summary>
    ''' Determines if value1 is greater than value2 
    ''' or if the values are considered the same within the current tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <returns>Returns True if value1 is greater than value2 or within the value of the tolerance.</returns>
    Public Function GreaterThanOrEqualWithinTolerance(ByVal value1 As Double,
                                                      ByVal value2 As Double) As Boolean

        ' A strictly greater value short-circuits to True; otherwise near-equality decides.
        ' Example with 0.001: 4.9995 against 5.0 gives True, and 4.99 against 5.0 gives False.
        Return If(value1 > value2,
                  True,
                  EqualWithinTolerance(value1, value2, _Value))

    End Function

    ''' <summary>
    ''' Determines if value1 is greater than value2 
    ''' or if the values are considered the same within the specifed tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <param name="tolerance">The tolerance amount.</param>
    ''' <returns>Returns True if value1 is greater than value2 or within the value of the tolerance.</returns>
    Public Shared Function GreaterThanOrEqualWithinTolerance(ByVal value1 As Double,
                                                             ByVal value2 As Double,
                                                             ByVal tolerance As Double) As Boolean

        ' Same rule as the instance version, but with the caller's tolerance and no floor applied.
        Return If(value1 > value2,
                  True,
                  EqualWithinTolerance(value1, value2, tolerance))

    End Function

    ''' <summary>
    ''' Determines if the value is greater than zero.
    ''' If within tolerance of zero, function will return False.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is considered greater than zero; False otherwise.</returns>
    Public Function GreaterThanZero(ByVal value As Double) As Boolean

        ' Values within tolerance of zero count as zero. Example with the default 0.000001:
        ' 0.0000005 gives False, while 0.00001 gives True.
        Return (Not WithinTolerance(value, _Value)) AndAlso (value > 0.0)

    End Function

    ''' <summary>
    ''' Determines if value1 is less than value2 
    ''' or if the values are considered the same within the current tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <returns>Returns True if value1 is less than value2 or within the value of the tolerance.</returns>
    Public Function LessThanOrEqualWithinTolerance(ByVal value1 As Double,
                                                   ByVal value2 As Double) As Boolean

        ' This mirrors the greater-than test. Example with 0.001: 5.0005 against 5.0 gives True,
        ' and 5.01 against 5.0 gives False.
        Return If(value1 < value2,
                  True,
                  EqualWithinTolerance(value1, value2, _Value))

    End Function

    ''' <summary>
    ''' Determines if value1 is less than value2 
    ''' or if the values are considered the same within the specifed tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <param name="tolerance">The tolerance amount.</param>
    ''' <returns>Returns True if value1 is less than value2 or within the value of the tolerance.</returns>
    Public Shared Function LessThanOrEqualWithinTolerance(ByVal value1 As Double,
                                                          ByVal value2 As Double,
                                                          ByVal tolerance As Double) As Boolean

        Return If(value1 < value2,
                  True,
                  EqualWithinTolerance(value1, value2, tolerance))

    End Function

    ''' <summary>
    ''' Determines if the value is less than zero.
    ''' If within tolerance of zero, function will return False.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is considered less than zero; False otherwise.</returns>
    Public Function LessThanZero(ByVal value As Double) As Boolean

        ' This mirrors GreaterThanZero. With the default tolerance, -0.0000005 gives False and
        ' -0.00001 gives True.
        Return (Not WithinTolerance(value, _Value)) AndAlso (value < 0.0)

    End Function

    ''' <summary>
    ''' Determines if the value is over tolerance.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is over tolerance; False if equal or less than tolerance.</returns>
    Public Function OverTolerance(ByVal value As Double) As Boolean

        ' This is the exact complement of WithinTolerance: a value whose magnitude equals the
        ' tolerance counts as within, not over.
        Return (Math.Abs(value) > _Value)

    End Function

    ''' <summary>
    ''' Determines if the value is over tolerance.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is over tolerance; False if equal or less than tolerance.</returns>
    Public Shared Function OverTolerance(ByVal value As Double, _
                                         ByVal tolerance As Double) As Boolean

        Return (Math.Abs(value) > tolerance)

    End Function

    ''' <summary>
    ''' Gets or sets the value set for the system tolerance.
    ''' </summary>
    Public Property Value As Double
        Get
            Return _Value
        End Get
        Set(value As Double)
            ' Values below the floor are ignored without an error, and the previous value is kept.
            ' This covers zero, negatives and NaN. Example: setting 0.0000001 leaves 0.000001.
            ' Derived classes that write _Value directly bypass this floor.
            If value >= MinimumTolerance Then
                _Value = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Determines if the value is considered within the current tolerance.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is within or equal to tolerance; False otherwise.</returns>
    Public Function WithinTolerance(ByVal value As Double) As Boolean

        ' Inclusive: a magnitude equal to the tolerance counts as within.
        Return (Math.Abs(value) <= _Value)

    End Function

    ''' <summary>
    ''' Determines if the value is considered within the specified tolerance.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <param name="tolerance">The tolerance amount.</param>
    ''' <returns>Returns True if the value is within or equal to the specified tolerance; False otherwise.</returns>
    Public Shared Function WithinTolerance(ByVal value As Double, _
                                           ByVal tolerance As Double) As Boolean

        ' Uses the caller's tolerance with no floor, so zero accepts only 0.0 and a negative
        ' tolerance accepts nothing.
        Return (Math.Abs(value) <= tolerance)

    End Function

End Class

''' <summary>
''' Provider that gets the default system tolerance object.
''' This provides an instance of the default tolerance class.
''' </summary>
Public Module SystemToleranceProvider

    ''' <summary>
    ''' The default system tolerance object.
    ''' </summary>
    Private _DefaultSystemTolerance As New SystemTolerance

    ''' <summary>
    ''' Gets the default system tolerance object.
    ''' This provides an instance of the default tolerance class.
    ''' </summary>
    Public ReadOnly Property DefaultSystemTolerance As SystemTolerance
        Get
            ' This is a single shared instance for the process. Changing its Value changes the
            ' results of every function in this module.
            Return _DefaultSystemTolerance
        End Get
    End Property

    ''' <summary>
    ''' Determines if the values are considered the same within the current tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <returns>Returns True if the values are within the value of the tolerance.</returns>
    Public Function EqualWithinTolerance(ByVal value1 As Double,
                                         ByVal value2 As Double) As Boolean

        ' Every function in this module delegates to DefaultSystemTolerance, so all of them use
        ' its current Value.
        Return DefaultSystemTolerance.EqualWithinTolerance(value1, value2)

    End Function

    ''' <summary>
    ''' Determines if value1 is greater than value2 
    ''' or if the values are considered the same within the current tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <returns>Returns True if value1 is greater than value2 or within the value of the tolerance.</returns>
    Public Function GreaterThanOrEqualWithinTolerance(ByVal value1 As Double,
                                                      ByVal value2 As Double) As Boolean

        Return DefaultSystemTolerance.GreaterThanOrEqualWithinTolerance(value1, value2)

    End Function

    ''' <summary>
    ''' Determines if the value is greater than zero.
    ''' If within tolerance of zero, function will return False.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is considered greater than zero; False otherwise.</returns>
    Public Function GreaterThanZero(ByVal value As Double) As Boolean

        Return DefaultSystemTolerance.GreaterThanZero(value)

    End Function

    ''' <summary>
    ''' Determines if value1 is less than value2 
    ''' or if the values are considered the same within the current tolerance.
    ''' </summary>
    ''' <param name="value1">The first value.</param>
    ''' <param name="value2">The second value.</param>
    ''' <returns>Returns True if value1 is less than value2 or within the value of the tolerance.</returns>
    Public Function LessThanOrEqualWithinTolerance(ByVal value1 As Double,
                                                   ByVal value2 As Double) As Boolean

        Return DefaultSystemTolerance.LessThanOrEqualWithinTolerance(value1, value2)

    End Function

    ''' <summary>
    ''' Determines if the value is over tolerance.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is over tolerance; False if equal or less than tolerance.</returns>
    Public Function OverTolerance(ByVal value As Double) As Boolean

        Return DefaultSystemTolerance.OverTolerance(value)

    End Function

    ''' <summary>
    ''' Determines if the value is considered within the current tolerance.
    ''' </summary>
    ''' <param name="value">The value to check against tolerance.</param>
    ''' <returns>Returns True if the value is within or equal to tolerance; False otherwise.</returns>
    Public Function WithinTolerance(ByVal value As Double) As Boolean

        Return DefaultSystemTolerance.WithinTolerance(value)

    End Function

End Module

#Region " SystemUnit Selection Utilities "

''' <summary>
''' Utility that provides methods that make it easy to work with unit not matched with current system units.
''' </summary>
Public Class SystemUnitUtilities

#Region " Constants "

    ''' <summary>
    ''' The INCH name to use for consistency in UI; see InchSystemNameForInsert for goal.
    ''' </summary>
    Public Const InchSystemName As String = "Inch"
    ''' <summary>
    ''' Millimetres per inch, used when the current unit is INCH. Example: 2 in times 25.4 gives
    ''' 50.8 mm.
    ''' </summary>
    Public Const InchToMetricConversionFactor As Double = 25.4

    ''' <summary>
    ''' The METRIC name to use for consistency in UI; see MetricSystemNameForInsert for goal.
    ''' </summary>
    Public Const MetricSystemName As String = "Metric"
    ''' <summary>
    ''' This is 1 / 25.4, used when the current unit is metric. Example: 50.8 mm times this gives 2
    ''' in, within floating-point rounding.
    ''' </summary>
    Public Const MetricToInchConversionFactor As Double = 0.03937007874015748

    ''' <summary>
    ''' The leading space keeps the inserted unit name apart from the rest of the file name.
    ''' </summary>
    Private Const InchSystemNameForInsert As String = " Inch"
    Private Const MetricSystemNameForInsert As String = " Metric"

    ''' <summary>
    ''' Case insensative RegEx to locate INCH names in file names.
    ''' </summary>
    Private Shared ReadOnly InchRegex As New System.Text.RegularExpressions.Regex("(^|[^A-Z])inch",
                                                                                  System.Text.RegularExpressions.RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Case insensative RegEx to locate METRIC names in file names.
    ''' </summary>
    Private Shared ReadOnly MetricRegex As New System.Text.RegularExpressions.Regex("(^|[^A-Z])metric",
                                                                                    System.Text.RegularExpressions.RegexOptions.IgnoreCase)

#End Region 'Constants

#Region " Sting Manipulation Methods "

    ''' <summary>
    ''' Determines if the text reflects the INCH system unit name.
    ''' Call SystemUnitUtilities.SystemUnitNames() to receive expected names.
    ''' </summary>
    ''' <param name="text">The text to evaluate.</param>
    ''' <returns>Returns True if the text reflects the INCH system unit name.</returns>
    Public Shared Function ContainsInch(ByVal text As String) As Boolean

        ' The pattern needs one non-letter or the start of the text before "inch", and IgnoreCase
        ' applies to that class as well. So "part_inch", "part inch" and "inch" at the very start
        ' of the text match, while "pinch" does not. Letters after the word are not checked, so
        ' "inches" also matches.
        Return InchRegex.Match(text).Success

    End Function

    ''' <summary>
    ''' Determines if the text reflects the METRIC system unit name.
    ''' </summary>
    ''' <param name="text">The text to evaluate.</param>
    ''' <returns>Returns True if the text reflects the METRIC system unit name.</returns>
    Public Shared Function ContainsMetric(ByVal text As String) As Boolean

        Return MetricRegex.Match(text).Success

    End Function

    ''' <summary>
    ''' Inserts the INCH system unit text before the extension, 
    ''' but ONLY if it is not present.
    ''' It IGNOREs the convention in SystemUnitNames() and
    ''' ALWAYS inserts INCH as appropriate.
    ''' If found, returns the original text unchanged.
    ''' </summary>
    ''' <param name="text">The text to evaluate and modify.</param>
    ''' <returns>Returns the string with INCH before extension or without said change if already present.</returns>
    Public Shared Function InsertInchOnly(ByVal text As String) As String

        ' If any match exists, the text is returned unchanged; otherwise " Inch" is inserted.
        Return If(InchRegex.Match(text).Success,
                  text,
                  text.InsertAheadOfExtension(InchSystemNameForInsert))

    End Function

    ''' <summary>
    ''' Inserts the METRIC system unit text before the extension, 
    ''' but ONLY if it is not present.
    ''' It IGNOREs the convention in SystemUnitNames() and
    ''' ALWAYS inserts METRIC as appropriate.
    ''' If found, returns the original text unchanged.
    ''' </summary>
    ''' <param name="text">The text to evaluate and modify.</param>
    ''' <returns>Returns the string with METRIC before extension or without said change if already present.</returns>
    Public Shared Function InsertMetricOnly(ByVal text As String) As String

        ' If any match exists, the text is returned unchanged; otherwise " Metric" is inserted.
        Return If(MetricRegex.Match(text).Success,
                  text,
                  text.InsertAheadOfExtension(MetricSystemNameForInsert))

    End Function

    ''' <summary>
    ''' Replaces a case insensative INCH with METRIC as appropriate
    ''' or ads METRIC text at the end of the file name, but before the extension.
    ''' </summary>
    ''' <param name="text">The text to evaluate and modify.</param>
    ''' <returns>Returns the string with Inch replaced by Metric, or adds METRIC before extesion if INCH was not found..</returns>
    Public Shared Function ReplaceInchOrInsertMetric(ByVal text As String) As String

        With InchRegex
            ' $1 puts back the character matched before "inch", and every match is replaced.
            ' Example: "part_inch.stl" becomes "part_Metric.stl". Only the four letters are
            ' swapped, so any letters that follow remain.
            Return If(.Match(text).Success,
                      .Replace(text, "$1Metric"),
                      text.InsertAheadOfExtension(MetricSystemNameForInsert))
        End With

    End Function

    ''' <summary>
    ''' Replaces a case insensative METRIC with INCH as appropriate
    ''' or ads INCH text at the end of the file name, but before the extension.
    ''' </summary>
    ''' <param name="text">The text to evaluate and modify.</param>
    ''' <returns>Returns the string with Metric replaced by Inch, or adds INCH before extension if METRIC was not found.</returns>
    Public Shared Function ReplaceMetricOrInsertInch(ByVal text As String) As String

        With MetricRegex
            ' Same rule for metric. Example: "part-METRIC.stl" becomes "part-Inch.stl".
            Return If(.Match(text).Success,
                      .Replace(text, "$1Inch"),
                      text.InsertAheadOfExtension(InchSystemNameForInsert))
        End With

    End Function

#End Region 'Sting Manipulation

#Region " SystemUnit Utilities "

    ''' <summary>
    ''' Sets the system unit, and ensures changed if needed.
    ''' Use SwapSystemUnit to make changes relative to current one.
    ''' </summary>
    ''' <param name="unit">The new system unit.</param>
    Public Shared Sub SetSystemUnit(ByVal unit As EspritConstants.espUnitType)

        With EspritManager.Configuration
            ' The assignment is skipped when the configuration already holds the requested unit.
            If .SystemUnit <> unit Then
                .SystemUnit = unit
            End If
        End With

    End Sub

    ''' <summary>
    ''' Swaps the system unit: switches to the opposite system unit, and ensures changed.
    ''' </summary>
    ''' <returns>True if successful; False otherwise.</returns>
    Public Shared Function SwapSystemUnit() As Boolean

        ' With no open document there is no swap, the configuration is not touched, and the result
        ' is False.
        Dim initialSystem As EspritConstants.espUnitType? = If(EspritManager.Document Is Nothing,
                                                               CType(Nothing, EspritConstants.espUnitType?),
                                                               EspritManager.SystemUnit)
        If initialSystem.HasValue Then

            'Get config.
            With EspritManager.Configuration
                ' Toggles from the configuration's own value, so any value other than INCH is
                ' switched to INCH.
                If .SystemUnit = EspritConstants.espUnitType.espINCH Then
                    .SystemUnit = EspritConstants.espUnitType.espMETRIC
                Else
                    .SystemUnit = EspritConstants.espUnitType.espINCH
                End If

                ' True only if the value read back differs from the starting unit, so a setting
                ' the configuration did not accept reports False.
                Return (.SystemUnit <> initialSystem.Value)
            End With

        End If

        Return False

    End Function

#End Region 'SystemUnit Utilities

#Region " SystemUnit Conversion Utilities "

    ''' <summary>
    ''' Gets the system unit conversion factor (INCH to MM, or MM to INCH).
    ''' </summary>
    ''' <returns> INCH to MM: 25.4 (InchToMetricConversionFactor).
    ''' MM to INCH: 1/25.4 = 0.03937007874015748 </returns>
    Public Shared Function SystemUnitConversionFactor() As Double

        ' The factor converts from the current unit to the opposite one. Any unit other than INCH
        ' is treated as metric.
        Return If(EspritManager.SystemUnit = EspritConstants.espUnitType.espINCH,
                  InchToMetricConversionFactor,
                  MetricToInchConversionFactor)

    End Function

    ''' <summary>
    ''' Gets the current system unit name.
    ''' </summary>
    ''' <returns>
    '''   The current system unit name.
    ''' </returns>
    Public Shared Function SystemUnitName() As String

        Return If(EspritManager.SystemUnit = EspritConstants.espUnitType.espINCH,
                  InchSystemName,
                  MetricSystemName)

    End Function

    ''' <summary>
    ''' Gets the opposite system unit name.
    ''' </summary>
    ''' <returns>
    '''   The opposite system unit name.
    ''' </returns>
    Public Shared Function SystemUnitNameOpposite() As String

        Return If(EspritManager.SystemUnit = EspritConstants.espUnitType.espINCH,
                  MetricSystemName,
                  InchSystemName)

    End Function

    ''' <summary>
    ''' Returns the system unit name from zero (0) or opposite from one (1).
    ''' </summary>
    ''' <returns>
    '''   The system units names.
    ''' </returns>
    Public Shared Function SystemUnitNames() As String()

        ' Index 0 holds the current unit name and index 1 the opposite one. Example: with INCH
        ' current the result is {"Inch", "Metric"}. The shared inner array itself is returned, so
        ' callers must not write to it.
        Return If(EspritManager.SystemUnit = EspritConstants.espUnitType.espINCH,
                  _SystemUnitNames(0),
                  _SystemUnitNames(1))

    End Function

    ''' <summary>
    ''' Row 0 is used when INCH is current and row 1 when metric is current. Each row lists the
    ''' current name first, then the opposite one.
    ''' </summary>
    Private Shared ReadOnly _SystemUnitNames()() As String = {
        New String() {InchSystemName, MetricSystemName},
        New String() {MetricSystemName, InchSystemName}}

    ''' <summary>
    ''' Gets the opposite system unit type.
    ''' </summary>
    ''' <returns>
    '''   The opposite system unit type.
    ''' </returns>
    Public Shared Function SystemUnitTypeOpposite() As EspritConstants.espUnitType

        Return If(EspritManager.SystemUnit = EspritConstants.espUnitType.espINCH,
                  EspritConstants.espUnitType.espMETRIC,
                  EspritConstants.espUnitType.espINCH)

    End Function

#End Region 'SystemUnit Conversion

#Region " UnitType Conversion Utilities "

    ''' <summary>
    ''' Gets the unit type conversion factor (INCH to MM, or MM to INCH).
    ''' </summary>
    ''' <returns> INCH to MM: 25.4 (InchToMetricConversionFactor).
    ''' MM to INCH: 1/25.4 = 0.03937007874015748 </returns>
    Public Shared Function UnitConversionFactor(ByVal unitType As EspritConstants.espUnitType) As Double

        ' Any unit type other than INCH is treated as metric, here and in the unit type methods
        ' below.
        Return If(unitType = EspritConstants.espUnitType.espINCH,
                  InchToMetricConversionFactor,
                  MetricToInchConversionFactor)

    End Function

    ''' <summary>
    ''' Gets current unit type name.
    ''' </summary>
    ''' <returns>
    '''   The unit type name.
    ''' </returns>
    Public Shared Function UnitName(ByVal unitType As EspritConstants.espUnitType) As String

        Return If(unitType = EspritConstants.espUnitType.espINCH,
                  InchSystemName,
                  MetricSystemName)

    End Function

    ''' <summary>
    ''' Gets opposite uinit type name.
    ''' </summary>
    ''' <returns>
    '''   The opposite unit type name.
    ''' </returns>
    Public Shared Function UnitNameOpposite(ByVal unitType As EspritConstants.espUnitType) As String

        Return If(unitType = EspritConstants.espUnitType.espINCH,
                  MetricSystemName,
                  InchSystemName)

    End Function

    ''' <summary>
    ''' Gets opposite uinit type.
    ''' </summary>
    ''' <returns>
    '''   The opposite unit type.
    ''' </returns>
    Public Shared Function UnitTypeOpposite(ByVal unitType As EspritConstants.espUnitType) As EspritConstants.espUnitType

        Return If(unitType = EspritConstants.espUnitType.espINCH,
                  EspritConstants.espUnitType.espMETRIC,
                  EspritConstants.espUnitType.espINCH)

    End Function

#End Region 'UnitType Conversion

End Class

#End Region 'SystemUnit Selection
