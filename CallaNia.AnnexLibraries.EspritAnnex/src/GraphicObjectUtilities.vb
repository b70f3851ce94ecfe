' Shared helpers for ESPRIT graphic objects: casting them to concrete types, testing their type,
' changing layer and line style, cloning, encoding and decoding technology geometry, measuring
' bounding boxes, reading keys, removing objects, reversing direction, and tracing copies back to
' their originals. Type tests built on the GraphicObjectType code all go through the private
' IsGraphicObjectOfType. The Object overloads instead use TryCast on the runtime type. The
' bounding-box helpers compose in a chain: a matrix, which for the active-view variants is the
' inverted view matrix, is passed to GetBoundingBox, then to the corner pair, then to the center.
' RecordOriginalKey and TryFindOriginal share a custom string named "OriginalKey", so keys have to
' be recorded before TryFindOriginal can find anything. Decode, Encode and RemoveGraphicObjects
' act on the document held by EspritManager, while the other members reach the document through
' the object they are given.
Imports PROPERTIES = EspritProperties
Imports TECH = EspritTechnology
Imports GEO = EspritGeometry
Imports GEB = EspritGeometryBase
Imports MathAnnex.Geometry

''' <summary>
''' Every member is Shared and the class keeps no fields, so calls are independent of one another
''' apart from the ESPRIT document state they read or change.
''' </summary>
Public Class GraphicObjectUtilities

#Region "ESPRIT Methods (Public)"

