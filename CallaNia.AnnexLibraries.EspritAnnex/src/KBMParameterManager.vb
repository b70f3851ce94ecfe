Imports System.Text.RegularExpressions
Imports ESPRIT.KBMDAL

Partial Public Class KBMParameterManager

    Private document As Esprit.Document
    Private graphicsCollection As Esprit.GraphicsCollection
    Private technologyUtility As EspritTechnology.TechnologyUtility
    Private tools As EspritTools.Tools

    Public Event ProcessParametersAdded(operation As Esprit.PartOperation, withExpressions As Boolean)
    Public Event ToolParametersAdded(tool As EspritTechnology.Technology, withExpressions As Boolean)

    ''' <summary>
    ''' Listens to the document's new objects, its technology edits and its new tools, and adds the
    ''' registered parameters to each technology they bring. Nothing is registered at first: add
    ''' entries with AddProcessParameterData and AddToolParameterData.
    ''' </summary>
    Public Sub New(document As Esprit.Document)
        Me.document = document
        _ProcessAddedParameters = New List(Of AddedParameterData)
        _ToolAddedParameters = New List(Of AddedParameterData)

        graphicsCollection = document.GraphicsCollection
        technologyUtility = document.TechnologyUtility
        tools = document.Tools
        AddHandler graphicsCollection.OnCreate, AddressOf graphicsCollection_OnCreate
        AddHandler technologyUtility.OnEdit, AddressOf technologyUtility_OnEdit
        AddHandler tools.OnCreate, AddressOf tools_OnCreate
    End Sub

    ''' <summary>
    ''' The entries that process technologies get, in the order registered.
    ''' </summary>
    Public ReadOnly Property ProcessAddedParameters As List(Of AddedParameterData)
        Get
            Return _ProcessAddedParameters
        End Get
    End Property

    ''' <summary>
    ''' The entries that tool technologies get, in the order registered.
    ''' </summary>
    Public ReadOnly Property ToolAddedParameters As List(Of AddedParameterData)
        Get
            Return _ToolAddedParameters
        End Get
    End Property

    ''' <summary>
    ''' Only part operations among the created graphics get process parameters; any other created
    ''' object is skipped. The event is raised only for operations that actually received at least
    ''' one parameter.
    ''' </summary>
    Private Sub graphicsCollection_OnCreate(GraphicsArray As Object)
        Dim partOperations As IEnumerable(Of Esprit.PartOperation) = CType(GraphicsArray, Esprit.GraphicsArray).OfType(Of Esprit.PartOperation)

        For Each po As Esprit.PartOperation In partOperations
            Dim tech As EspritTechnology.Technology = po.Technology
            Dim withExpressions As Boolean
            If TryAddProcessParameters(tech, withExpressions) Then
                RaiseEvent ProcessParametersAdded(po, withExpressions)
            End If
        Next po
    End Sub

    ''' <summary>
    ''' Sends the edited technology to the tool or process path. The withExpressions result is
    ''' dropped here and no event is raised on edit.
    ''' </summary>
    Private Sub technologyUtility_OnEdit(ByVal Technology As Object, ByVal TechEditType As EspritConstants.espTechEditType, ByRef Override As Boolean, ByRef ResultCode As Integer)
        TryAddParameters(CType(Technology, EspritTechnology.Technology))
    End Sub
    ''' <summary>
    ''' The created tool object is taken as a Technology as it stands. ToolParametersAdded is raised
    ''' only when at least one parameter was added.
    ''' </summary>
    Private Sub tools_OnCreate(Tool As Object)
        Dim tech As EspritTechnology.Technology = Tool
        Dim withExpressions As Boolean
        If TryAddToolParameters(tech, withExpressions) Then
            RaiseEvent ToolParametersAdded(tech, withExpressions)
        End If
    End Sub

    Private _ProcessAddedParameters As List(Of AddedParameterData)
    Private _ToolAddedParameters As List(Of AddedParameterData)

    Public Function AddProcessParameterData(clCode As Integer, parameterName As String, parameterType As EspritConstants.espTechnologyCodeType, Optional technologyTypes As IEnumerable(Of EspritConstants.espTechnologyType) = Nothing) As AddedParameterData
        Dim data As New AddedParameterData(clCode, parameterName, parameterType, technologyTypes)
        ProcessAddedParameters.Add(data)
        Return data
    End Function

    Public Function AddToolParameterData(clCode As Integer, parameterName As String, parameterType As EspritConstants.espTechnologyCodeType, Optional technologyTypes As IEnumerable(Of EspritConstants.espTechnologyType) = Nothing) As AddedParameterData
        Dim data As New AddedParameterData(clCode, parameterName, parameterType, technologyTypes)
        ToolAddedParameters.Add(data)
        Return data
    End Function

    ''' <summary>
    ''' Use this regular expression to determine if there is a concatenation of resx key and some string:
    ''' "[()]F([R][E][S][X][]]*Add_Outer_Acc_Tap_Drill[]]*)[F()]"
    ''' </summary>
    Private ReadOnly concatenateResx As New Regex("[()]F([R][E][S][X][]]*.*[]]*)[F()]")

    ''' <summary>
    ''' Keyed by CL code. If two registered entries share a CL code and both apply to this
    ''' technology type, ToDictionary throws ArgumentException.
    ''' </summary>
    Private Function GetAddedParameters(allAddedParameters As IEnumerable(Of AddedParameterData), technology As EspritTechnology.ITechnology) As Dictionary(Of Integer, AddedParameterData)
        Dim addedParameters = allAddedParameters.Where(Function(entry) entry.AppliesTo(technology.TechnologyType)).ToDictionary(Function(item) item.CLCode)
        Return addedParameters
    End Function

    ''' <summary>
    ''' Returns True only when the CL code is registered for this technology type and the technology
    ''' does not yet have it, so existing parameters are never overwritten. parameterHasExpression
    ''' is only ever set to True here, never reset, so it keeps its value across calls.
    ''' </summary>
    Private Function TryAddParameter(allAddedParameters As IEnumerable(Of AddedParameterData),
                                     technology As EspritTechnology.ITechnology,
                                     clCode As Integer,
                                     rowValue As Object,
                                     ByRef parameterHasExpression As Boolean,
                                     Optional isTool As Boolean = False) As Boolean
        Dim addedParameters As Dictionary(Of Integer, AddedParameterData) = GetAddedParameters(allAddedParameters, technology)
        If Not addedParameters.Any Then Return False

        Dim addedValues As AddedParameterData = Nothing
        If Not (addedParameters.TryGetValue(clCode, addedValues)) Then Return False

        Dim paramData As AddedParameterData = addedValues
        If Not (technology.HasClCode(clCode)) Then
            Dim techParam = technology.AddClCode(clCode, paramData.ParameterType, paramData.ParameterName)
            If paramData.ParameterType = EspritConstants.espTechnologyCodeType.espTechnologyString Then
                ' A DBNull row value becomes an empty string here.
                Dim stringValue = rowValue.ToString.Trim
                ' Tool strings are always stored as plain values, never as expressions.
                If isTool Then
                    techParam.Value = stringValue
                Else
                    ' if the string value is several resx-resources combined to a concatenated string, 
                    ' we have to set the parameter expression to the value of the string.
                    ' Otherwise the user interface will display a translated string.
                    ' If we set the parameter expression like for "normal" parameters
                    ' we would store in the ESPRIT database a string value which would prevent a localized string from being correct for other
                    ' language versions of ESPRIT. If we store a string value without the expression-syntax, ESPRIT
                    ' encrypts this string in its output string. If the database is all the time encrypted by a user action the containing
                    ' concatenated string resource gets destroyed.
                    If stringValue.StartsWith("""") AndAlso
                  stringValue.EndsWith("""") AndAlso
                  Not concatenateResx.IsMatch(stringValue) Then

                        ' The string value is a simple string. We can store the string value in the expression and 
                        ' set the pure string value in techParam.Value. In the European Language Technology Database template
                        ' the model string parameters do not contain quotes:
                        techParam.Expression = stringValue
                        ' Example: the row value "abc" (with quotes) gives the expression "abc"
                        ' and the value abc. Trim strips every leading and trailing quote
                        ' character, not just one pair.
                        techParam.Value = stringValue.Trim(New Char() {""""})

                    Else
                        ' The string value is more complex. It may contain a concatenation of several strings, resx or 
                        ' Fp-Tools shortcuts. We only store the string value in the expression and do not store the value.
                        techParam.Expression = stringValue

                        ' Only this branch reports an expression. The simple quoted string above
                        ' also sets Expression but does not flag parameterHasExpression.
                        If Not String.IsNullOrWhiteSpace(techParam.Expression) Then
                            parameterHasExpression = True
                        End If
                    End If
                End If
            Else
                ' Non-string values are assigned directly. If the assignment throws, a process
                ' parameter keeps the row text as its expression. A tool parameter is still added,
                ' but with no value from the row.
                Try
                    techParam.Value = rowValue
                Catch ex As Exception
                    If Not isTool Then
                        techParam.Expression = rowValue.ToString
                        If Not String.IsNullOrWhiteSpace(techParam.Expression) Then
                            parameterHasExpression = True
                        End If
                    End If
                End Try
            End If
            ' Counts as added even when the value assignment above failed.
            Return True
        End If
        paramData = Nothing
        Return False

    End Function

    ''' <summary>
    ''' Picks the tool or process path by technology type. The withExpressions result is discarded.
    ''' </summary>
    Public Function TryAddParameters(technology As EspritTechnology.ITechnology) As Boolean
        Dim withExpressions As Boolean
        If Not technologyUtility.IsTool(technology.TechnologyType) Then Return TryAddProcessParameters(technology, withExpressions)
        Return TryAddToolParameters(technology, withExpressions)
    End Function

    ''' <summary>
    ''' Uses only rows whose GUID column equals guidToMatch. A row with an empty or malformed GUID
    ''' makes Guid.Parse throw and ends the scan. Returns True if any row added a parameter.
    ''' withExpressions is only ever set to True, so the caller supplies its starting value.
    ''' </summary>
    Public Function TryAddParameters(technology As EspritTechnology.ITechnology,
                                     dataTable As DataTable,
                                     guidColumnName As String,
                                     guidToMatch As Guid,
                                     ByRef withExpressions As Boolean) As Boolean
        Dim match As Boolean
        Dim parameterHasExpression As Boolean
        Dim isTool As Boolean = technologyUtility.IsTool(technology.TechnologyType)
        For Each row As DataRow In dataTable.Rows
            If Guid.Parse(row(guidColumnName).ToString).Equals(guidToMatch) Then
                Dim clCode As Integer = row("_CLFileCode")
                If TryAddParameter(If(isTool, ToolAddedParameters, ProcessAddedParameters), technology, clCode, row("_Value"), parameterHasExpression, isTool) Then
                    match = True
                    If parameterHasExpression Then
                        withExpressions = True
                    End If
                End If
            End If
        Next row
        Return match
    End Function

    ''' <summary>
    ''' Returns False when the technology has no readable KBM process step GUID, when the filled
    ''' collection is empty, or when it has no parameter table. Only the first item of the
    ''' collection is read.
    ''' </summary>
    Private Function TryAddProcessParameters(processStepTech As EspritTechnology.ITechnology, Optional ByRef withExpressions As Boolean = False) As Boolean
        Dim guidProcesStepToMatch As Guid
        If Not TryGetKbmProcessStepGuid(processStepTech, guidProcesStepToMatch) Then Return False
        Dim ps As New ESPRIT.KBMDAL.Collections.PartsFeaturesProcesses.ProcessSteps
        ps.Fill(New Guid("9011c848-f6cd-4001-821a-f0c229c249e1"))
        If ps.Count > 0 Then
            Dim dt As DataTable = ps.Item(0)?.GetProcessStepParameterDataTable
            If dt IsNot Nothing Then Return TryAddParameters(processStepTech, dt, "_ProcessStepId", guidProcesStepToMatch, withExpressions)
        End If

        Return False
    End Function
    ''' <summary>
    ''' Same flow as the process path, using the tool GUID property and the cutting tool parameter
    ''' table.
    ''' </summary>
    Private Function TryAddToolParameters(toolTech As EspritTechnology.ITechnology,
                                          Optional ByRef withExpressions As Boolean = False) As Boolean
        Dim guidToolToMatch As Guid
        If Not TryGetKbmToolGuid(toolTech, guidToolToMatch) Then Return False
        Dim ct As New ESPRIT.KBMDAL.Collections.CuttingTools.CuttingTools
        ct.Fill(New Guid("1b90789b-f41c-4664-8ea5-c227d9c3fb9b"))
        If ct.Count > 0 Then
            Dim dt As DataTable = ct.Item(0)?.GetCuttingToolParameterDataTable
            If dt IsNot Nothing Then Return TryAddParameters(toolTech, dt, "_CuttingToolId", guidToolToMatch, withExpressions)
        End If

        Return False
    End Function

    ''' <summary>
    ''' If the property value is not a valid GUID string, the exception is swallowed and False is
    ''' returned. In that case returnGuid keeps its incoming value.
    ''' </summary>
    Private Shared Function TryGetGuid(technology As EspritTechnology.ITechnology, guidPropertyName As String, ByRef returnGuid As Guid) As Boolean
        Dim customProperties As EspritProperties.CustomProperties = technology.CustomProperties
        Dim customProperty As EspritProperties.CustomProperty = Nothing
        If CustomPropertyUtilities.HasCustomString(customProperties, guidPropertyName, customProperty) Then
            Try
                returnGuid = New Guid(customProperty.Value.ToString)
                Return True
            Catch ex As Exception
            End Try
        End If
        Return False

    End Function

    Public Shared Function TryGetKbmProcessStepGuid(processStepTech As EspritTechnology.ITechnology, ByRef returnKbmProcessStepGuid As Guid) As Boolean
        Return TryGetGuid(processStepTech, "KBM_ProcessStepId", returnKbmProcessStepGuid)
    End Function

    Public Shared Function TryGetKbmToolGuid(toolTech As EspritTechnology.ITechnology, ByRef returnKbmToolGuid As Guid) As Boolean
        Return TryGetGuid(toolTech, "KBM_ToolGuid", returnKbmToolGuid)
    End Function

End Class
