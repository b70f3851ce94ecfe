' Builds ESPRIT visual attributes that draw document objects in a chosen color, line weight, line
' type and transparency, and adds them to or removes them from the VisualAttributes collection
' reached through EspritManager.Document. The Get methods only construct and return an attribute.
' The Visualize methods construct one the same way and then add it to the document, so the caller
' must keep the returned reference to take it off again with RemoveVisualization or
' RemoveVisualizations. Colors arrive either as System.Drawing.Color, which ToUInt32 turns into an
' OLE color value, or as that UInteger value directly. The UVW variants also cache an origin and
' three axis vectors on the attribute and switch those axes on with colors, taking W as given or
' as the cross product of U and V.
Imports MATH = CallaNia.AnnexLibraries.MathAnnex
Imports UTIL = CallaNia.SharedLibraries.UtilityAnnex

''' <summary>
''' Every member is Shared, and the only shared state is the default axis color table. Methods that
''' add, remove or read the collection need EspritManager.Document to be available when they are
''' called. The Get builders never read the document.
''' </summary>
Public Class VisualAttributeUtilities

#Region " Constructors "

#End Region ' Constructors

#Region " Fields "
    ''' <summary>
    ''' Default axis colors, indexed U = 0, V = 1 and W = 2, giving the red, green and blue axis
    ''' convention. As OLE values (0x00BBGGRR) they are Red = 255, Green (0,128,0) = 32768 and Blue
    ''' = 16711680. The parameterless EnableUVW and EnableW read this table by index, so the order
    ''' of its entries matters.
    ''' </summary>
    Private Shared ReadOnly defaultUVWColor As UInteger() =
                                    {ToUInt32(Drawing.Color.Red), ToUInt32(Drawing.Color.Green), ToUInt32(Drawing.Color.Blue)}

#End Region ' Fields

#Region " Private Methods "

    ''' <summary>
    ''' Converts a color to the UInteger that the attribute's Color properties take.
    ''' ColorTranslator.ToOle packs red into the low byte, so FromArgb(255, 10, 20, 30) gives
    ''' 30*65536 + 20*256 + 10 = 1971210. The alpha channel is dropped, which is why transparency is
    ''' set separately through TransparencyFactor.
    ''' </summary>
    Private Shared Function ToUInt32(ByVal color As Drawing.Color) As UInteger
        Return CType(Drawing.ColorTranslator.ToOle(color), UInteger)
    End Function

#End Region

#Region " Public Methods "


    ''' <summary>
    ''' Registers attributes that were already built, for example by the Get methods, with the
    ''' active document in list order. The list itself must not be Nothing because ForEach is called
    ''' on it directly. Nothing is returned, so the caller keeps the list to remove the same
    ''' attributes later through RemoveVisualizations.
    ''' </summary>
    Public Shared Sub AddVisualizations(ByVal visualAttributesList As List(Of ESPRIT.VisualAttribute))

        ' The collection is fetched once, and every item in the loop goes into that same
        ' collection.
        Dim visualAttributes = EspritManager.Document.VisualAttributes

        ' Nothing entries are skipped without error. An attribute that appears twice in the list
        ' is passed to Add twice.
        visualAttributesList.ForEach(Sub(item) If item IsNot Nothing Then visualAttributes.Add(item))

    End Sub

    ''' <summary>
    ''' Turns off all three axis displays but leaves their colors and the cached UVW vectors in
    ''' place. A later EnableUVW call can therefore show them again, with either default or new
    ''' colors.
    ''' </summary>
    Public Shared Sub DisableUVW(ByVal visualAttribute As ESPRIT.VisualAttribute)

        With visualAttribute
            .U.Enabled = False
            .V.Enabled = False
            .W.Enabled = False
        End With

    End Sub

    ''' <summary>
    ''' Restores the default red, green and blue axis colors from the table and delegates to the
    ''' UInteger overload.
    ''' </summary>
    Public Shared Sub EnableUVW(ByVal visualAttribute As ESPRIT.VisualAttribute)

        EnableUVW(visualAttribute, defaultUVWColor(0), defaultUVWColor(1), defaultUVWColor(2))

    End Sub

    ''' <summary>
    ''' Converts each Color through ToUInt32 and delegates, so all color handling meets in the
    ''' UInteger overload.
    ''' </summary>
    Public Shared Sub EnableUVW(ByVal visualAttribute As ESPRIT.VisualAttribute, ByVal UColor As Drawing.Color, ByVal VColor As Drawing.Color, ByVal WColor As Drawing.Color)

        EnableUVW(visualAttribute, ToUInt32(UColor), ToUInt32(VColor), ToUInt32(WColor))

    End Sub

    ''' <summary>
    ''' The overload that does the work: each axis gets its color first and is then switched on. All
    ''' three axes are enabled together, with no partial case.
    ''' </summary>
    Public Shared Sub EnableUVW(ByVal visualAttribute As ESPRIT.VisualAttribute, ByVal UColor As UInteger,
                                ByVal VColor As UInteger, ByVal WColor As UInteger)

        With visualAttribute
            .U.Color = UColor
            .U.Enabled = True

            .V.Color = VColor
            .V.Enabled = True

            .W.Color = WColor
            .W.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Enables only the W axis, in the default blue (16711680). U and V keep whatever state they
    ''' had.
    ''' </summary>
    Public Shared Sub EnableW(ByVal visualAttribute As ESPRIT.VisualAttribute)

        EnableW(visualAttribute, defaultUVWColor(2))

    End Sub

    ''' <summary>
    ''' Converts the Color and delegates to the UInteger EnableW overload.
    ''' </summary>
    Public Shared Sub EnableW(ByVal visualAttribute As ESPRIT.VisualAttribute, ByVal WColor As Drawing.Color)

        EnableW(visualAttribute, ToUInt32(WColor))

    End Sub

    ''' <summary>
    ''' Sets and enables W only. The W-only builders rely on this to show a single direction while
    ''' leaving U and V as they are.
    ''' </summary>
    Public Shared Sub EnableW(ByVal visualAttribute As ESPRIT.VisualAttribute, ByVal WColor As UInteger)

        With visualAttribute
            .W.Color = WColor
            .W.Enabled = True
        End With
    End Sub


    ''' <summary>
    ''' Takes one attribute off the active document. Success is judged by whether the collection's
    ''' count dropped, not by any result from Remove.
    ''' </summary>
    Public Shared Function RemoveVisualization(ByVal visualAttribute As ESPRIT.VisualAttribute) As Boolean
        ' A Nothing attribute returns False before the document is touched.
        If visualAttribute Is Nothing Then Return False

        Dim VisualAttributes = EspritManager.Document.VisualAttributes

        ' The count is taken before removal so the comparison below can detect whether anything
        ' actually left the collection.
        Dim initialCount = VisualAttributes.Count

        VisualAttributes.Remove(visualAttribute)

        ' For example, a count of 7 before and 6 after gives True. An unchanged count gives False.
        Return (VisualAttributes.Count < initialCount)

    End Function

    ''' <summary>
    ''' Same removal, but with makeNull set it also clears the caller's variable through ByRef. This
    ''' happens whether or not the removal succeeded.
    ''' </summary>
    Public Shared Function RemoveVisualization(ByRef visualAttribute As ESPRIT.VisualAttribute, ByVal makeNull As Boolean) As Boolean

        ' The result is captured before the reference is cleared. Clearing first would pass
        ' Nothing to the removal, which would then return False and remove nothing.
        Dim returnMyKitty = VisualAttributeUtilities.RemoveVisualization(visualAttribute)

        If makeNull Then visualAttribute = Nothing

        Return returnMyKitty

    End Function

    ''' <summary>
    ''' Removes every non-Nothing attribute in the list from the active document. It returns True
    ''' when at least one left the collection. Any exception, including a Nothing list or an
    ''' unavailable document, is caught and gives False. Removals made before the failure are not
    ''' rolled back.
    ''' </summary>
    Public Shared Function RemoveVisualizations(ByVal visualAttributesList As List(Of ESPRIT.VisualAttribute)) As Boolean
        Try
            Dim VisualAttributes = EspritManager.Document.VisualAttributes

            ' The count is taken once before the loop, so the result reflects the whole batch
            ' rather than the last item.
            Dim initialCount = VisualAttributes.Count

            ' Nothing entries are skipped. The list is only read here, and its contents are left
            ' unchanged.
            visualAttributesList.ForEach(Sub(item) If item IsNot Nothing Then VisualAttributes.Remove(item))

            ' For example, with 10 attributes in the document and a list holding two of them plus
            ' one Nothing, the count falls to 8 and the result is True.
            Return (VisualAttributes.Count < initialCount)
        Catch ex As Exception
            ' A failure part-way through returns False even if some attributes were already
            ' removed.
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Batch removal that can also empty the caller's list. The result is captured first, and the
    ''' list is cleared regardless of that result. Clear runs outside the Try, so clearList = True
    ''' requires a non-Nothing list.
    ''' </summary>
    Public Shared Function RemoveVisualizations(ByVal visualAttributesList As List(Of ESPRIT.VisualAttribute), ByVal clearList As Boolean) As Boolean

        Dim returnMyKitty = VisualAttributeUtilities.RemoveVisualizations(visualAttributesList)

        If clearList Then visualAttributesList.Clear()

        Return returnMyKitty

    End Function

    ''' <summary>
    ''' Converts the Color to an OLE value the same way ToUInt32 does and delegates to the UInteger
    ''' overload.
    ''' </summary>
    Public Shared Function UpdateVisualization(ByVal visualAttribute As ESPRIT.VisualAttribute,
                                               ByVal newColor As Drawing.Color,
                                               ByVal newLineWeight As EspritConstants.espLineWeight) As Boolean

        Dim newOleColor = CType(Drawing.ColorTranslator.ToOle(newColor), UInteger)

        Return UpdateVisualization(visualAttribute, newOleColor, newLineWeight)

    End Function

    ''' <summary>
    ''' Changes color and line weight on an attribute that already exists, writing a property only
    ''' when its value differs. It returns True if either one changed. Transparency, line type, axis
    ''' state and document membership are left untouched.
    ''' </summary>
    Public Shared Function UpdateVisualization(ByVal visualAttribute As ESPRIT.VisualAttribute,
                                               ByVal newColor As UInteger,
                                               ByVal newLineWeight As EspritConstants.espLineWeight) As Boolean

        ' Nothing gives False, since there is nothing to update.
        If visualAttribute Is Nothing Then Return False

        Dim wasUpdated As Boolean

        ' For example, if the color already matches but the weight differs, only LineWeight is
        ' written and the result is True. If both already match, nothing is written and the result
        ' is False.
        With visualAttribute
            If .Color <> newColor Then
                .Color = newColor
                wasUpdated = True
            End If

            If .LineWeight <> newLineWeight Then
                .LineWeight = newLineWeight
                wasUpdated = True
            End If
        End With

        Return wasUpdated

    End Function

#End Region ' Public Methods

#Region " Get Methods "

    ''' <summary>
    ''' Builds an attribute for any object without adding it to the document. The defaults are no
    ''' line weight, the normal line type and opaque drawing. The caller must add the attribute, for
    ''' example with AddVisualizations, before it is shown.
    ''' </summary>
    Public Shared Function GetVisualAttribute(ByVal [object] As Object, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = lineType
            .LineWeight = lineWeight
            ' The attribute keeps a reference to the object it draws. The object is not copied or
            ' checked here.
            .Object = [object]
            ' The transparent flag maps to a factor of 0.5 or 0.0. No other factor can be set
            ' through these builders.
            .TransparencyFactor = If(transparent, 0.5, 0.0)
        End With

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Same as the Color overload, but the color is used as is. It must already be in OLE form; for
    ''' example, 255 is red.
    ''' </summary>
    Public Shared Function GetVisualAttribute(ByVal [object] As Object, ByVal color As UInteger,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = color
            .LineType = lineType
            .LineWeight = lineWeight
            .Object = [object]
            .TransparencyFactor = If(transparent, 0.5, 0.0)
        End With

        Return visualAttribute

    End Function


    ''' <summary>
    ''' Generic form limited to IGraphicObject implementations. It sets the same properties as the
    ''' Object overloads.
    ''' </summary>
    Public Shared Function GetVisualAttribute(Of T As ESPRIT.IGraphicObject)(ByVal graphicObject As T, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = lineType
            .LineWeight = lineWeight
            .Object = graphicObject
            .TransparencyFactor = If(transparent, 0.5, 0.0)
        End With

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Generic IGraphicObject form taking an OLE color value. This is the overload that the
    ''' IGraphicObject list builder calls for each element.
    ''' </summary>
    Public Shared Function GetVisualAttribute(Of T As ESPRIT.IGraphicObject)(ByVal graphicObject As T, ByVal color As UInteger,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = color
            .LineType = lineType
            .LineWeight = lineWeight
            .Object = graphicObject
            .TransparencyFactor = If(transparent, 0.5, 0.0)
        End With

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Builds one unattached attribute per element, in list order, all sharing the same style.
    ''' Unlike the other list builders, the color comes before the list in the parameter order. A
    ''' Nothing list raises an error from ForEach.
    ''' </summary>
    Public Shared Function GetVisualAttributes(Of T As ESPRIT.IGraphicObject)(ByVal color As Drawing.Color, ByVal graphicObjects As List(Of T),
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As List(Of ESPRIT.VisualAttribute)

        ' The color is converted once outside the loop instead of once per element.
        Dim intColor = ToUInt32(color)

        Dim visualAttributes As List(Of ESPRIT.VisualAttribute) = New List(Of ESPRIT.VisualAttribute)

        graphicObjects.ForEach(
            Sub(item) visualAttributes.Add(VisualAttributeUtilities.GetVisualAttribute(Of T)(item, intColor,
                                                                                           lineWeight,
                                                                                           lineType, transparent)))

        Return visualAttributes

    End Function


    ''' <summary>
    ''' List builder for any ComGeoBase sequence. ToList takes one snapshot of the sequence, so a
    ''' lazily computed IEnumerable is run through only once.
    ''' </summary>
    Public Shared Function GetVisualAttributes(Of T As EspritGeometryBase.ComGeoBase)(ByVal comGeoBaseObjects As IEnumerable(Of T),
                                              ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As List(Of ESPRIT.VisualAttribute)

        Dim intColor = ToUInt32(color)

        Dim visualAttributes As List(Of ESPRIT.VisualAttribute) = New List(Of ESPRIT.VisualAttribute)

        comGeoBaseObjects.ToList.ForEach(
            Sub(item) visualAttributes.Add(GetVisualAttribute(item, intColor, lineWeight, lineType, transparent)))

        Return visualAttributes

    End Function

    ''' <summary>
    ''' List builder for solid entities with the same behavior. The returned attributes are not yet
    ''' part of the document.
    ''' </summary>
    Public Shared Function GetVisualAttributes(Of T As EspritSolids.ISolidEntity)(ByVal solidEntities As List(Of T),
                                              ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As List(Of ESPRIT.VisualAttribute)

        Dim intColor = ToUInt32(color)

        Dim visualAttributes As List(Of ESPRIT.VisualAttribute) = New List(Of ESPRIT.VisualAttribute)

        solidEntities.ForEach(
            Sub(item) visualAttributes.Add(GetVisualAttribute(item, intColor, lineWeight, lineType, transparent)))

        Return visualAttributes

    End Function

#End Region ' Get Methods

#Region "Get Methods With UVW Specified"

    ''' <summary>
    ''' Converts the IArc to an IComArc and builds the axis-marked attribute from that form.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal arc As ESPRIT.IArc, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return GetVisualAttributeWithUVW(ComConversionUtilities.ConvertToComArc(arc), color,
                                         lineWeight, lineType, transparent)

    End Function

    ''' <summary>
    ''' Builds an unattached attribute for an arc whose axis triad sits at the arc center. U and V
    ''' come from the arc, and W is U × V, so W is normal to the arc's plane; for example, U =
    ''' (1,0,0) and V = (0,1,0) give W = (0,0,1).
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal comArc As EspritGeometryBase.IComArc, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = lineType
            .LineWeight = lineWeight
            .Object = comArc
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            ' Inside this inner With the leading dot refers to comArc, so the attribute has to be
            ' named explicitly to call SetCacheUVW on it.
            With comArc
                visualAttribute.SetCacheUVW(.CenterPoint, .U, .V, ComGeometryUtilities.GeoUtility.CrossProduct(.U, .V))
            End With

            ' The axes are enabled only after the vectors are cached, and they use the default
            ' red, green and blue colors.
            VisualAttributeUtilities.EnableUVW(visualAttribute)

        End With

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Converts the ICircle to an IComCircle and delegates to the builder for that form.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal circle As ESPRIT.ICircle, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return GetVisualAttributeWithUVW(ComConversionUtilities.ConvertToComCircle(circle), color,
                                         lineWeight, lineType, transparent)

    End Function

    ''' <summary>
    ''' Same triad construction as for arcs, taking center, U and V from the circle and computing W
    ''' as their cross product.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal comCircle As EspritGeometryBase.IComCircle, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = lineType
            .LineWeight = lineWeight
            .Object = comCircle
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            ' Here too the inner With makes the leading dot refer to comCircle, so the attribute
            ' is referenced by name.
            With comCircle
                visualAttribute.SetCacheUVW(.CenterPoint, .U, .V, ComGeometryUtilities.GeoUtility.CrossProduct(.U, .V))
            End With

            VisualAttributeUtilities.EnableUVW(visualAttribute)

        End With

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Axis triad at a point from two given vectors, with W derived as U × V. This family has no
    ''' line type parameter. It delegates to the four-vector IComPoint overload.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal comPoint As EspritGeometryBase.IComPoint,
                                                ByVal U As EspritGeometryBase.IComVector,
                                                ByVal V As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                  EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return GetVisualAttributeWithUVW(comPoint, U, V, ComGeometryUtilities.GeoUtility.CrossProduct(U, V),
                                         color, lineWeight, transparent)

    End Function

    ''' <summary>
    ''' Converts the IPoint and passes it to the two-vector IComPoint overload, so W is still the
    ''' cross product.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal point As ESPRIT.IPoint,
                                                ByVal U As EspritGeometryBase.IComVector,
                                                ByVal V As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return GetVisualAttributeWithUVW(ComConversionUtilities.ConvertToComPoint(point),
                                         U, V, color, lineWeight, transparent)

    End Function

    ''' <summary>
    ''' Builds an attribute at a point using three given axis vectors. W is used as given and is not
    ''' checked against U or V.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal comPoint As EspritGeometryBase.IComPoint,
                                                ByVal U As EspritGeometryBase.IComVector,
                                                ByVal V As EspritGeometryBase.IComVector,
                                                ByVal W As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                  EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            ' Nothing assigns the enum's default value rather than espLineTypeNormal, which the
            ' object builders use by default.
            .LineType = Nothing
            .LineWeight = lineWeight
            .Object = comPoint
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            ' The point itself serves as both the attached object and the origin of the cached
            ' triad.
            .SetCacheUVW(comPoint, U, V, W)
            ' The default axis colors apply; a caller can recolor afterwards with the
            ' explicit-color EnableUVW overloads.
            VisualAttributeUtilities.EnableUVW(visualAttribute)
        End With

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Converts the IPoint and passes it to the three-vector IComPoint overload.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithUVW(ByVal point As ESPRIT.IPoint,
                                                ByVal U As EspritGeometryBase.IComVector,
                                                ByVal V As EspritGeometryBase.IComVector,
                                                ByVal W As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return GetVisualAttributeWithUVW(ComConversionUtilities.ConvertToComPoint(point),
                                         U, V, W, color, lineWeight, transparent)

    End Function

    ''' <summary>
    ''' Converts the IPoint and delegates to the IComPoint W-only builder.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithW(ByVal point As ESPRIT.IPoint,
                                                ByVal W As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return GetVisualAttributeWithW(ComConversionUtilities.ConvertToComPoint(point),
                                       W, color, lineWeight, transparent)

    End Function

    ''' <summary>
    ''' Builds an attribute that shows a single direction W at a point. The line type is again the
    ''' enum default.
    ''' </summary>
    Public Shared Function GetVisualAttributeWithW(ByVal comPoint As EspritGeometryBase.IComPoint,
                                                ByVal W As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = Nothing
            .LineWeight = lineWeight
            .Object = comPoint
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            ' W fills all three cache slots because SetCacheUVW takes a full triad. EnableW then
            ' switches on only W, in blue.
            .SetCacheUVW(comPoint, W, W, W)
            VisualAttributeUtilities.EnableW(visualAttribute)
        End With

        Return visualAttribute

    End Function

#End Region ' Get Methods With UVW Specified

#Region " Visualize Methods "

    ''' <summary>
    ''' Builds the attribute through GetVisualAttribute and adds it to the active document right
    ''' away. The returned reference is the handle needed to remove it later.
    ''' </summary>
    Public Shared Function Visualize(ByVal [object] As Object, ByVal color As UInteger,
                                     Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                     Optional ByVal lineType As EspritConstants.espLineType =
                                                     EspritConstants.espLineType.espLineTypeNormal,
                                     Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As ESPRIT.VisualAttribute = GetVisualAttribute([object], color, lineWeight, lineType,
                                                                           transparent)

        EspritManager.Document.VisualAttributes.Add(visualAttribute)

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Color-input form. The conversion happens inside the matching GetVisualAttribute overload,
    ''' and the result is added to the document.
    ''' </summary>
    Public Shared Function Visualize(ByVal [object] As Object, ByVal color As Drawing.Color,
                                     Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                     Optional ByVal lineType As EspritConstants.espLineType =
                                               EspritConstants.espLineType.espLineTypeNormal,
                                     Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As ESPRIT.VisualAttribute = GetVisualAttribute([object], color, lineWeight, lineType,
                                                                           transparent)

        EspritManager.Document.VisualAttributes.Add(visualAttribute)

        Return visualAttribute

    End Function

    ''' <summary>
    ''' CObj is needed so the call binds to the non-generic Object overload. Passing the T value as
    ''' is would resolve back to this same generic method.
    ''' </summary>
    Public Shared Function Visualize(Of T As ESPRIT.IGraphicObject)(ByVal graphicObject As T, ByVal color As Drawing.Color,
                                     Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                     Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                     Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return Visualize(CObj(graphicObject), color, lineWeight, lineType, transparent)

    End Function

    ''' <summary>
    ''' UInteger form that sends the call, through CObj, to the Object overload taking a UInteger
    ''' color, then adds and returns the attribute.
    ''' </summary>
    Public Shared Function Visualize(Of T As ESPRIT.IGraphicObject)(ByVal graphicObject As T, ByVal color As UInteger,
                                     Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                     Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                     Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return Visualize(CObj(graphicObject), color, lineWeight, lineType, transparent)

    End Function

    ''' <summary>
    ''' Visualizes a list as a batch, choosing the path by comparing GetType(T) with two interface
    ''' types exactly. Only T = IGraphicObject or T = ISolidEntity matches, and both run the same
    ''' loop. Any other T, including a concrete class that implements either interface, returns an
    ''' empty list and adds nothing.
    ''' </summary>
    Public Shared Function Visualize(Of T As Class)(ByVal elements As List(Of T), ByVal color As Drawing.Color,
                                     Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                     Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                     Optional ByVal transparent As Boolean = False) As List(Of ESPRIT.VisualAttribute)

        ' The color is converted once and shared by every element added below.
        Dim intColor = ToUInt32(color)
        Dim visualAttributes As List(Of ESPRIT.VisualAttribute) = New List(Of ESPRIT.VisualAttribute)

        ' For example, a List(Of IGraphicObject) with 3 elements adds 3 attributes to the document
        ' and returns them in list order.
        Select Case GetType(T)
            Case GetType(ESPRIT.IGraphicObject)
                ' Each element is passed with the UInteger color, so every call both builds and
                ' adds one attribute.
                elements.ForEach(Sub(item) visualAttributes.Add(Visualize(item, intColor, lineWeight, lineType, transparent)))

            Case GetType(EspritSolids.ISolidEntity)
                elements.ForEach(Sub(item) visualAttributes.Add(Visualize(item, intColor, lineWeight, lineType, transparent)))

        End Select

        Return visualAttributes

    End Function

#End Region ' Visualize Methods

#Region "Visualize Methods With UVW Specified"

    ''' <summary>
    ''' Converts the IArc to an IComArc and delegates to the IComArc visualize overload.
    ''' </summary>
    Public Shared Function VisualizeWithUVW(ByVal arc As ESPRIT.IArc, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return VisualizeWithUVW(ComConversionUtilities.ConvertToComArc(arc), color, lineWeight, lineType, transparent)

    End Function

    ''' <summary>
    ''' Builds the same center-based U, V, U × V triad as GetVisualAttributeWithUVW and then adds
    ''' the attribute to the document.
    ''' </summary>
    Public Shared Function VisualizeWithUVW(ByVal comArc As EspritGeometryBase.IComArc, ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = lineType
            .LineWeight = lineWeight
            .Object = comArc
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            With comArc
                visualAttribute.SetCacheUVW(.CenterPoint, .U, .V, ComGeometryUtilities.GeoUtility.CrossProduct(.U, .V))
            End With

            VisualAttributeUtilities.EnableUVW(visualAttribute)
        End With

        ' The attribute is added only after its axes and colors are set, so the document receives
        ' it fully configured.
        EspritManager.Document.VisualAttributes.Add(visualAttribute)

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Converts the ICircle to an IComCircle and delegates to the IComCircle visualize overload.
    ''' </summary>
    Public Shared Function VisualizeWithUVW(ByVal circle As ESPRIT.ICircle, ByVal color As Drawing.Color,
                                              Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                              Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                              Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return VisualizeWithUVW(ComConversionUtilities.ConvertToComCircle(circle), color, lineWeight, lineType, transparent)

    End Function

    ''' <summary>
    ''' Circle version: center and U, V are taken from the circle, W is computed as the cross
    ''' product, default axis colors are applied and the attribute is added to the document.
    ''' </summary>
    Public Shared Function VisualizeWithUVW(ByVal comCircle As EspritGeometryBase.IComCircle, ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal lineType As EspritConstants.espLineType =
                                                   EspritConstants.espLineType.espLineTypeNormal,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = lineType
            .LineWeight = lineWeight
            .Object = comCircle
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            With comCircle
                visualAttribute.SetCacheUVW(.CenterPoint, .U, .V, ComGeometryUtilities.GeoUtility.CrossProduct(.U, .V))
            End With

            VisualAttributeUtilities.EnableUVW(visualAttribute)

        End With

        EspritManager.Document.VisualAttributes.Add(visualAttribute)

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Converts the IPoint and delegates to the three-vector IComPoint visualize overload.
    ''' </summary>
    Public Shared Function VisualizeWithUVW(ByVal point As ESPRIT.IPoint,
                                                ByVal U As EspritGeometryBase.IComVector,
                                                ByVal V As EspritGeometryBase.IComVector,
                                                ByVal W As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                  EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return VisualizeWithUVW(ComConversionUtilities.ConvertToComPoint(point), U, V, W, color, lineWeight, transparent)

    End Function

    ''' <summary>
    ''' Point version with three given axes. The brackets around U, V and W are escaped identifiers
    ''' and behave like plain parameter names.
    ''' </summary>
    Public Shared Function VisualizeWithUVW(ByVal comPoint As EspritGeometryBase.IComPoint,
                                                ByVal [U] As EspritGeometryBase.IComVector,
                                                ByVal [V] As EspritGeometryBase.IComVector,
                                                ByVal [W] As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                  EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            ' As in the other point builders, the line type is the enum's default value.
            .LineType = Nothing
            .LineWeight = lineWeight
            .Object = comPoint
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            .SetCacheUVW(comPoint, [U], [V], [W])
            VisualAttributeUtilities.EnableUVW(visualAttribute)
        End With

        ' Added only after the triad is cached and enabled.
        EspritManager.Document.VisualAttributes.Add(visualAttribute)

        Return visualAttribute

    End Function

    ''' <summary>
    ''' Converts the IPoint and delegates to VisualizeW, which uses a shorter name than this method.
    ''' </summary>
    Public Shared Function VisualizeWithW(ByVal point As ESPRIT.IPoint,
                                                ByVal W As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Return VisualizeW(ComConversionUtilities.ConvertToComPoint(point), W, color, lineWeight, transparent)

    End Function

    ''' <summary>
    ''' Shows a single direction W at a point and adds the attribute to the document. W fills all
    ''' three cache slots, and EnableW switches on and colors only that axis.
    ''' </summary>
    Public Shared Function VisualizeW(ByVal comPoint As EspritGeometryBase.IComPoint,
                                                ByVal W As EspritGeometryBase.IComVector,
                                                ByVal color As Drawing.Color,
                                                Optional ByVal lineWeight As EspritConstants.espLineWeight =
                                                   EspritConstants.espLineWeight.espWeightNone,
                                                Optional ByVal transparent As Boolean = False) As ESPRIT.VisualAttribute

        Dim visualAttribute As New ESPRIT.VisualAttribute

        With visualAttribute
            .Color = ToUInt32(color)
            .LineType = Nothing
            .LineWeight = lineWeight
            .Object = comPoint
            .TransparencyFactor = If(transparent, 0.5, 0.0)

            ' U and V are filled with W only because SetCacheUVW needs three vectors. They are not
            ' enabled here.
            .SetCacheUVW(comPoint, W, W, W)
            VisualAttributeUtilities.EnableW(visualAttribute)
        End With

        ' The attribute enters the document with only W enabled. The returned reference is needed
        ' to remove it.
        EspritManager.Document.VisualAttributes.Add(visualAttribute)

        Return visualAttribute

    End Function

#End Region ' Visualize Methods With UVW Specified

End Class
