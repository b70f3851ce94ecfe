''' <summary>
''' Wraps the Esprit custom property API in shared helpers that add, look up, read, write, copy and
''' show or hide named entries in a property collection. The typed Add wrappers funnel into
''' AddCustomProperty, which first removes any entry with the same name, so adding by name replaces
''' an entry rather than duplicating it. Lookups go through HasCustomProperty, which swallows lookup
''' exceptions and reports absence as False. Its typed overload also requires a matching
''' VariableType, and the Get, TryGet and TrySet methods build on that check. The Set methods first
''' try the property object the caller already holds and fall back to re-adding by name, while the
''' KBM helpers recognize entries by the fixed names KBM_Properties and KBM_FeatureType and by the
''' KBM_Key prefix.
''' </summary>
Public Class CustomPropertyUtilities

    ''' <summary>
    ''' Creates a property of the given type and returns the new object. The old entry is removed
    ''' first, so the caption, description, read-only and visible state of a previous same-named
    ''' entry are not carried over; only what the caller passes, or the defaults of editable and
    ''' visible, apply. The value is passed as Object, so the typed wrappers arrive here with a
    ''' boxed value, while a direct call with no value passes Nothing.
    ''' </summary>
    Public Shared Function AddCustomProperty(customProperties As EspritProperties.ICustomProperties,
                                            name As String,
                                            customPropertyType As EspritConstants.espPropertyType,
                                            Optional ByVal value As Object = Nothing,
                                            Optional ByVal makeReadOnly As Boolean = False,
                                            Optional ByVal visible As Boolean = True,
                                            Optional ByVal caption As String = Nothing,
                                            Optional ByVal description As String = Nothing
                                        ) As EspritProperties.CustomProperty

        ' Removal comes before Add so that a second call with the same name leaves one entry, the
        ' new one. RemoveCustomProperty swallows errors, so a name that is not yet present causes
        ' no failure.
        RemoveCustomProperty(customProperties, name)

        ' A null, empty or whitespace-only caption falls back to the name; for example, name
        ' "Depth" with caption "  " is shown as "Depth".
        If String.IsNullOrWhiteSpace(caption) Then
            caption = name
        End If

        Dim customProperty = customProperties.Add(name, caption, customPropertyType, value)
        With customProperty
            ' Only Nothing is replaced here. An empty or whitespace description is kept as given,
            ' unlike the caption rule above.
            .Description = If(description, String.Empty)
            .ReadOnly = makeReadOnly
            .Visible = visible
        End With

        Return customProperty
    End Function

    ''' <summary>
    ''' The value parameter is a non-nullable Boolean, so its Nothing default becomes False and
    ''' omitting it stores False rather than no value.
    ''' </summary>
    Public Shared Function AddCustomBoolean(customProperties As EspritProperties.ICustomProperties,
                                            name As String,
                                            Optional ByVal value As Boolean = Nothing,
                                            Optional ByVal makeReadOnly As Boolean = False,
                                            Optional ByVal visible As Boolean = True,
                                            Optional ByVal caption As String = Nothing,
                                            Optional ByVal description As String = Nothing
                                        ) As EspritProperties.CustomProperty


        Return AddCustomProperty(customProperties,
                                name,
                                EspritConstants.espPropertyType.espBooleanProperty,
                                value,
                                makeReadOnly,
                                visible,
                                caption,
                                description)
    End Function

    ''' <summary>
    ''' The Nothing default of a Double parameter is 0.0, so an omitted value stores 0.
    ''' </summary>
    Public Shared Function AddCustomDouble(customProperties As EspritProperties.ICustomProperties,
                                           name As String,
                                           Optional ByVal value As Double = Nothing,
                                           Optional ByVal makeReadOnly As Boolean = False,
                                           Optional ByVal visible As Boolean = True,
                                           Optional ByVal caption As String = Nothing,
                                           Optional ByVal description As String = Nothing
                                       ) As EspritProperties.CustomProperty


        Return AddCustomProperty(customProperties,
                                name,
                                EspritConstants.espPropertyType.espDoubleProperty,
                                value,
                                makeReadOnly,
                                visible,
                                caption,
                                description)
    End Function

    ''' <summary>
    ''' Int32 values are tagged espLongProperty, the same tag used by AddCustomLong and the Int32
    ''' and Long readers. An entry made here is therefore found by both HasCustomInt32 and
    ''' HasCustomLong. The Nothing default stores 0.
    ''' </summary>
    Public Shared Function AddCustomInt32(customProperties As EspritProperties.ICustomProperties,
                                          name As String,
                                          Optional ByVal value As Int32 = Nothing,
                                          Optional ByVal makeReadOnly As Boolean = False,
                                          Optional ByVal visible As Boolean = True,
                                          Optional ByVal caption As String = Nothing,
                                          Optional ByVal description As String = Nothing
                                      ) As EspritProperties.CustomProperty


        Return AddCustomProperty(customProperties,
                                name,
                                EspritConstants.espPropertyType.espLongProperty,
                                value,
                                makeReadOnly,
                                visible,
                                caption,
                                description)
    End Function

    ''' <summary>
    ''' Creates a list-typed entry holding a new, empty CustomPropertyList, passing Missing.Value as
    ''' the omitted value argument. Filling the list, for example with items from
    ''' CreateCustomPropertyListItem, is left to the caller. Description, read-only and visible are
    ''' not set here, so they keep whatever AddPropertyList gives them.
    ''' </summary>
    Public Shared Function AddCustomList(customProperties As EspritProperties.ICustomProperties,
                                         name As String,
                                         Optional ByVal caption As String = Nothing
                                        ) As EspritProperties.CustomProperty

        If String.IsNullOrWhiteSpace(caption) Then
            caption = name
        End If

        ' Follows the same replace-by-name rule as AddCustomProperty. Defaulting the caption
        ' before the removal makes no difference to the result.
        RemoveCustomProperty(customProperties, name)

        Return customProperties.AddPropertyList(name, caption, New EspritProperties.CustomPropertyList, System.Reflection.Missing.Value)
    End Function

    ''' <summary>
    ''' Behaves like AddCustomInt32: it takes an Int32 value, uses the espLongProperty tag and
    ''' defaults to 0.
    ''' </summary>
    Public Shared Function AddCustomLong(customProperties As EspritProperties.ICustomProperties,
                                         name As String,
                                         Optional ByVal value As Int32 = Nothing,
                                         Optional ByVal makeReadOnly As Boolean = False,
                                         Optional ByVal visible As Boolean = True,
                                         Optional ByVal caption As String = Nothing,
                                         Optional ByVal description As String = Nothing
                                     ) As EspritProperties.CustomProperty


        Return AddCustomProperty(customProperties,
                                name,
                                EspritConstants.espPropertyType.espLongProperty,
                                value,
                                makeReadOnly,
                                visible,
                                caption,
                                description)
    End Function

    ''' <summary>
    ''' Create and add a custom properties
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="makeReadOnly"></param>
    ''' <param name="visible"></param>
    ''' <param name="caption"></param>
    ''' <param name="description"></param>
    ''' <returns></returns>

    Public Shared Function AddCustomProperties(customProperties As EspritProperties.ICustomProperties,
                                               name As String,
                                               Optional ByVal makeReadOnly As Boolean = False,
                                               Optional ByVal visible As Boolean = True,
                                               Optional ByVal caption As String = Nothing,
                                               Optional ByVal description As String = Nothing
                                           ) As EspritProperties.CustomProperties

        ' Applies the same remove-then-add and caption rules as AddCustomProperty. The entry,
        ' however, is a nested collection created with Type.Missing as its value, so no collection
        ' is supplied for it.
        RemoveCustomProperty(customProperties, name)

        If String.IsNullOrWhiteSpace(caption) Then
            caption = name
        End If

        Dim customProperty = customProperties.Add(name, caption, EspritConstants.espPropertyType.espCustomProperties, Type.Missing)
        With customProperty
            .Description = If(description, String.Empty)
            .ReadOnly = makeReadOnly
            .Visible = visible
        End With

        ' The new entry is returned as a CustomProperties through TryCast. If the created object
        ' does not implement that type, the caller receives Nothing rather than an exception.
        Return CCustomProperties(customProperty)
    End Function

    ''' <summary>
    ''' Adds a nested-collection entry whose value is the given collection. Unlike the overload
    ''' above, description, read-only and visible are left as Add sets them.
    ''' </summary>
    Public Shared Function AddCustomProperties(customProperties As EspritProperties.ICustomProperties,
                                              name As String,
                                              value As EspritProperties.CustomProperties,
                                              Optional ByVal caption As String = Nothing
                                          ) As EspritProperties.CustomProperties

        RemoveCustomProperty(customProperties, name)

        If String.IsNullOrWhiteSpace(caption) Then
            caption = name
        End If

        ' Uses TryCast again, so Nothing comes back if the added entry cannot be viewed as a
        ' CustomProperties.
        Return CCustomProperties(customProperties.Add(name, caption, EspritConstants.espPropertyType.espCustomProperties, value))

    End Function

    ''' <summary>
    ''' A Nothing value is passed straight through because String is a reference type; the other
    ''' typed wrappers cannot pass Nothing.
    ''' </summary>
    Public Shared Function AddCustomString(customProperties As EspritProperties.ICustomProperties,
                                           name As String,
                                           Optional ByVal value As String = Nothing,
                                           Optional ByVal makeReadOnly As Boolean = False,
                                           Optional ByVal visible As Boolean = True,
                                           Optional ByVal caption As String = Nothing,
                                           Optional ByVal description As String = Nothing
                                       ) As EspritProperties.CustomProperty


        Return AddCustomProperty(customProperties,
                                name,
                                EspritConstants.espPropertyType.espStringProperty,
                                value,
                                makeReadOnly,
                                visible,
                                caption,
                                description)
    End Function

    ''' <summary>
    ''' TryCast gives Nothing for an object of another type or for Nothing itself, so callers test
    ''' the result instead of catching an InvalidCastException.
    ''' </summary>
    Public Shared Function CCustomProperty(customProperty As Object) As EspritProperties.CustomProperty
        Return TryCast(customProperty, EspritProperties.CustomProperty)
    End Function

    ''' <summary>
    ''' Uses the same TryCast rule. SetVisibleAll and the nested AddCustomProperties overloads use
    ''' it to view a property entry as its nested collection.
    ''' </summary>
    Public Shared Function CCustomProperties(customProperties As Object) As EspritProperties.CustomProperties
        Return TryCast(customProperties, EspritProperties.CustomProperties)
    End Function

    ''' <summary>
    ''' Empties a collection in place, removing items by index.
    ''' </summary>
    Private Shared Sub ClearCustomProperties(customProperties As EspritProperties.CustomProperties)
        With customProperties
            ' Counting down from Count removes the last item first, so each index still to be
            ' visited stays in range; with 3 items it removes 3, then 2, then 1.
            For index = .Count To 1 Step -1
                .Remove(index)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Appends copies of the source entries to the target, and a Nothing source makes the call a
    ''' no-op. A Nothing target is replaced by a new collection written back through the ByRef
    ''' parameter; it reaches the caller only through that variable and is not attached to any
    ''' document object here. clearFirst empties an existing target first; without it, existing
    ''' target entries stay and the copies are added alongside them.
    ''' </summary>
    Public Shared Sub CopyCustomProperties(fromCustomProperies As EspritProperties.CustomProperties,
                                           ByRef toCustomProperies As EspritProperties.CustomProperties,
                                           Optional ByVal clearFirst As Boolean = False
                                          )

        If fromCustomProperies Is Nothing Then
            Return
        End If

        ' A target created here is already empty, so clearFirst is applied only to an existing
        ' target.
        If toCustomProperies Is Nothing Then
            toCustomProperies = New EspritProperties.CustomProperties
        ElseIf clearFirst Then
            ClearCustomProperties(toCustomProperies)
        End If

        With fromCustomProperies
            ' The collection is walked from index 1 to Count. Each entry is copied with the target
            ' as the argument to Copy, and the copy is then added, so the source collection is not
            ' modified here.
            For index = 1 To .Count
                toCustomProperies.AddProperty(.Item(index).Copy(toCustomProperies))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Reads the two collections from the graphic objects and hands them to the collection
    ''' overload, passing clearFirst through.
    ''' </summary>
    Public Shared Sub CopyCustomProperties(fromGraphicObject As Esprit.IGraphicObject,
                                           toGraphicObject As Esprit.IGraphicObject,
                                           Optional ByVal clearFirst As Boolean = False
                                          )
        Dim fromCustomProperties As EspritProperties.CustomProperties = fromGraphicObject.CustomProperties
        Dim toCustomProperties As EspritProperties.CustomProperties = toGraphicObject.CustomProperties

        ' toCustomProperties is a local variable here, so the overload's ByRef write-back for a
        ' Nothing target updates this local rather than the graphic object.
        CopyCustomProperties(fromCustomProperties,
                             toCustomProperties,
                             clearFirst)
    End Sub

    ''' <summary>
    ''' Copy the custom properies of one feature to another feature
    ''' </summary>
    Public Shared Sub CopyCustomProperties(Of T As Esprit.IFeature)(fromFeature As T,
                                                                   toFeature As T,
                                                                   Optional ByVal skipKbmFeatureProperties As Boolean = True
                                                                  )

        ' Copies between two features of the same type T. With skipKbmFeatureProperties True, the
        ' default, entries that IsKbmProperties recognizes are left out and the rest are appended
        ' to the target. With False, every entry is copied through the collection overload. In
        ' both branches the target is not cleared first.
        Dim fromCustomProperties As EspritProperties.CustomProperties = fromFeature.CustomProperties
        Dim toCustomProperties As EspritProperties.CustomProperties = toFeature.CustomProperties

        If skipKbmFeatureProperties Then
            ' As in the collection overload, a Nothing target becomes a new collection, held here
            ' only in the local variable.
            If toCustomProperties Is Nothing Then
                toCustomProperties = New EspritProperties.CustomProperties
            End If

            With fromCustomProperties
                For index = 1 To .Count
                    Dim customProperty = .Item(index)

                    ' Both the nested-collection type and the name must match, ignoring case. A
                    ' nested collection named "kbm_properties" is skipped, while a string entry
                    ' named "KBM_Properties" is copied.
                    If Not IsKbmProperties(customProperty) Then
                        toCustomProperties.AddProperty(customProperty.Copy(toCustomProperties))
                    End If

                Next
            End With

        Else
            ' clearFirst is left at its False default here, so existing target entries remain.
            CopyCustomProperties(fromCustomProperties,
                                 toCustomProperties
                                )
        End If

    End Sub

    ''' <summary>
    ''' Builds a standalone list item from a caption and a value. The item is not added to any list
    ''' here; that is left to the caller.
    ''' </summary>
    Public Shared Function CreateCustomPropertyListItem(caption As String, value As Object) As EspritProperties.CustomPropertyListItem
        Dim item = New EspritProperties.CustomPropertyListItem
        With item
            .Caption = caption
            .Value = value
        End With
        Return item
    End Function

    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>

    Public Shared Function GetBoolean(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               ByRef returnCustomProperty As EspritProperties.CustomProperty,
                               ByRef returnBooleanValue As Boolean
                           ) As Boolean

        ' Delegates to the value-returning HasCustomBoolean overload, whose argument order puts
        ' the value before the property. It returns True only when the entry exists and is
        ' boolean-typed. Otherwise returnBooleanValue keeps the caller's prior value, while
        ' returnCustomProperty may still reference a same-named entry of another type.
        Dim value = HasCustomBoolean(customProperties, name, returnBooleanValue, returnCustomProperty)

        Return value

    End Function
    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>
    Public Shared Function GetDouble(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               ByRef returnCustomProperty As EspritProperties.CustomProperty,
                               ByRef returnDoubleValue As Double
                           ) As Boolean

        ' Follows the same pattern for Double: it returns True only for an espDoubleProperty
        ' entry, and returnDoubleValue is left untouched when False is returned.
        Dim value = HasCustomDouble(customProperties, name, returnDoubleValue, returnCustomProperty)

        Return value
    End Function

    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>

    Public Shared Function GetInt32(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               ByRef returnCustomProperty As EspritProperties.CustomProperty,
                               ByRef returnInt32Value As System.Int32
                           ) As Boolean

        ' Int32 is matched against espLongProperty, so this also reads entries made by
        ' AddCustomLong. returnInt32Value is untouched when False is returned.
        Dim value = HasCustomInt32(customProperties, name, returnInt32Value, returnCustomProperty)

        Return value
    End Function

    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>

    Public Shared Function GetString(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               ByRef returnCustomProperty As EspritProperties.CustomProperty,
                               ByRef returnStringValue As String
                           ) As Boolean

        ' Reads string entries only, and returnStringValue is untouched when False is returned.
        ' The value is read with ToString, not CStr.
        Dim value = HasCustomString(customProperties, name, returnStringValue, returnCustomProperty)

        Return value
    End Function

    Public Shared Function GetCustomBooleanValue(customProperties As EspritProperties.ICustomProperties,
                            name As String,
                            Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                        ) As Boolean?

        ' Nothing in the nullable return means the entry is missing or not boolean-typed, so a
        ' stored False can be told apart from absence.
        Dim value As Boolean?

        If HasCustomBoolean(customProperties, name, returnCustomProperty) Then
            ' The stored Object value is converted with CBool once the type tag has been checked.
            value = CBool(returnCustomProperty.Value)
        Else
            value = Nothing
        End If

        Return value

    End Function

    Public Shared Function GetCustomDoubleValue(customProperties As EspritProperties.ICustomProperties,
                                name As String,
                                Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                            ) As Double?

        ' Nothing covers both missing and wrong-type entries, while a stored 0.0 returns 0.0.
        Dim value As Double?

        If HasCustomDouble(customProperties, name, returnCustomProperty) Then
            value = CDbl(returnCustomProperty.Value)
        Else
            value = Nothing
        End If

        Return value
    End Function

    ' where the underlying enumerable value maps to integer values
    Public Shared Function GetCustomInt32Value(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                           ) As System.Int32?

        ' The type check uses espLongProperty, and the value goes through CInt, which rounds a
        ' fractional value and throws OverflowException outside the Int32 range.
        Dim value As System.Int32?

        If HasCustomInt32(customProperties, name, returnCustomProperty) Then
            value = CInt(returnCustomProperty.Value)
        Else
            value = Nothing
        End If

        Return value
    End Function


    ' where the underlying enumerable value maps to integer values
    Public Shared Function GetCustomListValue(customProperties As EspritProperties.ICustomProperties,
                                              name As String,
                                              Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                             ) As String

        ' The result is the ToString form of Value, not the caption of the matching list item;
        ' TryGetKbmFeatureType shows how that value is turned into a CustomPropertyListItem.
        ' String.Empty is returned when the entry is missing or not list-typed, so an empty result
        ' cannot be told apart from an empty value.
        Dim value As String

        If HasCustomList(customProperties, name, returnCustomProperty) Then
            value = returnCustomProperty.Value.ToString
        Else
            value = String.Empty
        End If

        Return value
    End Function

    Public Shared Function GetCustomLongValue(customProperties As EspritProperties.ICustomProperties,
                              name As String,
                              Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                          ) As System.Int32?

        ' Alias of GetCustomInt32Value, with the same espLongProperty check and CInt conversion.
        Return GetCustomInt32Value(customProperties,
                                   name,
                                   returnCustomProperty
                                  )
    End Function

    Public Shared Function GetCustomStringValue(customProperties As EspritProperties.ICustomProperties,
                                name As String,
                                Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                            ) As String

        ' String.Empty is returned when the entry is missing or not string-typed, so callers
        ' cannot tell that case from a stored empty string. HasCustomString reports absence
        ' separately.
        Dim value As String

        If HasCustomString(customProperties, name, returnCustomProperty) Then
            value = returnCustomProperty.Value.ToString
        Else
            value = String.Empty
        End If

        Return value
    End Function

    ''' <summary>
    ''' Plain accessor for a graphic object's collection.
    ''' </summary>
    Public Shared Function GetCustomProperties(graphicObject As Esprit.IGraphicObject) As EspritProperties.CustomProperties
        Return graphicObject.CustomProperties
    End Function

    ''' <summary>
    ''' Any exception while reading DataSource yields String.Empty, including a
    ''' NullReferenceException for a Nothing customProperty.
    ''' </summary>
    Public Shared Function GetDataSource(customProperty As EspritProperties.CustomProperty) As String
        Try
            Return customProperty.DataSource
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Plain accessor for the document-level collection.
    ''' </summary>
    Public Shared Function GetDocumentCustomProperties(document As Esprit.Document) As EspritProperties.CustomProperties
        Return document.CustomProperties
    End Function

    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>

    Public Shared Function HasCustomBoolean(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                           ) As Boolean

        ' Requires the boolean type tag. A same-named entry of another type returns False but is
        ' still left in returnCustomProperty by HasCustomProperty.
        Dim value = HasCustomProperty(customProperties,
                                      name,
                                      EspritConstants.espPropertyType.espBooleanProperty,
                                      returnCustomProperty
                                     )

        Return value

    End Function

    ''' <summary>
    ''' returnValue is written only when True is returned, so callers need to initialise it or check
    ''' the result before using it.
    ''' </summary>
    Public Shared Function HasCustomBoolean(customProperties As EspritProperties.ICustomProperties,
                                            name As String,
                                            ByRef returnValue As Boolean,
                                            Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                       ) As Boolean

        Dim HasProperty = HasCustomProperty(customProperties,
                                         name,
                                         EspritConstants.espPropertyType.espBooleanProperty,
                                         returnCustomProperty
                                        )
        If HasProperty Then
            ' CBool converts the boxed value after the type tag has already been checked.
            returnValue = CBool(returnCustomProperty.Value)
        End If

        Return HasProperty
    End Function

    Public Shared Function HasCustomDouble(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                           ) As Boolean

        ' Requires the espDoubleProperty tag and otherwise returns False.
        Dim value = HasCustomProperty(customProperties,
                                      name,
                                      EspritConstants.espPropertyType.espDoubleProperty,
                                      returnCustomProperty
                                     )

        Return value

    End Function

    ''' <summary>
    ''' returnValue is written only when True is returned.
    ''' </summary>
    Public Shared Function HasCustomDouble(customProperties As EspritProperties.ICustomProperties,
                                          name As String,
                                          ByRef returnValue As Double,
                                          Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                     ) As Boolean

        Dim HasProperty = HasCustomProperty(customProperties,
                                       name,
                                       EspritConstants.espPropertyType.espDoubleProperty,
                                       returnCustomProperty
                                      )
        If HasProperty Then
            ' CDbl converts the stored Object value.
            returnValue = CDbl(returnCustomProperty.Value)
        End If

        Return HasProperty
    End Function

    Public Shared Function HasCustomInt32(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                           ) As Boolean

        ' Uses espLongProperty, the tag that AddCustomInt32 writes, so the Int32 and Long helpers
        ' see the same entries.
        Dim value = HasCustomProperty(customProperties,
                                      name,
                                      EspritConstants.espPropertyType.espLongProperty,
                                      returnCustomProperty
                                     )

        Return value

    End Function

    Public Shared Function HasCustomInt32(customProperties As EspritProperties.ICustomProperties,
                                          name As String,
                                          ByRef returnValue As Int32,
                                          Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                     ) As Boolean

        Dim HasProperty = HasCustomProperty(customProperties,
                                       name,
                                       EspritConstants.espPropertyType.espLongProperty,
                                       returnCustomProperty
                                      )
        If HasProperty Then
            ' CInt converts the stored Object value.
            returnValue = CInt(returnCustomProperty.Value)
        End If

        Return HasProperty
    End Function

    Public Shared Function HasCustomList(customProperties As EspritProperties.ICustomProperties,
                                         name As String,
                                         Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                        ) As Boolean

        ' Matches entries of espListProperty, such as those made by AddCustomList.
        Dim value = HasCustomProperty(customProperties,
                                      name,
                                      EspritConstants.espPropertyType.espListProperty,
                                      returnCustomProperty
                                     )

        Return value

    End Function
    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>
    Public Shared Function HasCustomList(customProperties As EspritProperties.ICustomProperties,
                                  name As String,
                                  ByRef returnValue As Double,
                                  Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                             ) As Boolean

        ' hasProperty is already True whenever the list entry exists, so the result does not
        ' depend on the value's runtime type. A list entry holding an Int32 returns True but
        ' leaves returnValue unchanged; only a boxed Double is written out.
        Dim hasProperty = HasCustomProperty(customProperties,
                                              name,
                                              EspritConstants.espPropertyType.espListProperty,
                                              returnCustomProperty
                                             )
        If hasProperty Then
            With returnCustomProperty
                If TypeOf .Value Is System.Double Then
                    returnValue = CDbl(.Value)
                    hasProperty = True
                End If
            End With

        End If

        Return hasProperty

    End Function
    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>
    Public Shared Function HasCustomList(customProperties As EspritProperties.ICustomProperties,
                                  name As String,
                                  ByRef returnValue As Int32,
                                  Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                             ) As Boolean

        ' Works like the Double overload: any list entry gives True, but returnValue is written
        ' only when Value is a boxed Int32. A boxed Long holding 5, for example, leaves
        ' returnValue untouched.
        Dim HasProperty = HasCustomProperty(customProperties,
                                              name,
                                              EspritConstants.espPropertyType.espListProperty,
                                              returnCustomProperty
                                             )
        If HasProperty Then
            With returnCustomProperty
                If TypeOf .Value Is System.Int32 Then
                    returnValue = CInt(.Value)
                    HasProperty = True
                End If
            End With

        End If

        Return HasProperty

    End Function
    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>
    Public Shared Function HasCustomList(customProperties As EspritProperties.ICustomProperties,
                                  name As String,
                                  ByRef returnValue As String,
                                  Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                             ) As Boolean

        ' returnValue is written only when Value is a String; a numeric list value still yields
        ' True with returnValue unchanged.
        Dim HasProperty = HasCustomProperty(customProperties,
                                              name,
                                              EspritConstants.espPropertyType.espListProperty,
                                              returnCustomProperty
                                             )
        If HasProperty Then
            With returnCustomProperty
                If TypeOf .Value Is String Then
                    returnValue = CStr(.Value)
                    HasProperty = True
                End If
            End With

        End If

        Return HasProperty

    End Function

    Public Shared Function HasCustomLong(customProperties As EspritProperties.ICustomProperties,
                                                                    name As String,
                                                                    Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                                                   ) As Boolean

        ' Performs the same espLongProperty check as HasCustomInt32.
        Dim value = HasCustomProperty(customProperties,
                                      name,
                                      EspritConstants.espPropertyType.espLongProperty,
                                      returnCustomProperty
                                     )

        Return value

    End Function

    Public Shared Function HasCustomLong(customProperties As EspritProperties.ICustomProperties,
                                          name As String,
                                          ByRef returnValue As Int32,
                                          Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                     ) As Boolean

        ' Behaves like the value-returning HasCustomInt32: returnValue is written through CInt
        ' only when True is returned.
        Dim hasProperty = HasCustomProperty(customProperties,
                                       name,
                                       EspritConstants.espPropertyType.espLongProperty,
                                       returnCustomProperty
                                      )
        If hasProperty Then
            returnValue = CInt(returnCustomProperty.Value)
        End If

        Return hasProperty
    End Function

    Public Shared Function HasCustomProperty(customProperties As EspritProperties.ICustomProperties,
                                             name As String,
                                             Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                            ) As Boolean

        ' Cleared first so the caller's variable cannot keep a stale property from an earlier call
        ' when this lookup fails.
        returnCustomProperty = Nothing

        ' Whatever Item does for an unknown name, any exception is swallowed here and the result
        ' stays Nothing. Lookup failures, including a call on a Nothing collection, therefore come
        ' back as False.
        Try
            returnCustomProperty = customProperties.Item(name)
        Catch ex As Exception
        End Try

        Return returnCustomProperty IsNot Nothing
    End Function

    Public Shared Function HasCustomProperty(customProperties As EspritProperties.ICustomProperties,
                                             name As String,
                                             customPropertyType As EspritConstants.espPropertyType,
                                             Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                            ) As Boolean


        ' The property found by name is kept in returnCustomProperty even when its type differs,
        ' so callers receive it alongside False. When nothing is found, the function ends without
        ' a Return and VB supplies the Boolean default, False. For example, "Depth" stored as a
        ' string and checked as espDoubleProperty returns False, with returnCustomProperty
        ' pointing at the string entry.
        If HasCustomProperty(customProperties, name, returnCustomProperty) Then
            Return returnCustomProperty.VariableType = customPropertyType
        End If

    End Function

    Public Shared Function HasCustomProperties(customProperties As EspritProperties.ICustomProperties,
                                               name As String,
                                               Optional ByRef returnCustomProperties As EspritProperties.CustomProperties = Nothing
                                              ) As Boolean
        ' Cleared first so a failed lookup reports Nothing.
        returnCustomProperties = Nothing

        Dim customProperty As EspritProperties.CustomProperty = Nothing
        ' The entry must be typed espCustomProperties. The property variable is local, so only the
        ' converted collection reaches the caller.
        If HasCustomProperty(customProperties, name, EspritConstants.espPropertyType.espCustomProperties, customProperty) Then
            ' CType converts the entry object itself to the collection type. This relies on a
            ' nested-collection entry also being a CustomProperties, as CCustomProperties does in
            ' AddCustomProperties.
            returnCustomProperties = CType(customProperty, EspritProperties.CustomProperties)
        End If

        Return returnCustomProperties IsNot Nothing
    End Function

    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="returnCustomProperty"></param>
    ''' <returns></returns>

    Public Shared Function HasCustomString(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                           ) As Boolean

        ' Requires the espStringProperty tag and otherwise returns False.
        Dim value = HasCustomProperty(customProperties,
                                      name,
                                      EspritConstants.espPropertyType.espStringProperty,
                                      returnCustomProperty
                                     )

        Return value

    End Function

    Public Shared Function HasCustomString(customProperties As EspritProperties.ICustomProperties,
                                           name As String,
                                           ByRef returnString As String,
                                           Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                       ) As Boolean

        ' Uses the same check; returnString is written only when True is returned, through
        ' ToString of the stored value.
        Dim HasProperty = HasCustomProperty(customProperties,
                                       name,
                                       EspritConstants.espPropertyType.espStringProperty,
                                       returnCustomProperty
                                      )
        If HasProperty Then
            returnString = returnCustomProperty.Value.ToString
        End If

        Return HasProperty
    End Function

    Public Shared Function HasKbmFeatureType(customProperties As EspritProperties.ICustomProperties,
                                             Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                            ) As Boolean

        ' Looks for "KBM_FeatureType" directly in the given collection, with no type check.
        ' TryGetKbmFeatureType, by contrast, looks for it inside the nested KBM_Properties
        ' collection and requires the list type.
        Return HasCustomProperty(customProperties,
                                 "KBM_FeatureType",
                                 returnCustomProperty
                                )
    End Function
    Public Shared Function HasKbmKey(customProperties As EspritProperties.ICustomProperties,
                                     Optional ByRef returnCustomProperty As EspritProperties.CustomProperty = Nothing
                                    ) As Boolean
        ' Finds the single entry whose name starts with KBM_Key, ignoring case, and searches only
        ' the top level. SingleOrDefault gives Nothing when there is no match and throws
        ' InvalidOperationException when two or more match, for example KBM_Key1 and KBM_Key2.
        returnCustomProperty = customProperties.Cast(Of EspritProperties.CustomProperty).Where(Function(prop) IsKbmKey(prop)).SingleOrDefault

        Return returnCustomProperty IsNot Nothing
    End Function

    Public Shared Sub HideAll(customProperties As EspritProperties.ICustomProperties)
        ' Hides only the direct entries, so entries inside nested collections keep their own
        ' visibility.
        SetVisibleAll(customProperties, False)
    End Sub

    ''' <summary>
    ''' Sets all custom properties to Visible = false
    ''' </summary>
    ''' <param name="customProperties"></param>
    Public Shared Sub HideAll(customProperties As EspritProperties.ICustomProperties, recurseSubCollections As Boolean)
        ' With recurseSubCollections True, entries inside nested collections are hidden too, at
        ' every depth.
        SetVisibleAll(customProperties, False, recurseSubCollections)
    End Sub

    Public Shared Function IsKbmFeatureType(customProperty As EspritProperties.CustomProperty) As Boolean
        ' Requires an exact name match, ignoring case: "kbm_featuretype" matches, but
        ' "KBM_FeatureType2" does not.
        Return customProperty.Name.Equals("KBM_FeatureType", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsKbmKey(customProperty As EspritProperties.CustomProperty) As Boolean
        ' Uses a prefix match that ignores case: "kbm_key" and "KBM_Key_A" match, while
        ' "My_KBM_Key" does not.
        Return customProperty.Name.StartsWith("KBM_Key", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function IsKbmProperties(customProperty As EspritProperties.CustomProperty) As Boolean
        With customProperty
            ' Both conditions must hold, and AndAlso skips the name check when the type differs.
            Return .VariableType = EspritConstants.espPropertyType.espCustomProperties AndAlso
                    .Name.Equals("KBM_Properties", StringComparison.OrdinalIgnoreCase)
        End With
    End Function

    Public Shared Sub RemoveCustomProperty(customProperties As EspritProperties.ICustomProperties,
                                           name As String)
        Try
            ' Any exception from Remove is swallowed, so removing a name that is not present is a
            ' silent no-op. The Add methods call this before adding in order to replace by name.
            customProperties.Remove(name)
        Catch ex As Exception
            ' do nothng
        End Try
    End Sub

    ''' <summary>
    ''' Sets Visible on the direct entries of the collection only.
    ''' </summary>
    Private Shared Sub SetVisibleAll(customProperties As EspritProperties.ICustomProperties, visible As Boolean)
        For Each customProperty As EspritProperties.CustomProperty In customProperties
            customProperty.Visible = visible
        Next
    End Sub

    ''' <summary>
    ''' Without recursion, this calls the flat overload. With recursion, a nested-collection entry
    ''' has its own Visible set, and its contents are then walked the same way. For Root &gt; Group
    ''' (nested) &gt; Depth, HideAll(root, True) hides both Group and Depth.
    ''' </summary>
    Private Shared Sub SetVisibleAll(customProperties As EspritProperties.ICustomProperties,
                                     visible As Boolean,
                                     recurseSubCollections As Boolean)
        If Not recurseSubCollections Then
            SetVisibleAll(customProperties, visible)
        Else
            For Each customProperty As EspritProperties.CustomProperty In customProperties
                customProperty.Visible = visible

                With customProperty
                    If .VariableType = EspritConstants.espPropertyType.espCustomProperties Then
                        ' The entry object is viewed as its nested collection through
                        ' CCustomProperties. The recursive call passes True so that deeper levels
                        ' are included as well.
                        SetVisibleAll(CCustomProperties(customProperty), visible, True)
                    End If
                End With

            Next
        End If
    End Sub

    Public Shared Sub ShowAll(customProperties As EspritProperties.ICustomProperties)
        ' Shows only the direct entries.
        SetVisibleAll(customProperties, True)
    End Sub

    Public Shared Sub ShowAll(customProperties As EspritProperties.ICustomProperties, recurseSubCollections As Boolean)
        ' Recursive variant of ShowAll, which also reaches entries inside nested collections when
        ' recurseSubCollections is True.
        SetVisibleAll(customProperties, True, recurseSubCollections)
    End Sub

    ''' <summary>
    ''' Returns false if not found
    ''' </summary>
    ''' <param name="customProperty"></param>
    ''' <param name="returnCustomPropertyList"></param>
    ''' <returns></returns>
    Public Shared Function TryGetList(customProperty As EspritProperties.CustomProperty,
                                      ByRef returnCustomPropertyList As EspritProperties.CustomPropertyList
                                     ) As Boolean

        ' Cleared first so a failure leaves Nothing in the ByRef variable.
        returnCustomPropertyList = Nothing

        Try
            ' Any exception from reading List becomes False, including one caused by a Nothing
            ' customProperty; a List of Nothing also returns False.
            returnCustomPropertyList = customProperty.List
            Return returnCustomPropertyList IsNot Nothing
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes newValue through the property object the caller already holds. If that reference is
    ''' Nothing, the write throws or the read-back differs, the entry is re-created by name with
    ''' AddCustomBoolean, which removes any same-named entry, and the new object is returned through
    ''' returnCustomProperty. The re-created entry is visible, editable and captioned with its name,
    ''' so any earlier caption, description and read-only settings are lost.
    ''' </summary>
    Public Shared Sub SetBoolean(customProperties As EspritProperties.ICustomProperties,
                                 name As String,
                                 newValue As Boolean,
                                 ByRef returnCustomProperty As EspritProperties.CustomProperty
                                )
        ' The held property is not checked against customProperties, so the write goes to
        ' whichever collection owns that object.
        If returnCustomProperty IsNot Nothing Then
            Try
                returnCustomProperty.Value = newValue

                ' The read-back confirms that the value stuck. A value that CBool cannot convert
                ' throws, is caught here, and also leads to re-creation.
                If CBool(returnCustomProperty.Value) = newValue Then
                    Return
                End If

            Catch ex As Exception

            End Try
        End If

        ' AddCustomBoolean stores its False default first, and the real value is assigned right
        ' after.
        returnCustomProperty = AddCustomBoolean(customProperties, name)
        returnCustomProperty.Value = newValue

    End Sub

    ''' <summary>
    ''' Set the double value in the custom property. If the output property is nothing or is not set to the new value, 
    ''' the custom property will be deleted and a new property will be added, and the output property will be set.
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="newValue"></param>
    ''' <param name="returnCustomProperty"></param>
    Public Shared Sub SetDouble(customProperties As EspritProperties.ICustomProperties,
                                name As String,
                                newValue As Double,
                                ByRef returnCustomProperty As EspritProperties.CustomProperty
                               )

        ' Applies the same reuse-or-recreate pattern as SetBoolean, for a Double.
        If returnCustomProperty IsNot Nothing Then
            Try
                returnCustomProperty.Value = newValue

                ' The comparison is exact, so a read-back that differs even in the last digit
                ' counts as a failure and triggers re-creation.
                If CDbl(returnCustomProperty.Value) = newValue Then
                    Return
                End If

            Catch ex As Exception

            End Try

        End If

        ' The fresh entry is typed espDoubleProperty and holds 0 until newValue is assigned.
        returnCustomProperty = AddCustomDouble(customProperties, name)
        returnCustomProperty.Value = newValue

    End Sub
    ''' <summary>
    ''' Set the int32 value in the custom property. If the output property is nothing or is not set to the new value, 
    ''' the custom property will be deleted and a new property will be added, and the output property will be set.
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="newValue"></param>
    ''' <param name="returnCustomProperty"></param>
    Public Shared Sub SetInt32(customProperties As EspritProperties.ICustomProperties,
                               name As String,
                               newValue As System.Int32,
                               ByRef returnCustomProperty As EspritProperties.CustomProperty
                              )

        ' Applies the same pattern; AddCustomInt32 re-creates the entry with the espLongProperty
        ' tag.
        If returnCustomProperty IsNot Nothing Then
            Try
                returnCustomProperty.Value = newValue

                ' CInt is applied to the read-back; a value outside the Int32 range throws, is
                ' caught, and leads to re-creation.
                If CInt(returnCustomProperty.Value) = newValue Then
                    Return
                End If

            Catch ex As Exception

            End Try
        End If

        returnCustomProperty = AddCustomInt32(customProperties, name)
        returnCustomProperty.Value = newValue

    End Sub
    ''' <summary>
    ''' Set the string value in the custom property. If the output property is nothing or is not set to the new value, 
    ''' the custom property will be deleted and a new property will be added, and the output property will be set.
    ''' </summary>
    ''' <param name="customProperties"></param>
    ''' <param name="name"></param>
    ''' <param name="newValue"></param>
    ''' <param name="returnCustomProperty"></param>
    Public Shared Sub SetString(customProperties As EspritProperties.ICustomProperties,
                                name As String,
                                newValue As String,
                                ByRef returnCustomProperty As EspritProperties.CustomProperty
                               )
        ' Applies the same reuse-or-recreate pattern to strings.
        If returnCustomProperty IsNot Nothing Then
            Try
                returnCustomProperty.Value = newValue

                ' VB string comparison treats Nothing and "" as equal, so writing Nothing and
                ' reading back "" counts as success.
                If CStr(returnCustomProperty.Value) = newValue Then
                    Return
                End If

            Catch ex As Exception

            End Try
        End If
        ' The fresh string entry holds Nothing as its value until newValue is assigned.
        returnCustomProperty = AddCustomString(customProperties, name)
        returnCustomProperty.Value = newValue

    End Sub

    ''' <summary>
    ''' Unlike SetBoolean, this method never creates an entry; it returns False when the entry is
    ''' missing or not boolean-typed.
    ''' </summary>
    Public Shared Function TrySetCustomBooleanValue(customProperties As EspritProperties.ICustomProperties,
                                                 name As String,
                                                 newValue As Boolean
                                                 ) As Boolean

        Dim returnCustomProperty As EspritProperties.CustomProperty = Nothing
        Dim value As Boolean

        If HasCustomBoolean(customProperties, name, value, returnCustomProperty) Then

            ' The write is skipped when the value already matches, so an unchanged value returns
            ' True without any assignment.
            If value <> newValue Then
                returnCustomProperty.Value = newValue
            End If

            ' Object.Equals on the boxed value compares type as well as value, so True requires
            ' the stored value to come back as a Boolean equal to newValue.
            Return returnCustomProperty.Value.Equals(newValue)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Applies the same update-only rule to Double entries; missing or wrong-type entries return
    ''' False.
    ''' </summary>
    Public Shared Function TrySetCustomDoubleValue(customProperties As EspritProperties.ICustomProperties,
                                                 name As String,
                                                 newValue As Double
                                                 ) As Boolean

        Dim returnCustomProperty As EspritProperties.CustomProperty = Nothing
        Dim value As Double

        If HasCustomDouble(customProperties, name, value, returnCustomProperty) Then

            If value <> newValue Then
                returnCustomProperty.Value = newValue
            End If

            ' Equals needs a boxed Double equal to newValue; for example, a stored Single 2.5
            ' compared against 2.5 gives False.
            Return returnCustomProperty.Value.Equals(newValue)
        End If

        Return False
    End Function
    ' where the underlying enumerable value maps to integer values
    Public Shared Function TrySetCustomInt32Value(customProperties As EspritProperties.ICustomProperties,
                                                  name As String,
                                                  newValue As Int32
                                                 ) As Boolean

        ' Update-only for entries typed espLongProperty; the value used for comparison has gone
        ' through CInt.
        Dim returnCustomProperty As EspritProperties.CustomProperty = Nothing
        Dim value As Int32

        If HasCustomInt32(customProperties, name, value, returnCustomProperty) Then

            If value <> newValue Then
                returnCustomProperty.Value = newValue
            End If

            ' Equals needs the stored value to come back as a boxed Int32, so a boxed Int64
            ' holding the same number gives False.
            Return returnCustomProperty.Value.Equals(newValue)
        End If

        Return False
    End Function

    Public Shared Function TrySetCustomLongValue(customProperties As EspritProperties.ICustomProperties,
                                                 name As String,
                                                 newValue As Int32
                                                 ) As Boolean

        ' Alias of TrySetCustomInt32Value.
        Return TrySetCustomInt32Value(customProperties, name, newValue)

    End Function

    Public Shared Function TrySetCustomStringValue(customProperties As EspritProperties.ICustomProperties,
                                                   name As String,
                                                   newValue As String
                                                  ) As Boolean

        ' Update-only for string-typed entries.
        Dim returnCustomProperty As EspritProperties.CustomProperty = Nothing
        ' Initialised to String.Empty; HasCustomString overwrites it when the entry exists.
        Dim value = String.Empty

        If HasCustomString(customProperties, name, value, returnCustomProperty) Then

            ' VB's <> on strings treats Nothing and "" as equal, so when the stored value is ""
            ' and newValue is Nothing, no write happens.
            If value <> newValue Then
                returnCustomProperty.Value = newValue
            End If

            ' String.Equals compares content. In the case above, "" compared against Nothing
            ' returns False even though the write was skipped.
            Return returnCustomProperty.Value.Equals(newValue)
        End If

        Return False

    End Function

    ''' <summary>
    ''' Flips a boolean-typed entry and reports whether the flip stuck. A missing or wrong-type
    ''' entry makes the function end without a Return, which gives False. For example, a stored True
    ''' becomes False, and the call returns True if the read-back is False.
    ''' </summary>
    Public Shared Function TryToggleCustomBooleanValue(customProperties As EspritProperties.ICustomProperties,
                                                      name As String
                                                      ) As Boolean

        Dim returnCustomProperty As EspritProperties.CustomProperty = Nothing
        Dim value As Boolean

        If HasCustomBoolean(customProperties, name, value, returnCustomProperty) Then
            ' value is already a Boolean from HasCustomBoolean, so CBool changes nothing here.
            Dim newValue As Boolean = Not CBool(value)
            returnCustomProperty.Value = newValue

            Return returnCustomProperty.Value.Equals(newValue)
        End If

    End Function

    ''' <summary>
    ''' Reads a string-typed entry from the document-level collection. returnValue is left as it was
    ''' when False is returned, and a same-named entry of another type also gives False.
    ''' </summary>
    Public Shared Function TryGetKbmDocumentSetupValue(document As Esprit.Document,
                                                       kbmDocumentPropertyName As String,
                                                       ByRef returnValue As String
                                                      ) As Boolean

        Dim customProperty As EspritProperties.CustomProperty = Nothing
        If HasCustomString(document.CustomProperties, kbmDocumentPropertyName, customProperty) Then
            returnValue = customProperty.Value.ToString
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns the caption of the list item found by the overload below; returnCaption is untouched
    ''' when False is returned.
    ''' </summary>
    Public Shared Function TryGetKbmFeatureType(feature As Esprit.IFeature,
                                                ByRef returnCaption As String
                                               ) As Boolean

        Dim customListItem As EspritProperties.CustomPropertyListItem = Nothing

        If TryGetKbmFeatureType(feature, customListItem) Then
            returnCaption = customListItem.Caption
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Follows a fixed path: from the feature's collection to its nested KBM_Properties collection,
    ''' then to the list-typed KBM_FeatureType entry inside it. That entry's Value is used as the
    ''' key to pick an item from the entry's List. A missing or wrong-type entry at either level, or
    ''' a blank key, leaves returnCustomListItem Nothing and returns False.
    ''' </summary>
    Public Shared Function TryGetKbmFeatureType(feature As Esprit.IFeature,
                                       ByRef returnCustomListItem As EspritProperties.CustomPropertyListItem
                                      ) As Boolean

        returnCustomListItem = Nothing

        Dim customPropertiesKbm As EspritProperties.CustomProperties = Nothing
        ' CCustomProperties gives Nothing if feature.CustomProperties is not that type, and
        ' HasCustomProperty then turns the failed lookup into False.
        If HasCustomProperties(CCustomProperties(feature.CustomProperties), "KBM_Properties", customPropertiesKbm) Then

            Dim customPropertyFeatureType As EspritProperties.CustomProperty = Nothing
            If HasCustomList(customPropertiesKbm, "KBM_FeatureType", customPropertyFeatureType) Then
                With customPropertyFeatureType
                    ' The key is the stored value in text form, not a caption.
                    Dim key = .Value.ToString
                    ' A blank or whitespace key stops here, leaving Nothing as the result.
                    If Not String.IsNullOrWhiteSpace(key) Then
                        With .List
                            ' IndexOf maps the key to a position in the list, and Item returns the
                            ' list item at that position.
                            returnCustomListItem = .Item(.IndexOf(key))
                        End With
                    End If
                End With

            End If

        End If

        ' Returns True only when a list item was found.
        Return returnCustomListItem IsNot Nothing

    End Function

    ''' <summary>
    ''' Writes a string value into the document-level collection, creating the entry when needed,
    ''' and reports whether the read-back matches.
    ''' </summary>
    Public Shared Function TrySetKbmDocumentSetupValue(document As Esprit.Document,
                                                       kbmDocumentPropertyName As String,
                                                       newValue As String
                                                      ) As Boolean

        Dim customProperty As EspritProperties.CustomProperty = Nothing

        Dim customProperties As EspritProperties.CustomProperties = document.CustomProperties

        ' A missing entry, or a same-named entry of another type, leads to AddCustomString, which
        ' removes that entry and adds a fresh string entry. An existing double entry with that
        ' name, for example, is replaced by a string entry.
        If Not HasCustomString(customProperties, kbmDocumentPropertyName, customProperty) Then
            customProperty = AddCustomString(customProperties, kbmDocumentPropertyName)
        End If

        ' The value is assigned after creation because AddCustomString was called without a value.
        customProperty.Value = newValue

        ' The result compares the ToString form of the stored value using VB's = on strings, which
        ' treats Nothing and "" as equal.
        Return customProperty.Value.ToString = newValue

    End Function

End Class
