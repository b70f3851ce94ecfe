' Finds, creates, removes, counts and toggles layers of the document held by EspritManager.
' LayerExists treats any failed lookup by name as absence. GetLayer uses it to fetch a layer or
' add it, and RecreateLayer removes a layer and adds it again by name. Counting and emptiness
' checks match graphic objects to a layer by name while scanning the document's whole graphics
' collection.
Imports Esprit
Imports EspritConstants

Public Class LayerUtilities

    Public Shared Function GetLayer(ByVal layerName As String,
                                    Optional ByVal makeVisible As Boolean? = Nothing,
                                    Optional ByVal makeActive As Boolean = False) As Layer

        GetLayer = Nothing

        ' Try to get the layer if it already exists...
        If Not LayerExists(layerName, GetLayer) Then
            ' Add a layer by the indicated name if no such layer currently exists...
            GetLayer = EspritManager.Document.Layers.Add(layerName)
        End If

        ' makeActive takes precedence: the active layer is also made visible and makeVisible is
        ' then ignored; with neither given, visibility is left unchanged.
        If makeActive Then
            ' Make the layer active...
            EspritManager.Document.ActiveLayer = GetLayer
            GetLayer.Visible = True
        ElseIf makeVisible.HasValue Then
            ' Make the layer visible as directed...
            GetLayer.Visible = makeVisible
        End If

    End Function

    Public Shared Function GetLayers() As IEnumerable(Of Layer)
        GetLayers = EspritManager.Document.Layers.Cast(Of Layer)
    End Function

    Public Shared Function GetLayerNames() As IEnumerable(Of String)
        GetLayerNames = GetLayers.Select(Function(layer As Layer)
                                             Return layer.Name
                                         End Function)
    End Function

    Public Shared Function LayerElementCount(ByVal layer As Layer) As Integer

        ' Starts at 0, so a layer with no objects returns 0.
        LayerElementCount = Nothing

        Dim layerName As String = layer.Name

        For Each go As GraphicObject In layer.Document.GraphicsCollection

            If go.Layer.Name = layerName Then
                LayerElementCount += 1
            End If

        Next

    End Function

    Public Shared Function LayerExists(ByVal layerName As String,
                                       Optional ByRef returnLayer As Layer = Nothing) As Boolean

        ' Cleared first so that a lookup that throws leaves Nothing here and makes the result
        ' False.
        returnLayer = Nothing

        Try
            returnLayer = EspritManager.Document.Layers(layerName)
        Catch ex As Exception
        End Try

        LayerExists = (Not returnLayer Is Nothing)

    End Function

    Public Shared Function LayerIsEmpty(ByVal layer As Layer) As Boolean
        Dim layerName As String = layer.Name
        For Each go As GraphicObject In layer.Document.GraphicsCollection
            ' Returns False at the first matching object without scanning the rest.
            If layerName = go.Layer.Name Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Shared Function LayerToSelectionSet(ByVal layer As Layer) As SelectionSet
        Dim layerName As String = layer.Name
        LayerToSelectionSet = SelectionSetUtilities.GetSelectionSet(layerName)
        For Each go As GraphicObject In layer.Document.GraphicsCollection
            With go
                ' Objects with no graphic type, or with a Key of 0 or less, are left out even when
                ' they sit on the layer.
                If .GraphicObjectType <> espGraphicObjectType.espNoGraphicObject Then
                    If .Layer.Name = layerName AndAlso CInt(.Key) > 0 Then
                        LayerToSelectionSet.Add(go)
                    End If
                End If
            End With
        Next
    End Function

    ''' <summary>
    ''' Removal failures are ignored, so this also works when no such layer exists; the new layer is
    ''' made active unless makeActive is False.
    ''' </summary>
    Public Shared Function RecreateLayer(ByVal layerName As String,
                                         Optional ByVal makeActive As Boolean = True) As Layer

        ' Remove the layer...
        RemoveLayer(layerName)

        ' Recreate the layer...
        Dim doc As Document = EspritManager.Document
        RecreateLayer = doc.Layers.Add(layerName)

        If makeActive Then
            ' Make the new layer active...
            doc.ActiveLayer = RecreateLayer
        End If

    End Function

    Public Shared Sub RemoveLayer(ByVal layerName As String)

        Try
            ' Remove the layer...
            EspritManager.Document.Layers.Remove(layerName)
        Catch ex As Exception
            ' Do nothing...
        End Try

    End Sub

    Public Shared Function SameLayer(ByVal layer1 As Layer, ByVal layer2 As Layer) As Boolean

        ' Case is ignored, so layers named Cut and CUT count as the same layer.
        Return String.Equals(layer1.Name, layer2.Name, StringComparison.OrdinalIgnoreCase)

    End Function

    Public Shared Sub SwapLayers()

        ' Every layer's visibility is inverted, so shown layers become hidden and hidden ones
        ' become shown.
        For Each layer As Layer In EspritManager.Document.Layers
            layer.Visible = Not layer.Visible
        Next

    End Sub

End Class
