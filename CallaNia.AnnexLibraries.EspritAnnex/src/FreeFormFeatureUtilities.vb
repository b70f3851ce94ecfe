' Copies free-form features within their own document and checks which solid bodies their elements
' come from. CloneFreeFormFeature makes a copy whose elements point at the same objects as the
' source. CopyFreeFormFeature instead maps each element onto a given destination solid. Both copy
' paths follow the same order: create an empty feature, add elements one by one, copy each
' element's custom properties and normal direction, then copy the feature-level display settings
' last. The body queries walk the elements by 1-based index up to Count, ask SolidEntityUtilities
' for the owning SolidBody, and compare its Tag.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports EspritConstants
Imports EspritGeometry
Imports EspritProperties
Imports EspritSolids


Public Class FreeFormFeatureUtilities

    ' =============================================
    '  Public Shared Function CloneFreeFormFeature
    ' ---------------------------------------------
    Public Shared Function CloneFreeFormFeature(freeFormFeature As Esprit.FreeFormFeature) As Esprit.FreeFormFeature

        With freeFormFeature

            ' The copy starts empty in the source feature's document, so a source with Count 0
            ' yields a named clone with no elements.
            Dim newFreeFormFeature As Esprit.FreeFormFeature = .Document.FreeFormFeatures.Add()
            ' The CloneName resource supplies the name pattern, with the source name as {0}, and
            ' the literal pattern is passed alongside it; under that pattern "Pocket" would become
            ' "Pocket - Clone".
            newFreeFormFeature.Name = StringUtilities.SafeFormat(My.Resources.Resources.CloneName, "{0} - Clone", .Name)

            For index As Integer = 1 To .Count
                Dim sourceElement As EspritFeatures.ComFreeFormFeatureElement = .Item(index)

                ' Each new element references the same underlying object and element type as the
                ' source, so the clone shares geometry with the original rather than duplicating
                ' it.
                Dim destinationElement As EspritFeatures.ComFreeFormFeatureElement = newFreeFormFeature.Add(sourceElement.Object, sourceElement.Type)
                CopyFeatureElementAttributes(sourceElement, destinationElement)

            Next

            ' Feature-level settings are copied only after all elements exist; copyLayer is not
            ' passed, so the clone is placed on the document's active layer rather than the
            ' source's layer.
            Return CopyFreeFormFeatureAttributes(freeFormFeature, newFreeFormFeature)

        End With

    End Function

    ' =============================================
    '  Private Shared Function CopyFreeFormFeatureAttributes
    '  Copies the attributes of one FreeFormFeature
    '  to another and returns the destination feature.
    ' ---------------------------------------------
    Private Shared Function CopyFreeFormFeatureAttributes(fromFeature As Esprit.FreeFormFeature, toFeature As Esprit.FreeFormFeature, Optional copyLayer As Boolean = False) As Esprit.FreeFormFeature

        ' Called from this file only with copyLayer left False, which puts the destination on the
        ' source document's active layer.
        With toFeature

            .Color = fromFeature.Color
            Dim customProperties As EspritProperties.CustomProperties() = {fromFeature.CustomProperties, .CustomProperties}
            CustomPropertyUtilities.CopyCustomProperties(customProperties(0), customProperties(1), True)
            .Layer = If(copyLayer, .Layer, fromFeature.Document.ActiveLayer)
            .LineType = fromFeature.LineType
            .LineWeight = fromFeature.LineWeight

            ' Plane and WorkCoordinate assignments may throw; each sits in its own Try so a
            ' failure leaves the destination's existing value and does not stop the other settings
            ' from being copied.
            Try
                .Plane = fromFeature.Plane
            Catch ex As Exception
            End Try

            Try
                .WorkCoordinate = fromFeature.WorkCoordinate
            Catch ex As Exception
            End Try

        End With

        Return toFeature

    End Function

    ' =============================================
    '  Public Shared Function CopyFeatureElementAttributes
    ' ---------------------------------------------
    Public Shared Function CopyFeatureElementAttributes(fromElement As EspritFeatures.ComFreeFormFeatureElement, toElement As EspritFeatures.ComFreeFormFeatureElement) As EspritFeatures.ComFreeFormFeatureElement

        ' Copy custom properties
        Dim customProperties As EspritProperties.CustomProperties() = {fromElement.CustomProperties, toElement.CustomProperties}
        CustomPropertyUtilities.CopyCustomProperties(customProperties(0), customProperties(1), True)

        ' Copy surface normal direction
        toElement.IsSurfaceNormalReversed = fromElement.IsSurfaceNormalReversed

        ' Returns the destination for chaining; both copy methods here ignore the return value.
        Return toElement

    End Function

    ' =============================================
    '  Public Shared Function CopyFreeFormFeature
    ' ---------------------------------------------
    Public Shared Function CopyFreeFormFeature(ByRef freeFormFeature As Esprit.FreeFormFeature, ByRef destinationSolid As Esprit.Solid) As Esprit.FreeFormFeature

        ' solidEntity and destinationSolidEntityIdentity are filled by the ByRef lookups in the
        ' loop and reused across iterations; each is read only right after a lookup that returned
        ' True.
        Dim solidEntity As EspritSolids.SolidEntity = Nothing
        Dim destinationSolidEntityIdentity As Integer
        Dim destinationSolidBody As EspritSolids.SolidBody = destinationSolid.SolidBody

        With freeFormFeature

            Dim newFreeFormFeature As Esprit.FreeFormFeature = .Document.FreeFormFeatures.Add()
            newFreeFormFeature.Name = StringUtilities.SafeFormat(My.Resources.Resources.CopyName, "{0} - Copy", .Name)

            For index As Integer = 1 To .Count

                ' Slot 0 holds the source element and slot 1 the new one, which stays Nothing when
                ' the element cannot be mapped onto destinationSolid.
                Dim elements As EspritFeatures.ComFreeFormFeatureElement() = {.Item(index), Nothing}
                Dim sourceElement As EspritFeatures.ComFreeFormFeatureElement = elements(0)
                Dim elementType As EspritConstants.espFreeFormElementType = sourceElement.Type
                Dim sourceSolid As Esprit.Solid = Nothing

                ' A solid-entity element is matched in the destination body by its entity type and
                ' identity; when no such entity exists there, the element is dropped from the
                ' copy.
                If SolidEntityUtilities.IsSolidEntity(sourceElement.Object, solidEntity) Then
                    If SolidEntityUtilities.SolidEntityExists(destinationSolidBody, solidEntity.Type, solidEntity.Identity, destinationSolidEntityIdentity) Then
                        elements(1) = newFreeFormFeature.Add(SolidEntityUtilities.GetSolidEntity(destinationSolidEntityIdentity), elementType)
                    End If
                ElseIf SolidEntityUtilities.IsSolid(sourceElement.Object, sourceSolid) Then
                    ' An element that refers to a whole solid is replaced by destinationSolid
                    ' itself, keeping the source element's type.
                    elements(1) = newFreeFormFeature.Add(destinationSolid, elementType)
                End If

                ' Unmatched entities and elements of any other kind are skipped, so the copy can
                ' hold fewer elements than the source and gets attributes only for those added.
                If elements(1) IsNot Nothing Then
                    CopyFeatureElementAttributes(elements(0), elements(1))
                End If

            Next

            Return CopyFreeFormFeatureAttributes(freeFormFeature, newFreeFormFeature)

        End With

    End Function

    ' =============================================
    '  Public Shared Function FirstSolidBodyMatches
    ' ---------------------------------------------
    Public Shared Function FirstSolidBodyMatches(freeFormFeature As ESPRIT.FreeFormFeature, solidBodyTag As Integer) As Boolean

        Dim solidBody As EspritSolids.SolidBody = Nothing

        With freeFormFeature
            For index As Integer = 1 To .Count
                ' Only the first element that yields a SolidBody decides the result, and later
                ' elements are not examined; a feature with no such element returns False.
                If SolidEntityUtilities.HasSolidBody(.Item(index).Object, solidBody) Then
                    Return (solidBodyTag = solidBody.Tag)
                End If
            Next
        End With

        Return False

    End Function

    ' =============================================
    '  Public Shared Function FirstSolidBodyMatchesAny
    ' ---------------------------------------------
    Public Shared Function FirstSolidBodyMatchesAny(freeFormFeature As ESPRIT.FreeFormFeature, solidBodyTags As IEnumerable(Of Integer)) As Boolean

        Dim solidBody As EspritSolids.SolidBody = Nothing

        With freeFormFeature
            For index As Integer = 1 To .Count
                If SolidEntityUtilities.HasSolidBody(.Item(index).Object, solidBody) Then
                    ' Same first-body rule as FirstSolidBodyMatches; an empty solidBodyTags
                    ' collection gives False.
                    Return solidBodyTags.Contains(solidBody.Tag)
                End If
            Next
        End With

        Return False

    End Function

    ' =============================================
    '  Public Shared Function IsFromSingleSolidBody
    '  Returns True if all elements are associated with a
    '  single SolidBody and returns the tag for that SolidBody
    '  in returnSolidBodyTag
    ' ---------------------------------------------
    Public Shared Function IsFromSingleSolidBody(freeFormFeature As Esprit.FreeFormFeature, Optional ByRef returnSolidBodyTag As Integer = 0) As Boolean

        ' Zero serves as the marker for "no body seen yet", and the loop below relies on that
        ' marker.
        returnSolidBodyTag = 0

        Dim solidBody As EspritSolids.SolidBody = Nothing

        With freeFormFeature

            For index As Integer = 1 To .Count
                ' Elements without a SolidBody are ignored. Example: tags 5, none, 5 give True
                ' with 5; tags 5 then 7 hit the mismatch at 7 and give False with 0; a feature
                ' with no bodies gives False with 0.
                If SolidEntityUtilities.HasSolidBody(.Item(index).Object, solidBody) Then
                    With solidBody
                        If returnSolidBodyTag <> .Tag Then
                            If returnSolidBodyTag > 0 Then
                                returnSolidBodyTag = 0
                                Return False
                            Else
                                returnSolidBodyTag = .Tag
                            End If
                        End If
                    End With
                End If
            Next

            ' True only when a positive tag was recorded and no differing tag followed it.
            Return returnSolidBodyTag > 0

        End With

    End Function

End Class
