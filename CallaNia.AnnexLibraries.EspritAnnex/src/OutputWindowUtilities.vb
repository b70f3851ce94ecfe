Imports System.Diagnostics
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports EspritConstants

Public Class OutputWindowUtilities

#Region " Private Variables "

    ''' <summary>
    ''' Default: each indent level is 4 spaces.
    ''' </summary>
    Private Shared _IndentWidth As Integer = 4
    Private Shared _RoundDigits As Integer = 5
    ''' <summary>
    ''' Nothing means the level has not yet been read from settings.
    ''' </summary>
    Private Shared _TraceLevel As TraceLevel? = Nothing

    Private Shared indentLevel As Integer
    Private Shared MyIndent As String
    Private Shared height As Integer?
    Private Shared visible As Boolean?

#End Region

#Region " Public Properties "

    Public Shared Property IndentWidth As Integer
        Get
            Return _IndentWidth
        End Get
        Set(ByVal value As Integer)
            ' Zero or negative widths are ignored, so the width is always at least 1.
            If value > 0 Then
                _IndentWidth = value
            End If
        End Set
    End Property


    Public Shared Property RoundDigits As Integer
        Get
            Return _RoundDigits
        End Get
        Set(ByVal value As Integer)
            ' Zero or negative values are ignored, so coordinates are always rounded to at
            ' least one decimal place.
            If value > 0 Then
                _RoundDigits = value
            End If
        End Set
    End Property

    Public Shared ReadOnly Property TraceLevel As TraceLevel
        Get
            ' NOTE: Do not prompt for change of trace level...

            If Not _TraceLevel.HasValue Then
                ' Read once and then cached for the life of the process. Later changes to the
                ' setting are not seen. A missing or unreadable setting falls back to Warning.
                Try
                    ' Read the default from the application settings (normally saved)...
                    _TraceLevel = My.Settings("OutputWindowTraceLevel")
                Catch ex As Exception
                    ' The default could not be read from the application settings (not found and/or saved) - let's default it appropriately...
                    _TraceLevel = TraceLevel.Warning
                End Try
            End If

            Return _TraceLevel
        End Get
    End Property

#End Region