#Region "Cast a VB Object as a GraphicObject"

    ' Cast a VB Object as an ESPRIT.Arc
    Public Shared Function CArc(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Arc
        ' CType throws InvalidCastException when the object is not of the target class; a Nothing
        ' argument comes back as Nothing rather than failing. The same holds for every cast helper
        ' in this region.
        Return CType(graphicObject, ESPRIT.Arc)
    End Function

    ' Cast a VB Object as an ESPRIT.Circle
    Public Shared Function CCircle(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Circle
        Return CType(graphicObject, ESPRIT.Circle)
    End Function

    ' Cast a VB Object as an ESPRIT.Curve
    Public Shared Function CCurve(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Curve
        Return CType(graphicObject, ESPRIT.Curve)
    End Function

    ' Cast a VB Object as an ESPRIT.Dimension
    Public Shared Function CDimension(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Dimension
        Return CType(graphicObject, ESPRIT.Dimension)
    End Function

    ' Cast a VB Object as an ESPRIT.DraftConicFeature
    Public Shared Function CDraftConicFeature(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.DraftConicFeature
        Return CType(graphicObject, ESPRIT.DraftConicFeature)
    End Function

    ' Cast a VB Object as an ESPRIT.FeatureChain
    Public Shared Function CFeatureChain(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.FeatureChain
        Return CType(graphicObject, ESPRIT.FeatureChain)
    End Function

    ' Cast a VB Object as an ESPRIT.FeaturePtop
    Public Shared Function CFeaturePtop(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.FeaturePtop
        Return CType(graphicObject, ESPRIT.FeaturePtop)
    End Function

    ' Cast a VB Object as an ESPRIT.FeatureSet
    Public Shared Function CFeatureSet(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.FeatureSet
        Return CType(graphicObject, ESPRIT.FeatureSet)
    End Function

    ' Cast a VB Object as an ESPRIT.FreeFormFeature
    Public Shared Function CFreeFormFeature(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.FreeFormFeature
        Return CType(graphicObject, ESPRIT.FreeFormFeature)
    End Function

    ' Cast a VB Object as an ESPRIT.Hatch
    Public Shared Function CHatch(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Hatch
        Return CType(graphicObject, ESPRIT.Hatch)
    End Function

    ' Cast a VB Object as an ESPRIT.Leader
    Public Shared Function CLeader(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Leader
        Return CType(graphicObject, ESPRIT.Leader)
    End Function

    ' Cast a VB Object as an ESPRIT.Line
    Public Shared Function CLine(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Line
        Return CType(graphicObject, ESPRIT.Line)
    End Function

    ' Cast a VB Object as an ESPRIT.Notes
    Public Shared Function CNotes(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Notes
        Return CType(graphicObject, ESPRIT.Notes)
    End Function

    ' Cast a VB Object as an ESPRIT.PartOperation
    Public Shared Function CPartOperation(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.PartOperation
        Return CType(graphicObject, ESPRIT.PartOperation)
    End Function

    ' Cast a VB Object as an ESPRIT.Point
    Public Shared Function CPoint(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Point
        Return CType(graphicObject, ESPRIT.Point)
    End Function

    ' Cast a VB Object as an ESPRIT.RuledFeature
    Public Shared Function CRuledFeature(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.RuledFeature
        Return CType(graphicObject, ESPRIT.RuledFeature)
    End Function

    ' Cast a VB Object as an ESPRIT.Segment
    Public Shared Function CSegment(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Segment
        Return CType(graphicObject, ESPRIT.Segment)
    End Function

    ' Cast a VB Object as an ESPRIT.Solid
    Public Shared Function CSolid(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.Solid
        Return CType(graphicObject, ESPRIT.Solid)
    End Function

    ' Cast a VB Object as an ESPRIT.STL_Model
    Public Shared Function CSTL_Model(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.STL_Model
        Return CType(graphicObject, ESPRIT.STL_Model)
    End Function

    ' Cast a VB Object as an ESPRIT.WorkCoordinate
    Public Shared Function CWorkCoordinate(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.WorkCoordinate
        Return CType(graphicObject, ESPRIT.WorkCoordinate)
    End Function

    ' Cast a VB Object as an ESPRIT.GraphicObject
    Public Shared Function CGraphicObject(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.GraphicObject
        ' Unlike the other casts, this one targets the common GraphicObject class, so it accepts
        ' any object of that class whatever its GraphicObjectType.
        Return CType(graphicObject, ESPRIT.GraphicObject)
    End Function

#End Region

#Region "ChangeLayer, ChangeLineType, ..."

    ' Change a GraphicObject's Layer
    Public Shared Sub ChangeLayer(
                    ByVal newLayer As ESPRIT.Layer,
                    ByVal ParamArray GraphicObjects() As ESPRIT.GraphicObject
                    )
        ' ParamArray lets callers pass any number of objects, or none, in which case the loop does
        ' nothing; each object gets the same Layer reference.
        For Each graphicObject As ESPRIT.GraphicObject In GraphicObjects
            graphicObject.Layer = newLayer
        Next
    End Sub

    ' Change a GraphicObject's LineType
    Public Shared Sub ChangeLineType(
                    ByVal newLineType As EspritConstants.espLineType,
                    ByVal ParamArray GraphicObjects() As ESPRIT.GraphicObject
                    )
        ' Each object is assigned the same espLineType value, in the order the objects were
        ' passed.
        For Each graphicObject As ESPRIT.GraphicObject In GraphicObjects
            graphicObject.LineType = newLineType
        Next
    End Sub

    ' Change a GraphicObject's LineWeight
    Public Shared Sub ChangeLineWeight(
                    ByVal newLineWeight As EspritConstants.espLineWeight,
                    ByVal ParamArray GraphicObjects() As ESPRIT.GraphicObject
                    )
        ' Each object is assigned the same espLineWeight value, in the order the objects were
        ' passed.
        For Each graphicObject As ESPRIT.GraphicObject In GraphicObjects
            graphicObject.LineWeight = newLineWeight
        Next
    End Sub

#End Region

#Region "Clone"

    ' Clone a GraphicObject
    Public Shared Function Clone(Of T As ESPRIT.IGraphicObject)(
                    ByVal graphicObject As T
                    ) As T
        ' The object is boxed with CObj and then converted at run time to ComGeoBase, which is the
        ' geometry type that GraphicsCollection.Add takes; an object that cannot be converted
        ' throws here, before anything is added.
        Dim comGraphicObject As GEB.ComGeoBase = CObj(graphicObject)
        ' Adding the geometry to the source object's own document is what creates the new object,
        ' so the clone always lands in the same document as the source.
        Dim newObject As ESPRIT.IGraphicObject =
            graphicObject.Document.GraphicsCollection.Add(comGraphicObject)
        ' Attributes are copied from the source onto the new object only after it exists in the
        ' collection.
        AttributesUtilitiesBase.CopyAttributes(graphicObject, newObject)
        ' The IGraphicObject result is converted back to T at run time on return, so the caller
        ' receives the same type they passed in.
        Return newObject
    End Function

    ' Clone a GraphicObject; include the Layer as specified
    Public Shared Function Clone(Of T As ESPRIT.IGraphicObject)(
                    ByVal graphicObject As T,
                    ByVal includeLayerAttribute As Boolean
                    ) As T
        ' Same conversion as the one-argument Clone; the two overloads differ only in the flag
        ' passed to CopyAttributes.
        Dim comGraphicObject As GEB.ComGeoBase = CObj(graphicObject)
        Dim newObject As ESPRIT.IGraphicObject =
            graphicObject.Document.GraphicsCollection.Add(comGraphicObject)
        ' The flag decides whether the layer is among the copied attributes, which lets a caller
        ' keep the clone on a different layer from the source.
        AttributesUtilitiesBase.CopyAttributes(
            graphicObject, newObject, includeLayerAttribute)
        Return newObject
    End Function

#End Region

#Region "Decode (Document Method)"

    ' Decode Technology Geometry using ESPRIT's DecodeTechnologyGeometry
    ' Document Method in the current Document
    Public Shared Function Decode(
                    ByVal encodedElements As String
                    ) As Object()
        ' Every failure collapses to Nothing: an exception from DecodeTechnologyGeometry is
        ' caught, and TryCast also gives Nothing when the result is not an Object array. Callers
        ' therefore cannot tell a bad string from an unexpected result type.
        Try
            Return TryCast(EspritManager.Document.DecodeTechnologyGeometry(
                        encodedElements), Object())
        Catch ex As Exception
            ' An error occurred
            Return Nothing
        End Try
    End Function

    ' Decode ESPRIT Technology Geometry
    Public Shared Function Decode(Of T As ESPRIT.IGraphicObject)(
                    ByVal encodedElements As String
                    ) As IEnumerable(Of T)
        ' A Nothing result from the untyped Decode is passed on as Nothing, not as an empty
        ' sequence, so callers must check for Nothing before enumerating.
        Dim results() As Object = Decode(encodedElements)
        ' Could not decode the string
        If results Is Nothing Then Return Nothing
        ' Return successfully decoded elements
        Return results.OfType(Of T)()
    End Function

#End Region

#Region "Encode (Document Method)"

    ' Encode an enumeration of ESPRIT Technology Geometry using ESPRIT's
    ' EncodeTechnologyGeometry Document Method in the current Document
    Public Shared Function Encode(
                    ByVal objects As IEnumerable(Of Object)
                    ) As String
        ' ToArray materialises the sequence into the array that EncodeTechnologyGeometry expects.
        ' Nothing is caught here, so any error from the document call, or a Nothing sequence,
        ' reaches the caller as an exception.
        Return EspritManager.Document.EncodeTechnologyGeometry(objects.ToArray)
    End Function

#End Region

#Region "GetBoundingBoxCenter, GetBoundingBoxCorners, ..."

    ' Get the inverse of the ActiveWindow's ViewMatrix
    Private Shared Function GetActiveViewMatrixInverse(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As GEB.IComMatrix
        ' The view matrix is inverted before use, and the result is the matrix that the
        ' active-view bounding-box methods hand to Box3D. It is read from the window that is
        ' active at the time of the call, so the result changes when the user switches windows.
        Return graphicObject _
                .Document _
                .Windows _
                .ActiveWindow _
                .ViewMatrix _
                .Inverse()
    End Function

    ' Get the BoundingBoxCenter
    Private Shared Function GetBoundingBoxCenter(
                    ByVal boxCorners() As GEB.IComPoint
                    ) As GEO.ComPoint
        ' Relies on the array layout made by GetBoundingBoxCorners, with the minimum corner at
        ' index 0 and the maximum at index 1; an array with fewer than two points throws
        ' IndexOutOfRangeException.
        Return ComGeometryUtilities.GetMidPoint(boxCorners(0), boxCorners(1))
    End Function

    ' Get the BoundingBoxCorners
    Private Shared Function GetBoundingBoxCorners(
                    ByVal boundingBox As ESPRIT.ESPBOUNDINGBOX
                    ) As GEO.ComPoint()
        ' The result always holds exactly two points: the box minimum first, then the maximum. For
        ' example, a box from (0,0,0) to (10,4,2) gives {(0,0,0), (10,4,2)}.
        Return {ComGeometryUtilities.GetComPoint(boundingBox.MinPointx,
                            boundingBox.MinPointy,
                            boundingBox.MinPointz),
                ComGeometryUtilities.GetComPoint(boundingBox.MaxPointx,
                            boundingBox.MaxPointy,
                            boundingBox.MaxPointz)}
    End Function

    ' Get the GraphicObject's BoundingBox using a given Matrix
    Public Shared Function GetBoundingBox(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    ByVal matrix As GEB.IComMatrix
                    ) As ESPRIT.ESPBOUNDINGBOX
        ' Box3D is a SelectionSet method, so a temporary set is created to measure a single
        ' object.
        Dim TempSelectionSet As ESPRIT.SelectionSet =
            SelectionSetUtilities.GetSelectionSet()
        ' The set holds only this object, so the box covers it alone.
        TempSelectionSet.Add(graphicObject)
        ' The box is computed in the frame of the given matrix, so the same object can give
        ' different extents under different matrices.
        Dim BoundingBox As ESPRIT.ESPBOUNDINGBOX =
            TempSelectionSet.Box3D(matrix)
        ' The temporary set is removed before returning, so the document does not collect leftover
        ' selection sets from repeated calls.
        SelectionSetUtilities.RemoveSelectionSet(TempSelectionSet)
        Return BoundingBox
    End Function

    ' Get the GraphicObject's BoundingBoxCenter using a given Matrix
    Public Shared Function GetBoundingBoxCenter(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    ByVal matrix As GEB.IComMatrix
                    ) As GEO.ComPoint
        ' Overload resolution picks the private array overload of GetBoundingBoxCenter, so this is
        ' the chain box, corners, midpoint.
        Return GetBoundingBoxCenter(GetBoundingBoxCorners(graphicObject, matrix))
    End Function

    ' Get the GraphicObject's BoundingBoxCorners using a given Matrix
    Public Shared Function GetBoundingBoxCorners(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    ByVal matrix As GEB.IComMatrix
                    ) As GEO.ComPoint()
        ' The inner call selects GetBoundingBox and the outer call selects the private
        ' ESPBOUNDINGBOX overload of GetBoundingBoxCorners.
        Return GetBoundingBoxCorners(GetBoundingBox(graphicObject, matrix))
    End Function

    ' Get the GraphicObject's BoundingBox in the ActiveView
    Public Shared Function GetBoundingBoxInActiveView(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As ESPRIT.ESPBOUNDINGBOX
        ' Same measurement as GetBoundingBox, with the inverted active-view matrix supplied
        ' automatically.
        Return GetBoundingBox(graphicObject, GetActiveViewMatrixInverse(graphicObject))
    End Function

    ' Get the GraphicObject's BoundingBoxCenter in the ActiveView
    Public Shared Function GetBoundingBoxCenterInActiveView(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As GEO.ComPoint
        ' The matrix is fetched on every call, so the center follows whatever view is active at
        ' that moment.
        Return GetBoundingBoxCenter(GetBoundingBoxCorners(
                                        graphicObject, GetActiveViewMatrixInverse(graphicObject)))
    End Function

    ' Get the GraphicObject's BoundingBoxCorners in the ActiveView
    Public Shared Function GetBoundingBoxCornersInActiveView(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As GEO.ComPoint()
        ' Gives the same corners as the public GetBoundingBoxCorners would give with the inverted
        ' active-view matrix.
        Return GetBoundingBoxCorners(GetBoundingBox(graphicObject, GetActiveViewMatrixInverse(graphicObject)))
    End Function

#End Region

#Region "GraphicObjectKeyValue"

    ' ESPRIT.IGraphicObject.Key returned as a value which may be a
    ' converted/cast to an Integer
    Public Shared Function GraphicObjectKeyValue(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As Integer
        ' CInt converts the Key to an Integer, so a Key of "42" returns 42.
        Try
            Return CInt(graphicObject.Key)
        Catch ex As Exception
            ' A Key that cannot be converted, such as "abc", or an exception while reading it
            ' returns 0, so a 0 result does not tell a failure apart from a real key of 0.
            Return 0
        End Try
    End Function

#End Region

#Region "HasKey, HasLayer, ..."

    ' Tries to get the ESPRIT.IGraphicObject.Key
    Public Shared Function HasKey(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnKey As String = Nothing
                    ) As Boolean
        ' Reading Key is wrapped because the property access itself may throw; the optional ByRef
        ' lets callers ask only for the Boolean.
        Try
            returnKey = graphicObject.Key
        Catch ex As Exception
            ' A failed read is reported the same way as a missing key.
            returnKey = Nothing
        End Try
        ' Only Nothing counts as no key, so an empty string still returns True.
        Return Not (returnKey Is Nothing)
    End Function

    ' Tries to get the ESPRIT.Layer of an ESPRIT.IGraphicObject
    Public Shared Function HasLayer(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnLayer As ESPRIT.Layer = Nothing
                    ) As Boolean
        ' Same pattern as HasKey, applied to the Layer property.
        Try
            returnLayer = graphicObject.Layer
        Catch ex As Exception
            ' A failed Layer read is reported as no layer and leaves returnLayer as Nothing.
            returnLayer = Nothing
        End Try
        Return Not (returnLayer Is Nothing)
    End Function

    ' Tries to get the ESPRIT.IGraphicObject.GraphicsCollectionIndex
    ' and tests if the index is greater than 0
    Public Shared Function HasNonZeroGraphicsCollectionIndex(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnGraphicsCollectionIndex As Integer = 0
                    ) As Boolean
        ' Reading the index may throw, for example for objects that are not in a collection, so
        ' the read is guarded.
        Try
            returnGraphicsCollectionIndex = graphicObject.GraphicsCollectionIndex
        Catch ex As Exception
            ' A failed read is reported as index 0, which the test below treats as not present.
            returnGraphicsCollectionIndex = 0
        End Try
        ' Only strictly positive indexes pass: 5 returns True, while 0 and any negative value
        ' return False.
        Return 0 < returnGraphicsCollectionIndex
    End Function

#End Region

#Region "IsArc, IsCircle, IsCurve, IsDimension, ..."

#Region "IsGraphicObject"

    ' If test object is of type ESPRIT.IGraphicObject
    Public Shared Function IsGraphicObject(
                    ByVal testObject As Object,
                    Optional ByRef returnGraphicObject As ESPRIT.IGraphicObject = Nothing
                    ) As Boolean
        ' The cast targets the GraphicObject class, not the IGraphicObject interface, so an object
        ' that only implements the interface yields False here.
        returnGraphicObject = TryCast(testObject, ESPRIT.GraphicObject)
        Return Not (returnGraphicObject Is Nothing)
    End Function

    ' If test object is of type ESPRIT.GraphicObject
    Public Shared Function IsGraphicObject(
                    ByVal testObject As Object,
                     ByRef returnGraphicObject As ESPRIT.GraphicObject
                    ) As Boolean
        ' Unlike the first overload, returnGraphicObject is not Optional and is typed as the
        ' GraphicObject class; a caller passing a GraphicObject variable binds to this overload.
        returnGraphicObject = TryCast(testObject, ESPRIT.GraphicObject)
        Return Not (returnGraphicObject Is Nothing)
    End Function

#End Region

#Region "IsGraphicObjectOfType (Private)"

    ' Tests whether an ESPRIT.IGraphicObject belongs to the given
    ' ESPRIT.espGraphicObjectType; otherwise, returns Nothing
    Private Shared Function IsGraphicObjectOfType(Of T As ESPRIT.IGraphicObject)(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    ByVal matchingType As EspritConstants.espGraphicObjectType,
                    ByRef returnObject As T
                    ) As Boolean
        ' The match uses the object's type code, not its runtime class. A Nothing graphicObject
        ' throws NullReferenceException before any comparison.
        If graphicObject.GraphicObjectType = matchingType Then
            ' DirectCast throws InvalidCastException if the type code matches but the object is
            ' not of class T, so each caller must pair its enum value with the class it expects.
            returnObject = DirectCast(graphicObject, T)
            Return True
        Else
            ' On a mismatch, the output is reset to Nothing so it never keeps a value from an
            ' earlier call.
            returnObject = Nothing
            Return False
        End If
    End Function

#End Region

#Region "IsArc"

    ''' <summary>
    ''' This overload takes an argument typed IGraphicObject and tests the type code; an argument
    ''' typed Object binds to the TryCast overload further down. The same split applies to every Is
    ''' function below.
    ''' </summary>
    Public Shared Function IsArc(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnArc As ESPRIT.Arc = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espArc, returnArc)
    End Function

#End Region

#Region "IsCircle"

    Public Shared Function IsCircle(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnCircle As ESPRIT.Circle = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espCircle, returnCircle)
    End Function

#End Region

#Region "IsCurve"

    Public Shared Function IsCurve(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnCurve As ESPRIT.Curve = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espCurve, returnCurve)
    End Function

#End Region

#Region "IsDimension"

    Public Shared Function IsDimension(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnDimension As ESPRIT.Dimension = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espDimension, returnDimension)
    End Function

#End Region

#Region "IsDraftConicFeature"

    Public Shared Function IsDraftConicFeature(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnDraftConicFeature As ESPRIT.DraftConicFeature = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espDraftConicFeature, returnDraftConicFeature)
    End Function

#End Region

#Region "IsFeatureChain"

    Public Shared Function IsFeatureChain(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnFeatureChain As ESPRIT.FeatureChain = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espFeatureChain, returnFeatureChain)
    End Function

#End Region

#Region "IsFeaturePtop"

    Public Shared Function IsFeaturePtop(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnFeaturePtop As ESPRIT.FeaturePtop = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espFeaturePtop, returnFeaturePtop)
    End Function

#End Region

#Region "IsFeatureSet"

    Public Shared Function IsFeatureSet(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnFeatureSet As ESPRIT.FeatureSet = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espFeatureSet, returnFeatureSet)
    End Function

#End Region

#Region "IsFreeFormFeature"

    Public Shared Function IsFreeFormFeature(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnFreeFormFeature As ESPRIT.FreeFormFeature = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espFreeFormFeature, returnFreeFormFeature)
    End Function

#End Region

#Region "IsHatch"

    Public Shared Function IsHatch(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnHatch As ESPRIT.Hatch = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espHatch, returnHatch)
    End Function

#End Region

#Region "IsLeader"

    Public Shared Function IsLeader(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnLeader As ESPRIT.Leader = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espLeader, returnLeader)
    End Function

#End Region

#Region "IsLine"

    Public Shared Function IsLine(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnLine As ESPRIT.Line = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espLine, returnLine)
    End Function

#End Region

#Region "IsNotes"

    Public Shared Function IsNotes(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnNotes As ESPRIT.Notes = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espNotes, returnNotes)
    End Function

#End Region

#Region "IsOperation"

    ''' <summary>
    ''' The espOperation type code is paired with the PartOperation class; the Object-based
    ''' counterpart of this test is named IsPartOperation.
    ''' </summary>
    Public Shared Function IsOperation(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnOperation As ESPRIT.PartOperation = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espOperation, returnOperation)
    End Function

#End Region

#Region "IsPoint"

    Public Shared Function IsPoint(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnPoint As ESPRIT.Point = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espPoint, returnPoint)
    End Function

#End Region

#Region "IsRuledFeature"

    Public Shared Function IsRuledFeature(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnRuledFeature As ESPRIT.RuledFeature = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espRuledFeature, returnRuledFeature)
    End Function

#End Region

#Region "IsSegment"

    Public Shared Function IsSegment(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnSegment As ESPRIT.Segment = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espSegment, returnSegment)
    End Function

#End Region

#Region "IsSolid"

    Public Shared Function IsSolid(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnSolid As ESPRIT.Solid = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espSolid, returnSolid)
    End Function

#End Region

#Region "IsSTL_Model"

    Public Shared Function IsSTL_Model(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnSTL_Model As ESPRIT.STL_Model = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espSTL_Model, returnSTL_Model)
    End Function

#End Region

#Region "IsWorkCoordinate"

    Public Shared Function IsWorkCoordinate(
                    ByVal graphicObject As ESPRIT.IGraphicObject,
                    Optional ByRef returnWorkCoordinate As ESPRIT.WorkCoordinate = Nothing
                    ) As Boolean
        Return IsGraphicObjectOfType(
                graphicObject, EspritConstants.espGraphicObjectType.espWorkCoordinate, returnWorkCoordinate)
    End Function

#End Region

#Region "IsArc, IsCircle, ... (Object)"

    ' If test object is of type ESPRIT.Arc
    Public Shared Function IsArc(
                    ByVal testObject As Object,
                    Optional ByRef returnArc As ESPRIT.Arc = Nothing
                    ) As Boolean
        ' The Object-based tests accept any value, including Nothing or objects from outside
        ' ESPRIT, and return False rather than throwing when the cast fails.
        returnArc = TryCast(testObject, ESPRIT.Arc)
        Return Not (returnArc Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Circle
    Public Shared Function IsCircle(
                    ByVal testObject As Object,
                    Optional ByRef returnCircle As ESPRIT.Circle = Nothing
                    ) As Boolean
        returnCircle = TryCast(testObject, ESPRIT.Circle)
        Return Not (returnCircle Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Curve
    Public Shared Function IsCurve(
                    ByVal testObject As Object,
                    Optional ByRef returnCurve As ESPRIT.Curve = Nothing
                    ) As Boolean
        returnCurve = TryCast(testObject, ESPRIT.Curve)
        Return Not (returnCurve Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Dimension
    Public Shared Function IsDimension(
                    ByVal testObject As Object,
                    Optional ByRef returnDimension As ESPRIT.Dimension = Nothing
                    ) As Boolean
        returnDimension = TryCast(testObject, ESPRIT.Dimension)
        Return Not (returnDimension Is Nothing)
    End Function

    ' If test object is of type ESPRIT.DraftConicFeature
    Public Shared Function IsDraftConicFeature(
                    ByVal testObject As Object,
                    Optional ByRef returnDraftConicFeature As ESPRIT.DraftConicFeature = Nothing
                    ) As Boolean
        returnDraftConicFeature = TryCast(testObject, ESPRIT.DraftConicFeature)
        Return Not (returnDraftConicFeature Is Nothing)
    End Function

    ' If test object is of type ESPRIT.FeatureChain
    Public Shared Function IsFeatureChain(
                    ByVal testObject As Object,
                    Optional ByRef returnFeatureChain As ESPRIT.FeatureChain = Nothing
                    ) As Boolean
        returnFeatureChain = TryCast(testObject, ESPRIT.FeatureChain)
        Return Not (returnFeatureChain Is Nothing)
    End Function

    ' If test object is of type ESPRIT.FeaturePtop
    Public Shared Function IsFeaturePtop(
                    ByVal testObject As Object,
                    Optional ByRef returnFeaturePtop As ESPRIT.FeaturePtop = Nothing
                    ) As Boolean
        returnFeaturePtop = TryCast(testObject, ESPRIT.FeaturePtop)
        Return Not (returnFeaturePtop Is Nothing)
    End Function

    ' If test object is of type ESPRIT.FeatureSet
    Public Shared Function IsFeatureSet(
                    ByVal testObject As Object,
                    Optional ByRef returnFeatureSet As ESPRIT.FeatureSet = Nothing
                    ) As Boolean
        returnFeatureSet = TryCast(testObject, ESPRIT.FeatureSet)
        Return Not (returnFeatureSet Is Nothing)
    End Function

    ' If test object is of type ESPRIT.FreeFormFeature
    Public Shared Function IsFreeFormFeature(
                    ByVal testObject As Object,
                    Optional ByRef returnFreeFormFeature As ESPRIT.FreeFormFeature = Nothing
                    ) As Boolean
        returnFreeFormFeature = TryCast(testObject, ESPRIT.FreeFormFeature)
        Return Not (returnFreeFormFeature Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Hatch
    Public Shared Function IsHatch(
                    ByVal testObject As Object,
                    Optional ByRef returnHatch As ESPRIT.Hatch = Nothing
                    ) As Boolean
        returnHatch = TryCast(testObject, ESPRIT.Hatch)
        Return Not (returnHatch Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Leader
    Public Shared Function IsLeader(
                    ByVal testObject As Object,
                    Optional ByRef returnLeader As ESPRIT.Leader = Nothing
                    ) As Boolean
        returnLeader = TryCast(testObject, ESPRIT.Leader)
        Return Not (returnLeader Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Line
    Public Shared Function IsLine(
                    ByVal testObject As Object,
                    Optional ByRef returnLine As ESPRIT.Line = Nothing
                    ) As Boolean
        returnLine = TryCast(testObject, ESPRIT.Line)
        Return Not (returnLine Is Nothing)
    End Function

    ' If test object is of type ESPRIT.PartOperation
    Public Shared Function IsPartOperation(
                    ByVal testObject As Object,
                    Optional ByRef returnPartOperation As ESPRIT.PartOperation = Nothing
                    ) As Boolean
        ' Only this Object-based test has a name different from its type-code counterpart, which
        ' is IsOperation.
        returnPartOperation = TryCast(testObject, ESPRIT.PartOperation)
        Return Not (returnPartOperation Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Point
    Public Shared Function IsPoint(
                    ByVal testObject As Object,
                    Optional ByRef returnPoint As ESPRIT.Point = Nothing
                    ) As Boolean
        returnPoint = TryCast(testObject, ESPRIT.Point)
        Return Not (returnPoint Is Nothing)
    End Function

    ' If test object is of type ESPRIT.RuledFeature
    Public Shared Function IsRuledFeature(
                    ByVal testObject As Object,
                    Optional ByRef returnRuledFeature As ESPRIT.RuledFeature = Nothing
                    ) As Boolean
        returnRuledFeature = TryCast(testObject, ESPRIT.RuledFeature)
        Return Not (returnRuledFeature Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Segment
    Public Shared Function IsSegment(
                    ByVal testObject As Object,
                    Optional ByRef returnSegment As ESPRIT.Segment = Nothing
                    ) As Boolean
        returnSegment = TryCast(testObject, ESPRIT.Segment)
        Return Not (returnSegment Is Nothing)
    End Function

    ' If test object is of type ESPRIT.Solid
    Public Shared Function IsSolid(
                    ByVal testObject As Object,
                    Optional ByRef returnSolid As ESPRIT.Solid = Nothing
                    ) As Boolean
        returnSolid = TryCast(testObject, ESPRIT.Solid)
        Return Not (returnSolid Is Nothing)
    End Function

    ' If test object is an ESPRIT.GraphicObject of the Surface type
    Public Shared Function IsSurface(
                    ByVal testObject As Object,
                    Optional ByRef returnSurface As ESPRIT.GraphicObject = Nothing
                    ) As Boolean
        ' No dedicated surface class is used here, so the value is first cast to GraphicObject and
        ' then its type code is checked.
        returnSurface = TryCast(testObject, ESPRIT.GraphicObject)
        If Not (returnSurface Is Nothing) AndAlso
           returnSurface.GraphicObjectType = EspritConstants.espGraphicObjectType.espSurface Then
            Return True
        Else
            ' A GraphicObject of any other type is cleared, so a False result never leaves a
            ' non-surface in returnSurface.
            returnSurface = Nothing
        End If
        Return False
    End Function

    ' If test object is an ESPRIT.GraphicObject of the SurfaceCurve type
    Public Shared Function IsSurfaceCurve(
                    ByVal testObject As Object,
                    Optional ByRef returnSurfaceCurve As ESPRIT.GraphicObject = Nothing
                    ) As Boolean
        ' Same two-step test as IsSurface: a class cast first, then the espSurfaceCurve type code.
        returnSurfaceCurve = TryCast(testObject, ESPRIT.GraphicObject)
        If Not (returnSurfaceCurve Is Nothing) AndAlso
           returnSurfaceCurve.GraphicObjectType = EspritConstants.espGraphicObjectType.espSurfaceCurve Then
            Return True
        Else
            ' Cleared on a mismatch so the ByRef output matches the Boolean result.
            returnSurfaceCurve = Nothing
        End If
        Return False
    End Function

    ' If test object is of type ESPRIT.WorkCoordinate
    Public Shared Function IsWorkCoordinate(
                    ByVal testObject As Object,
                    Optional ByRef returnWorkCoordinate As ESPRIT.WorkCoordinate = Nothing
                    ) As Boolean
        returnWorkCoordinate = TryCast(testObject, ESPRIT.WorkCoordinate)
        Return Not (returnWorkCoordinate Is Nothing)
    End Function

#End Region

#End Region

#Region "RecordOriginalKey, RecordOriginalKeys"

    ' Records an ESPRIT.GraphicObject's original ESPRIT.IGraphicObject.Key
    ' to an ESPRIT.CustomProperty in the "System" PropertySet
    Public Shared Sub RecordOriginalKey(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    )
        ' The key is written into the object's own CustomProperties, so it travels with that
        ' object's properties.
        With graphicObject
            ' The property collection is cast to the PROPERTIES type that CustomPropertyUtilities
            ' works with.
            Dim customProperties As PROPERTIES.CustomProperties =
                CType(.CustomProperties, PROPERTIES.CustomProperties)
            ' The key is written only when "OriginalKey" is not already present, so the first
            ' recorded key is kept. Calling this again, or calling it on an object that already
            ' carries the property, does not overwrite the key.
            If Not CustomPropertyUtilities.HasCustomString(customProperties, "OriginalKey") Then
                CustomPropertyUtilities.AddCustomString(
                    customProperties, "OriginalKey", .Key, True, False, Nothing, Nothing)
            End If
        End With
    End Sub

    ' Records an enumeration of ESPRIT.IGraphicObject items' 
    ' original ESPRIT.IGraphicObject.Keys to ESPRIT.CustomProperties
    ' in the "System" PropertySet
    Public Shared Sub RecordOriginalKeys(
                    ByVal selectionSet As ESPRIT.SelectionSet
                    )
        ' OfType skips entries that are not IGraphicObject, and ToList takes a snapshot before the
        ' per-item work begins.
        selectionSet.
            OfType(Of ESPRIT.IGraphicObject)().
            ToList().
            ForEach(Sub(graphicObject As ESPRIT.IGraphicObject)
                        ' Record an ESPRIT.GraphicObject's original
                        ' ESPRIT.IGraphicObject.Key to an
                        ' ESPRIT.CustomProperty in the "System" PropertySet
                        RecordOriginalKey(graphicObject)
                    End Sub)
    End Sub

#End Region

#Region "RemoveGraphicObject, RemoveGraphicObjects"

    ' Delete the GraphicObject in the ESPRIT.Document's GraphicsCollection
    Public Shared Sub RemoveGraphicObject(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    )
        ' Delete the GraphicObject in the ESPRIT.Document's GraphicsCollection
        graphicObject _
            .Document _
            .GraphicsCollection _
            .Remove(graphicObject.GraphicsCollectionIndex)
    End Sub

    ' Remove all ESPRIT.IGraphicObjects in the given
    ' IEnumerable(Of ESPRIT.IGraphicObject) collection from the Document
    Public Shared Sub RemoveGraphicObjects(
                    ByVal graphicObjects As IEnumerable(Of ESPRIT.IGraphicObject)
                    )
        ' An empty sequence returns early, before EspritManager.GraphicsCollection is touched.
        If graphicObjects.Any() Then
            ' Removal always uses the collection of the document held by EspritManager, so every
            ' item must belong to that document.
            With EspritManager.GraphicsCollection
                ' Delete the GraphicObjects from the Document's GraphicsCollection
                graphicObjects.ToList().
                    ForEach(Sub(item As ESPRIT.IGraphicObject)
                                ' Delete the GraphicObject from the
                                ' Document's GraphicsCollection
                                .Remove(item.GraphicsCollectionIndex)
                            End Sub)
            End With
        End If
    End Sub

#End Region

#Region "ReverseElements, TryReverseGraphicObject"

    ' Does the ESPRIT.GraphicObject reverse?
    Public Shared Function Reversible(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As Boolean
        ' These four cases must match the ones TryReverse handles; if a type is added to one
        ' method and not the other, callers that check Reversible first will skip or wrongly
        ' accept objects.
        Select Case graphicObject.GraphicObjectType
            ' The same types that TryReverse reverses.
            Case EspritConstants.espGraphicObjectType.espSegment,
                 EspritConstants.espGraphicObjectType.espFeaturePtop,
                 EspritConstants.espGraphicObjectType.espCurve,
                 EspritConstants.espGraphicObjectType.espFeatureChain
                ' Segment, FeaturePtop, Curve and FeatureChain are the types TryReverse changes.
                Return True
            ' Any other type code, including Arc and Line, is reported as not reversible.
            Case Else
                ' Noop
                Return False
        End Select
    End Function

    ' Try to reverse the ESPRIT.IGraphicObject
    Public Shared Function TryReverse(
                    ByVal graphicObject As ESPRIT.IGraphicObject
                    ) As Boolean
        ' The dispatch uses the type code, and each case casts with the matching helper from the
        ' cast region, which throws if the code and the class disagree.
        Select Case graphicObject.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espFeatureChain
                ' Reverse is called on the object itself, so its direction changes in place and no
                ' new object is created.
                CFeatureChain(graphicObject).Reverse()
                Return True

            Case EspritConstants.espGraphicObjectType.espFeaturePtop
                CFeaturePtop(graphicObject).Reverse()
                Return True

            Case EspritConstants.espGraphicObjectType.espCurve
                CCurve(graphicObject).Reverse()
                Return True

            Case EspritConstants.espGraphicObjectType.espSegment
                CSegment(graphicObject).Reverse()
                Return True
        End Select
        ' Other types are left unchanged and reported as False, which keeps this method consistent
        ' with Reversible.
        Return False
    End Function

#End Region

#Region "TryFindOriginal"

    ' For an ESPRIT.Document generated ESPRIT.IGraphicObject which only has
    ' been tranformed/translated/copied etc/, but not changed in structure,
    ' try to search through an ESPRIT.SelectionSet for the original element's
    ' key to determine if the element was found. The copied element's key
    ' is stored as the ESPRIT.CustomProperty's value in a "System"
    ' ESPRIT.CustomProperties for each element with the name "OriginalKey"
    Public Shared Function TryFindOriginal(Of T As ESPRIT.IGraphicObject)(
                    ByVal copy As T,
                    ByVal fromSelectionSet As ESPRIT.SelectionSet,
                    ByRef returnOriginal As T
                    ) As Boolean
        ' The key comes from the copy's own "OriginalKey" custom string as written by
        ' RecordOriginalKey; Nothing is the default when the property is absent. An absent or
        ' blank key returns False and leaves returnOriginal as the caller passed it.
        Dim originalKey As String =
            CustomPropertyUtilities.GetCustomStringValue(
                CType(copy.CustomProperties, PROPERTIES.CustomProperties),
                "OriginalKey", Nothing)
        ' No original key exists
        If String.IsNullOrWhiteSpace(originalKey) Then Return False
        ' Are we looking for ourselves?
        If copy.Key = originalKey Then
            ' A recorded key equal to the object's own key means the object itself is the
            ' original, so it is returned without searching.
            returnOriginal = copy
            Return True
        Else
            ' Otherwise, look for the original
            returnOriginal =
                fromSelectionSet.
                    OfType(Of T)().
                    FirstOrDefault(Function(item As T) item.Key = originalKey)
            ' When no item matches, FirstOrDefault leaves returnOriginal as Nothing and the result
            ' is False.
            Return (Not (returnOriginal Is Nothing))
        End If
    End Function

#End Region

#End Region


End Class
