''' <summary>
''' Holds one added parameter: its CL code, name and technology code type, fixed at construction. It
''' also holds an optional set of technology types. When that set is Nothing or empty, AppliesTo
''' returns True for every technology type; otherwise it returns True only for members of the stored
''' sequence, which it searches with Contains on each call.
''' </summary>
Public Class AddedParameterData
    Private ReadOnly appliesToAll As Boolean
    Private ReadOnly technologyTypes As IEnumerable(Of EspritConstants.espTechnologyType)

    Public Sub New(clCode As Integer, parameterName As String, parameterType As EspritConstants.espTechnologyCodeType, Optional technologyTypes As IEnumerable(Of EspritConstants.espTechnologyType) = Nothing)
        _CLCode = clCode
        _ParameterName = parameterName
        _ParameterType = parameterType
        Me.technologyTypes = technologyTypes
        appliesToAll = technologyTypes Is Nothing OrElse Not technologyTypes.Any
    End Sub

    Public ReadOnly Property CLCode As Integer

    Public ReadOnly Property ParameterName As String

    Public ReadOnly Property ParameterType As EspritConstants.espTechnologyCodeType

    Public Function AppliesTo(technologyType As EspritConstants.espTechnologyType) As Boolean
        Return appliesToAll OrElse technologyTypes.Contains(technologyType)
    End Function

End Class