#Region " Public Methods "

    Public Shared Sub ChangeFont(ByVal newFontName As String,
                                 Optional ByVal newFontSize As Decimal = Nothing,
                                 Optional ByVal bold As Boolean = False,
                                 Optional ByVal italic As Boolean = False)

        With EspritManager.OutputWindow

            ' Change the font...
            .FontFamily = newFontName
            ' An omitted size leaves the output window's size as it is.
            If newFontSize <> 0 Then .FontSize = newFontSize
            .FontStyle = If(italic, espFontStyle.espFontStyleItalic, espFontStyle.espFontStyleNormal)
            .FontWeight = If(bold, espFontWeight.espFontWeightBold, espFontWeight.espFontWeightNormal)

        End With

    End Sub


    Public Shared Sub DecreaseIndent()
        Indent(-1, False)
    End Sub


    Public Shared Sub IncreaseIndent()
        Indent(1, False)
    End Sub


    ''' <summary>
    ''' A change of 0, or an omitted change, returns the current indent unchanged. Example:
    ''' level 2 with width 4 gives 8 spaces. Until the first change or reset, the returned
    ''' string is Nothing. A new IndentWidth takes effect only at the next level change.
    ''' </summary>
    Public Shared Function Indent(Optional ByVal indentLevelChange As Integer = Nothing,
                                  Optional ByVal reset As Boolean = False) As String
        ' NOTE: IndentLevelChange should be +1 to increase the indent level or -1 to decrease the indent level...

        If reset Then
            ' Reset the indent level...
            indentLevel = Nothing
            MyIndent = String.Empty
        ElseIf indentLevelChange <> Nothing Then

            ' Increase/decrease the indent level...
            indentLevel += indentLevelChange

            ' Surplus decreases clamp at zero, so footers without matching headers cannot make
            ' the level negative.
            If indentLevel < 0 Then
                indentLevel = 0
            End If

            ' Get the indent string...
            MyIndent = Space(indentLevel * IndentWidth)

        End If

        ' Return the current indentation...
        Return MyIndent

    End Function


    Public Shared Sub InitializeOutputWindow()

        ' Make our output visible (clearing any stale information)...
        With EspritManager.OutputWindow
            .Clear()
            .Visible = True
        End With

    End Sub

    Public Shared Sub ResetOutputWindowIndent()
        ' With reset True, the change argument is ignored.
        Indent(0, True)
    End Sub


    Public Shared Sub RestoreSavedState()

        With EspritManager.OutputWindow

            ' Does nothing if SaveState has not been called.
            If visible.HasValue Then
                .Visible = visible
            End If

        End With

    End Sub


    Public Shared Sub SaveState()

        With EspritManager.OutputWindow
            ' Only visibility is saved and restored.
            visible = .Visible
        End With

    End Sub


    Public Shared Sub ShowOutputWindow(Optional ByVal clear As Boolean = False)

        With EspritManager.OutputWindow

            If clear Then
                ' Clear the output window...
                .Clear()
            End If

            ' Make the output window visible...
            .Visible = True

        End With

    End Sub

    Public Shared Sub WriteBlankLine()
        EspritManager.OutputWindow.Text(vbCrLf)
    End Sub


    Public Shared Sub WriteColumns(ByVal ParamArray values() As String)
        ' NOTE: To just separate values with tabs...
        EspritManager.OutputWindow.Text(String.Join(vbTab, values) & vbCrLf)
    End Sub


    Public Shared Function WriteCoordinates(ByVal point As Point) As String

        With point
            ' Math.Round rounds midpoints to even. Example: with RoundDigits 5, 1.2345678
            ' becomes 1.23457.
            Return "(" & Math.Round(.X, RoundDigits) & "," & Math.Round(.Y, RoundDigits) & "," & Math.Round(.Z, RoundDigits) & ")"
        End With

    End Function


    Public Shared Function WriteComCoordinates(ByVal point As EspritGeometryBase.IComPoint) As String

        With point
            Return "(" & Math.Round(.X, RoundDigits) & "," & Math.Round(.Y, RoundDigits) & "," & Math.Round(.Z, RoundDigits) & ")"
        End With

    End Function


    Public Shared Sub WriteLine(ByVal text As String)
        EspritManager.OutputWindow.Text(text & vbCrLf)
    End Sub


    ''' <summary>
    ''' Writes to the output window of the given application, for callers that hold the application
    ''' rather than the manager.
    ''' </summary>
    Public Shared Sub WriteLine(ByVal application As Esprit.Application, ByVal text As String)
        application.OutputWindow.Text(text & vbCrLf)
    End Sub


    Public Shared Sub WriteSectionFooter(Optional ByVal description As String = "End With")
        ' The footer outdents before writing and the header writes before indenting, so each
        ' header and footer pair lines up at the same level.
        DecreaseIndent()
        WriteLine(Indent() & description)
    End Sub


    Public Shared Sub WriteSectionHeader(ByVal description As String)
        WriteLine(Indent() & description)
        IncreaseIndent()
    End Sub


    Public Shared Sub WriteTrace(ByVal minimumTraceLevel As TraceLevel, ByVal traceMessage As String,
                                 Optional ByVal callerName As String = Nothing)
        ' A message is written only when the configured level is at or above its minimum. With
        ' the default Warning, Info and Verbose messages are dropped. Trace lines are not
        ' indented.
        If OutputWindowUtilities.TraceLevel >= minimumTraceLevel Then
            If callerName Is Nothing Then
                ' GetCallingAssembly names the assembly whose code called WriteTrace.
                callerName = System.Reflection.Assembly.GetCallingAssembly().GetName().Name
            End If
            WriteLine(callerName & ": " & traceMessage)
        End If
    End Sub


    Public Shared Sub WriteTrace(ByVal minimumTraceLevel As TraceLevel, ByVal callerName As String,
                                 ByVal ParamArray traceMessages() As String)
        If OutputWindowUtilities.TraceLevel >= minimumTraceLevel Then
            If callerName Is Nothing Then
                callerName = System.Reflection.Assembly.GetCallingAssembly().GetName().Name
            End If
            Dim traceMessageStart As String = callerName & ": "
            With EspritManager.OutputWindow
                ' Each message gets its own line with the same prefix. An empty array writes
                ' nothing.
                For i As Integer = 0 To traceMessages.GetUpperBound(0)
                    .Text(traceMessageStart & traceMessages(i) & vbCrLf)
                Next
            End With
        End If
    End Sub


    ''' <summary>
    ''' Writes to the output window of the given application, for callers that hold the application
    ''' rather than the manager. The level test and the caller prefix are those of the forms above.
    ''' </summary>
    Public Shared Sub WriteTrace(ByVal application As Esprit.Application, ByVal minimumTraceLevel As TraceLevel,
                                 ByVal traceMessage As String)
        If OutputWindowUtilities.TraceLevel >= minimumTraceLevel Then
            Dim callerName As String = System.Reflection.Assembly.GetCallingAssembly().GetName().Name
            application.OutputWindow.Text(callerName & ": " & traceMessage & vbCrLf)
        End If
    End Sub


    Public Shared Sub WriteValue(ByVal description As String, ByVal value As Object)

        ' Only String values pass through StringUtilities.QuoteMe. Other values are appended
        ' as they are, and a Nothing value appends nothing after " = ".
        If VarType(value) = VariantType.String Then
            value = StringUtilities.QuoteMe(value.ToString)
        End If

        Dim pfb As New Text.StringBuilder(Indent())
        pfb.Append(".")
        pfb.Append(description)
        pfb.Append(" = ")
        pfb.Append(value)

        WriteLine(pfb.ToString)

    End Sub

#End Region

End Class
