Imports Esprit
Imports EspritConstants
''' <summary>
''' Every lookup goes through HasCustomSetting, so a missing name, a type mismatch or a Nothing
''' settings collection gives False, Nothing or String.Empty rather than an exception.
''' </summary>
Public Class CustomSettingUtilities
    ''' <summary>
    ''' Returns the value of a custom boolean setting
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns>the <see cref="Nullable(Of Boolean)"/> value if the custom setting exists and is a boolean, otherwise <see cref="Nothing"/></returns>
    Public Shared Function GetCustomBooleanValue(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean?
        If HasCustomBoolean(CustomSettings, name, returnCustomSetting) Then
            Return CBool(returnCustomSetting.Value)
        End If
        ' This gives a null Boolean?, not False, so callers can tell a missing or mistyped setting
        ' from a stored False.
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the value of a custom double setting
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns>the <see cref="Nullable(Of Double)"/> value if the custom setting exists and is a double, otherwise <see cref="Nothing"/></returns>
    Public Shared Function GetCustomDoubleValue(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Double?
        If HasCustomDouble(CustomSettings, name, returnCustomSetting) Then
            Return CDbl(returnCustomSetting.Value)
        End If
        ' This gives a null Double?, not 0, so a stored zero stays distinct from a missing
        ' setting.
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the value of a custom integer setting
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns>the <see cref="Nullable(Of Integer)"/> value if the custom setting exists and is an integer, otherwise <see cref="Nothing"/></returns>
    Public Shared Function GetCustomInt32Value(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Integer?
        If HasCustomInt32(CustomSettings, name, returnCustomSetting) Then
            Return CInt(returnCustomSetting.Value)
        End If
        ' This gives a null Integer?, not 0, so a stored zero stays distinct from a missing
        ' setting.
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the value of a custom list setting
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns>the string converted value if the custom setting exists and is a list, otherwise <see cref="String.Empty"/></returns>
    Public Shared Function GetCustomListValue(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As String
        If HasCustomList(CustomSettings, name, returnCustomSetting) Then
            Return returnCustomSetting.Value.ToString
        End If
        ' String.Empty also comes back for a list whose value is empty; use HasCustomList to tell
        ' the two cases apart.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns the value of a custom string setting
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns>the string converted value if the custom setting exists and is a string, otherwise <see cref="String.Empty"/></returns>
    Public Shared Function GetCustomStringValue(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As String
        If HasCustomString(CustomSettings, name, returnCustomSetting) Then
            Return returnCustomSetting.Value.ToString
        End If
        ' String.Empty also comes back for a stored empty string; use HasCustomString to tell the
        ' two cases apart.
        Return String.Empty
    End Function
    ''' <summary>
    ''' Returns a custom boolean if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom boolean exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomBoolean(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        Return HasCustomSetting(CustomSettings, name, espCustomSettingType.espBoolSetting, returnCustomSetting)
    End Function
    ''' <summary>
    ''' Returns a custom boolean if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnValue">The value of the custom setting</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom boolean exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomBoolean(CustomSettings As ICustomSettings, name As String, ByRef returnValue As Boolean, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        If HasCustomSetting(CustomSettings, name, espCustomSettingType.espBoolSetting, returnCustomSetting) Then
            ' returnValue is written only on success, so on False it keeps whatever the caller
            ' passed in.
            returnValue = CBool(DirectCast(returnCustomSetting, ICustomSetting).Value)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a custom double if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom double exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomDouble(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        Return HasCustomSetting(CustomSettings, name, espCustomSettingType.espRealSetting, returnCustomSetting)
    End Function
    ''' <summary>
    ''' Returns a custom double if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnValue">The value of the custom setting</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom double exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomDouble(CustomSettings As ICustomSettings, name As String, ByRef returnValue As Double, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        If HasCustomSetting(CustomSettings, name, espCustomSettingType.espRealSetting, returnCustomSetting) Then
            returnValue = CDbl(DirectCast(returnCustomSetting, ICustomSetting).Value)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a custom Int32 if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom integer exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomInt32(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        Return HasCustomSetting(CustomSettings, name, espCustomSettingType.espIntSetting, returnCustomSetting)
    End Function
    ''' <summary>
    ''' Returns a custom Int32 if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnValue">The value of the custom setting</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom Integer exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomInt32(CustomSettings As ICustomSettings, name As String, ByRef returnValue As System.Int32, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        If HasCustomSetting(CustomSettings, name, espCustomSettingType.espIntSetting, returnCustomSetting) Then
            returnValue = CInt(DirectCast(returnCustomSetting, ICustomSetting).Value)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a custom list if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom list exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomList(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        Return HasCustomSetting(CustomSettings, name, espCustomSettingType.espListSetting, returnCustomSetting)
    End Function
    ''' <summary>
    ''' Returns a custom double list if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnValue">The value of the custom setting</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom list exists and the value type is a double, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomList(CustomSettings As ICustomSettings, name As String, ByRef returnValue As Double, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        ' The list overloads are chosen by the caller's variable type, but success depends on the
        ' runtime type of Value. An Integer value fails the Double overload, with no conversion.
        If HasCustomSetting(CustomSettings, name, espCustomSettingType.espListSetting, returnCustomSetting) Then
            With returnCustomSetting
                ' Value is cast to Object before the TypeOf test, so the test checks the boxed
                ' runtime type. On a mismatch returnValue is left unchanged and False is returned.
                If TypeOf DirectCast(.Value, Object) Is Double Then
                    returnValue = CDbl(.Value)
                    Return True
                End If
            End With
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a custom integer list if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnValue">The value of the custom setting</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom list exists and the value type is an integer, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomList(CustomSettings As ICustomSettings, name As String, ByRef returnValue As Integer, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        If HasCustomSetting(CustomSettings, name, espCustomSettingType.espListSetting, returnCustomSetting) Then
            With returnCustomSetting
                ' Only an exact Integer passes this test. A Short or Long list value returns False
                ' here.
                If TypeOf DirectCast(.Value, Object) Is Integer Then
                    returnValue = CInt(.Value)
                    Return True
                End If
            End With
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a custom string list if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnValue">The value of the custom setting</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom list exists and the value type is a string, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomList(CustomSettings As ICustomSettings, name As String, ByRef returnValue As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        If HasCustomSetting(CustomSettings, name, espCustomSettingType.espListSetting, returnCustomSetting) Then
            With returnCustomSetting
                ' A non-string list value is not converted with ToString here, unlike
                ' GetCustomListValue.
                If TypeOf DirectCast(.Value, Object) Is String Then
                    returnValue = DirectCast(.Value, String)
                    Return True
                End If
            End With
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a custom setting if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom setting exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomSetting(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        ' This reset stops a value the caller passed in from surviving a failed lookup and being
        ' reported as found.
        returnCustomSetting = Nothing
        Try
            ' Any exception from Item is swallowed, including the one from a Nothing
            ' CustomSettings, so it reads the same as a missing setting.
            returnCustomSetting = CustomSettings.Item(name)
        Catch ex As Exception
            'carry on (this may throw if the setting isn't found)
        End Try
        Return returnCustomSetting IsNot Nothing
    End Function
    ''' <summary>
    ''' Returns a custom setting if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom setting exists and the type matches, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomSetting(CustomSettings As ICustomSettings, name As String, CustomSettingType As espCustomSettingType, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        ' returnCustomSetting is still set to the found setting when the type does not match, so
        ' callers can see a setting that exists under another type.
        If HasCustomSetting(CustomSettings, name, returnCustomSetting) Then
            Return returnCustomSetting.SettingType = CustomSettingType
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns a custom string if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom string exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomString(CustomSettings As ICustomSettings, name As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        Return HasCustomSetting(CustomSettings, name, espCustomSettingType.espStringSetting, returnCustomSetting)
    End Function
    ''' <summary>
    ''' Returns a custom string if it exists
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="returnString">The value of the custom setting</param>
    ''' <param name="returnCustomSetting">The custom setting object</param>
    ''' <returns><see cref="True"/> if the custom string exists, <see cref="False"/> otherwise</returns>
    Public Shared Function HasCustomString(CustomSettings As ICustomSettings, name As String, ByRef returnString As String, Optional ByRef returnCustomSetting As CustomSetting = Nothing) As Boolean
        If HasCustomSetting(CustomSettings, name, espCustomSettingType.espStringSetting, returnCustomSetting) Then
            ' ToString is applied to the stored value, so callers always get a String even if the
            ' host stores another type.
            returnString = returnCustomSetting.Value.ToString
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Sets a custom boolean value
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="newValue">The value</param>
    ''' <returns><see cref="True"/> if custom boolean value was successfully set,<see cref="False"/> otherwise</returns>
    Public Shared Function TrySetCustomBooleanValue(CustomSettings As ICustomSettings, name As String, newValue As Boolean) As Boolean
        Dim returnCustomSetting As CustomSetting = Nothing
        Dim returnValue As Boolean
        If HasCustomBoolean(CustomSettings, name, returnValue, returnCustomSetting) Then
            ' The write is skipped when the value already matches, so an unchanged setting is
            ' never assigned.
            If returnValue = newValue Then
                'already set
            Else
                returnCustomSetting.Value = newValue
            End If
            ' Success is judged by reading Value back. Object.Equals needs both the same runtime
            ' type and the same value, so a host that rejects or converts the assignment yields
            ' False.
            Return returnCustomSetting.Value.Equals(newValue)
        End If
        Return False
    End Function
    ''' <summary>
    ''' Sets a custom double value
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="newValue">The value</param>
    ''' <returns><see cref="True"/> if custom double value was successfully set,<see cref="False"/> otherwise</returns>
    Public Shared Function TrySetCustomDoubleValue(CustomSettings As ICustomSettings, name As String, newValue As Double) As Boolean
        Dim returnCustomSetting As CustomSetting = Nothing
        Dim returnValue As Double
        If HasCustomDouble(CustomSettings, name, returnValue, returnCustomSetting) Then
            ' This is an exact Double comparison with no tolerance. For example, 0.1 + 0.2 is not
            ' equal to 0.3, so that case is written again.
            If returnValue = newValue Then
                'already set
            Else
                returnCustomSetting.Value = newValue
            End If
            ' This read-back uses Equals on the boxed value, so a setting stored as a type other
            ' than Double reports False even when the number is the same.
            Return returnCustomSetting.Value.Equals(newValue)
        End If
        Return False
    End Function
    ''' <summary>
    ''' Sets a custom integer value
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="newValue">The value</param>
    ''' <returns><see cref="True"/> if custom integer value was successfully set,<see cref="False"/> otherwise</returns>
    Public Shared Function TrySetCustomInt32Value(CustomSettings As ICustomSettings, name As String, newValue As Integer) As Boolean
        Dim returnCustomSetting As CustomSetting = Nothing
        Dim returnValue As Integer
        If HasCustomInt32(CustomSettings, name, returnValue, returnCustomSetting) Then
            If returnValue = newValue Then
                'already set
            Else
                returnCustomSetting.Value = newValue
            End If
            ' This read-back uses Equals on the boxed value, so a setting stored as a type other
            ' than Integer reports False even when the number is the same.
            Return returnCustomSetting.Value.Equals(newValue)
        End If
        Return False
    End Function
    ''' <summary>
    ''' Sets a custom string value
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <param name="newValue">The value</param>
    ''' <returns><see cref="True"/> if custom string value was successfully set,<see cref="False"/> otherwise</returns>
    Public Shared Function TrySetCustomStringValue(CustomSettings As ICustomSettings, name As String, newValue As String) As Boolean
        Dim returnCustomSetting As CustomSetting = Nothing
        Dim returnValue As String = Nothing
        If HasCustomString(CustomSettings, name, returnValue, returnCustomSetting) Then
            ' VB string equality treats Nothing and "" as equal and follows Option Compare, so
            ' case-only differences may also skip the write.
            If returnValue = newValue Then
                'already set
            Else
                returnCustomSetting.Value = newValue
            End If
            Return returnCustomSetting.Value.Equals(newValue)
        End If
        Return False
    End Function
    ''' <summary>
    ''' Toggles a custom boolean value
    ''' </summary>
    ''' <param name="name">The custom setting name</param>
    ''' <returns><see cref="True"/> if custom boolean value was successfully toggled,<see cref="False"/> otherwise</returns>
    ''' <remarks>Returns <see cref="False"/> if the toggle request fails even if the new value matched the previous value (i.e. the value was already set to False before the toggle request)</remarks>
    Public Shared Function TryToggleCustomBooleanValue(CustomSettings As ICustomSettings, name As String) As Boolean
        Dim returnCustomSetting As CustomSetting = Nothing
        Dim returnValue As Boolean
        If HasCustomBoolean(CustomSettings, name, returnValue, returnCustomSetting) Then
            ' A toggle always writes, unlike the TrySet methods, because the new value always
            ' differs from the old one.
            Dim newValue As Boolean = Not returnValue
            returnCustomSetting.Value = newValue
            ' This reads the value back so that a host which ignores the write reports False.
            Return returnCustomSetting.Value.Equals(newValue)
        End If
        Return False
    End Function
End Class
