Imports EspritConstants
Imports EspritMenus
Imports EspritSolids
Imports CallaNia.AnnexLibraries.UtilityAnnex


Public Class MenuUtilitiesActive
    Inherits MenuUtilities


    Overloads Public Shared Function GetMenus() As Menus
        Return ApplicationManagerBase.Application.Menus
    End Function


    ''' <summary>
    ''' The menu collection indexer can throw for an unknown name. The exception is swallowed, so a
    ''' missing menu returns False and leaves returnMenu as Nothing.
    ''' </summary>
    Overloads Public Shared Function MenuExists(ByVal menuName As String, Optional ByRef returnMenu As Menu = Nothing) As Boolean
        returnMenu = Nothing
        Try
            returnMenu = GetMenus()(menuName)
        Catch ex As Exception
            'Suppress
        End Try
        Return returnMenu IsNot Nothing
    End Function


End Class


Public Class OutputWindowUtilitiesActive
    Inherits OutputWindowUtilities


    Overloads Public Shared Sub ChangeFont(
    ByVal newFontName As String,
    Optional ByVal newFontSize As Decimal = 0,
    Optional ByVal bold As Boolean = False,
    Optional ByVal italic As Boolean = False)


        With ApplicationManager.ActiveOutputWindow
            .FontFamily = newFontName
            ' CInt rounds to the nearest integer and sends halves to even, so 10.5 becomes 10 and
            ' 11.5 becomes 12. The default of 0 is passed through unchanged.
            .FontSize = CInt(newFontSize)
            ' Italic and bold are set independently, and False resets each one to normal rather
            ' than leaving the window's current style.
            .FontStyle = If(italic = True,
                espFontStyle.espItalic,
                espFontStyle.espNormal)
            .FontWeight = If(bold = True,
                espFontWeight.espBold,
                espFontWeight.espNormal)
        End With


    End Sub


    ''' <summary>
    ''' Always clears the output window, whereas ShowOutputWindow clears only on request.
    ''' </summary>
    Overloads Public Shared Sub InitializeOutputWindow()
        With ApplicationManager.ActiveOutputWindow
            .Clear()
            .Visible = True
        End With
    End Sub


    Overloads Public Shared Sub ShowOutputWindow(Optional ByVal clear As Boolean = False)
        With ApplicationManager.ActiveOutputWindow
            If clear Then
                .Clear()
            End If
            .Visible = True
        End With
    End Sub


    Overloads Public Shared Sub WriteBlankLine()
        ApplicationManager.ActiveOutputWindow.Text(vbNewLine)
    End Sub


    ''' <summary>
    ''' Values are joined with tabs into one line. With no values only a newline is written, and
    ''' Nothing elements become empty columns.
    ''' </summary>
    Overloads Public Shared Sub WriteColumns(ParamArray values() As String)
        ApplicationManager.ActiveOutputWindow.Text(String.Join(ControlChars.Tab, values) & vbNewLine)
    End Sub


    Overloads Public Shared Sub WriteLine(ByVal text As String)
        ApplicationManager.ActiveOutputWindow.Text(text & vbNewLine)
    End Sub


    Overloads Public Shared Sub WriteTrace(
        ByVal minimumTraceLevel As System.Diagnostics.TraceLevel,
        ByVal traceMessage As String,
        Optional ByVal callerName As String = Nothing)


        ' Writes only when the class's TraceLevel is at least the requested level. For example, a
        ' Warning message appears at Warning, Info or Verbose and is dropped at Error or Off.
        If TraceLevel >= minimumTraceLevel Then
            If callerName Is Nothing Then
                ' GetCallingAssembly names the assembly whose code called WriteTrace, so a default
                ' prefix identifies the calling add-in rather than this library.
                callerName = System.Reflection.Assembly.GetCallingAssembly().GetName().Name
            End If
            WriteLine(callerName & ": " & traceMessage)
        End If


    End Sub


    ''' <summary>
    ''' A call with exactly two strings after the level binds to the other overload, because Visual
    ''' Basic prefers a match without ParamArray expansion, so there the second string becomes the
    ''' caller name. Only three or more strings, or an explicit array, reach this overload.
    ''' </summary>
    Overloads Public Shared Sub WriteTrace(
        ByVal minimumTraceLevel As System.Diagnostics.TraceLevel,
        ByVal callerName As String,
        ByVal ParamArray traceMessages() As String)


        If TraceLevel >= minimumTraceLevel Then
            If callerName Is Nothing Then
                callerName = System.Reflection.Assembly.GetCallingAssembly().GetName().Name
            End If
            Dim writePrefix As String = callerName & ": "
            With ApplicationManager.ActiveOutputWindow
                ' Every message gets the same prefix on its own line. An empty array writes
                ' nothing, since GetUpperBound(0) is -1.
                For messageIndex As Integer = 0 To traceMessages.GetUpperBound(0)
                    .Text(writePrefix & traceMessages(messageIndex) & vbNewLine)
                Next
            End With
        End If


    End Sub


End Class


Public Class PlaneUtilitiesActive
    Inherits PlaneUtilities


    ''' <summary>
    ''' Adds a plane under planeName when none exists. By default it makes the plane active whether
    ''' or not it was just created.
    ''' </summary>
    Overloads Public Shared Function GetPlane(ByVal planeName As String, Optional ByVal makeActive As Boolean = True) As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        If Not PlaneExists(planeName, returnPlane) Then
            returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(planeName)
        End If
        If makeActive Then
            DocumentManagerBase.ActiveDocument.ActivePlane = returnPlane
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function GetXYZPlane() As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        Dim newOriginAndVectors As Esprit.ESPPLANE = GetXYZPlaneStructure()
        ' A plane with matching origin and vectors is reused whatever its name. Only then is a
        ' plane looked up by XYZPlaneName. A plane found by name is returned as it is, even if its
        ' vectors differ, and only a newly added plane gets SetOriginAndVectors. Unlike GetPlane,
        ' this never changes the active plane.
        If Not TryGetPlane(newOriginAndVectors, returnPlane) Then
            If Not PlaneExists(XYZPlaneName, returnPlane) Then
                returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(XYZPlaneName)
                SetOriginAndVectors(returnPlane, newOriginAndVectors)
            End If
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function GetYZXPlane() As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        Dim newOriginAndVectors As Esprit.ESPPLANE = GetYZXPlaneStructure()
        If Not TryGetPlane(newOriginAndVectors, returnPlane) Then
            If Not PlaneExists(YZXPlaneName, returnPlane) Then
                returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(YZXPlaneName)
                SetOriginAndVectors(returnPlane, newOriginAndVectors)
            End If
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function GetZXYPlane() As Esprit.Plane
        Dim returnPlane As Esprit.Plane = Nothing
        Dim newOriginAndVectors As Esprit.ESPPLANE = GetZXYPlaneStructure()
        If Not TryGetPlane(newOriginAndVectors, returnPlane) Then
            If Not PlaneExists(ZXYPlaneName, returnPlane) Then
                returnPlane = DocumentManagerBase.ActiveDocument.Planes.Add(ZXYPlaneName)
                SetOriginAndVectors(returnPlane, newOriginAndVectors)
            End If
        End If
        Return returnPlane
    End Function


    Overloads Public Shared Function PlaneExists(
    ByVal name As String,
    Optional ByRef returnPlane As Esprit.Plane = Nothing) As Boolean


        ' Cleared first so a failed lookup never hands back a plane from an earlier call. An
        ' unknown name throws inside the indexer and is suppressed.
        returnPlane = Nothing
        Try
            returnPlane = DocumentManagerBase.ActiveDocument.Planes(name)
        Catch ex As Exception
            '          Suppress
        End Try
        Return returnPlane IsNot Nothing


    End Function


    ''' <summary>
    ''' Removing a plane that does not exist is not an error, because any exception from Remove is
    ''' suppressed.
    ''' </summary>
    Overloads Public Shared Sub RemovePlane(ByVal planeName As String)


        Try
            DocumentManagerBase.ActiveDocument.Planes.Remove(planeName)
        Catch ex As Exception
            'Suppress
        End Try


    End Sub


    Overloads Public Shared Function TryGetPlane(ByVal matchingOriginAndVectors As Esprit.ESPPLANE, Optional ByRef returnPlane As Esprit.Plane = Nothing) As Boolean
        Dim returnValue As Boolean


        ' The ByRef parameter itself is the loop variable, so after a pass with no match it still
        ' holds the last plane in the collection. The reset below is what makes a False result
        ' come with Nothing.
        For Each returnPlane In DocumentManagerBase.ActiveDocument.Planes
            If OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) Then
                returnValue = True
                Exit For
            End If
        Next
        If Not returnValue Then
            returnPlane = Nothing
        End If
        Return returnValue


    End Function


    Overloads Public Shared Function TryGetWorkPlane(ByVal matchingOriginAndVectors As Esprit.ESPPLANE, Optional ByRef returnPlane As Esprit.Plane = Nothing) As Boolean
        Dim returnValue As Boolean


        ' The loop variable is the ByRef parameter, as in TryGetPlane, and the reset after the
        ' loop clears it on a miss. AndAlso skips the origin and vector comparison for planes that
        ' are not work planes.
        For Each returnPlane In DocumentManagerBase.ActiveDocument.Planes
            If returnPlane.IsWork _
            AndAlso OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) Then
                returnValue = True
                Exit For
            End If
        Next
        If Not returnValue Then
            returnPlane = Nothing
        End If
        Return returnValue


    End Function


End Class


Public Class SolidEntityUtilitiesActive
    Inherits SolidEntityUtilities


    ''' <summary>
    ''' The solid session serves as the selection propagator, exposed through ISolidSelections.
    ''' </summary>
    Overloads Public Shared Function GetPropagator() As ISolidSelections
        Return DocumentManagerBase.ActiveDocument.SolidSession
    End Function


    ''' <summary>
    ''' Returns Nothing rather than throwing when the session has no entity for the tag.
    ''' </summary>
    Overloads Public Shared Function GetSolidEntity(ByVal tag As Integer) As SolidEntity
        Dim returnEntity As SolidEntity
        Try
            returnEntity = GetSolidSession().GetSolidEntity(tag)
        Catch ex As Exception
            returnEntity = Nothing
            'Suppress
        End Try
        Return returnEntity
    End Function


    Overloads Public Shared Function GetSolidSession() As SolidSession
        Return DocumentManagerBase.ActiveDocument.SolidSession
    End Function


    Overloads Public Shared Function GetTagFromIdentity(
    ByVal solidKey As String,
    ByVal entityType As SolidEntityType,
    ByVal identity As Integer) As Integer


        ' Returns 0 when the solid key is not found and -1 when TagFromIdentity throws. The Exists
        ' functions below test tag > 0, so both cases count as not found.
        Dim returnValue As Integer
        Dim fromSolidBody As SolidBody = Nothing
        ' returnValue stays 0 unless the solid exists, so no tag is ever looked up on a missing
        ' body.
        If GraphicsCollectionUtilitiesActive.SolidExists(solidKey, fromSolidBody) Then
            Try
                returnValue = fromSolidBody.TagFromIdentity(entityType, identity)
            Catch e As Exception
                returnValue = -1
            End Try
        End If
        Return returnValue


    End Function


    Overloads Public Shared Function SmashGroupedSolidSubElements() As IEnumerable(Of Esprit.IGraphicObject)
        Dim geometries As New List(Of EspritGeometryBase.ComGeoBase)


        Dim inGroup As Esprit.IGroup = DocumentManagerBase.ActiveDocument.Group
        Dim solidEntity As SolidEntity = Nothing
        ' The group is indexed from 1. Every supported entity is broken down into the shared
        ' geometries list, so that one AddGeometry call at the end adds the result of the whole
        ' selection.
        For itemIndex As Integer = 1 To inGroup.Count
            If IsSolidEntity(inGroup(itemIndex), solidEntity) Then
                Select Case solidEntity.Type
                    Case SolidEntityType.edtBody
                        'User probably selected the solid body box in the Groups flyout
                        Continue For


                    Case SolidEntityType.edtFace
                        SmashSolidFace(CType(solidEntity, SolidFace), geometries)
                        Continue For


                    Case SolidEntityType.edtLoop
                        SmashSolidLoop(CType(solidEntity, SolidLoop), geometries)
                        Continue For


                    Case SolidEntityType.edtEdge
                        SmashSolidEdge(CType(solidEntity, SolidEdge), geometries)
                        Continue For


                    Case SolidEntityType.edtVertex
                        SmashSolidVertex(CType(solidEntity, SolidVertex), geometries)
                        Continue For


                    ' Fins and any other entity types fall through here and add nothing.
                    Case Else
                        'Unknown solid entity type
                        Continue For


                End Select
            End If
        Next


        inGroup = Nothing
        Return ComGeometryUtilities.AddGeometry(DocumentManagerBase.ActiveDocument, geometries)


    End Function


    Overloads Public Shared Function TrySmashSolidEdge(
    ByVal solidEdge As SolidEdge,
    ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean


        returnGraphicObject = Nothing
        Dim returnValue As Boolean
        ' TryCast yields Nothing when the edge geometry is not a ComGeoBase. That case goes to the
        ' Else branch, which reports the raw object's type name instead of calling Add.
        Dim edgeGeometry As EspritGeometryBase.ComGeoBase = TryCast(solidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBase)
        If edgeGeometry IsNot Nothing Then
            Try
                returnGraphicObject = DocumentManager.ActiveGraphicsCollection.Add(edgeGeometry)
                returnValue = returnGraphicObject IsNot Nothing
            Catch ex As Exception
                OutputWindowUtilitiesActive.WriteTrace(
                System.Diagnostics.TraceLevel.Warning,
                StringUtilities.SafeFormat(ResourcesUtilities.GetString(My.Resources.ResourceManager, "SolidEntityUtilities_EdgeTypeNotSupported", My.Resources.Culture), EdgeTypeNotSupported, edgeGeometry.Type.ToString))
                'Suppress
            End Try
        Else
            OutputWindowUtilitiesActive.WriteTrace(
            System.Diagnostics.TraceLevel.Warning,
            StringUtilities.SafeFormat(ResourcesUtilities.GetString(My.Resources.ResourceManager, "SolidEntityUtilities_EdgeTypeNotSupported", My.Resources.Culture), EdgeTypeNotSupported, TypeName(solidEdge.EdgeGeometry)))
        End If
        Return returnValue


    End Function


    ''' <summary>
    ''' Collects the geometry of every loop on the face and adds it to the active document in a
    ''' single call.
    ''' </summary>
    Overloads Public Shared Function SmashSolidFace(ByVal solidFace As SolidFace) As IEnumerable(Of Esprit.IGraphicObject)
        Dim geometries As New List(Of EspritGeometryBase.ComGeoBase)


        Dim solidLoops As SolidLoops = solidFace.SolidLoops
        For itemIndex As Integer = 1 To solidLoops.Count
            SmashSolidLoop(solidLoops(itemIndex), geometries)
        Next


        solidLoops = Nothing
        Return ComGeometryUtilities.AddGeometry(DocumentManagerBase.ActiveDocument, geometries)


    End Function


    Overloads Public Shared Function SmashSolidLoop(ByVal solidLoop As SolidLoop) As IEnumerable(Of Esprit.IGraphicObject)
        Dim geometries As New List(Of EspritGeometryBase.ComGeoBase)


        Dim solidEdges As SolidEdges = solidLoop.SolidEdges
        For itemIndex As Integer = 1 To solidEdges.Count
            SmashSolidEdge(solidEdges(itemIndex), geometries)
        Next


        solidEdges = Nothing
        Return ComGeometryUtilities.AddGeometry(DocumentManagerBase.ActiveDocument, geometries)


    End Function


    Overloads Public Shared Function SmashSolidVertex(ByVal solidVertex As SolidVertex) As Esprit.Point
        Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry, DocumentManagerBase.ActiveDocument)
    End Function


    ''' <summary>
    ''' With createVirtual False this does the same as the one-argument overload.
    ''' </summary>
    Overloads Public Shared Function SmashSolidVertex(ByVal solidVertex As SolidVertex, ByVal createVirtual As Boolean) As Esprit.Point


        If createVirtual Then
            Return ComConversionUtilities.ConvertToVirtualPoint(solidVertex.Geometry, DocumentManagerBase.ActiveDocument)
        Else
            Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry, DocumentManagerBase.ActiveDocument)
        End If


    End Function


    Overloads Public Shared Function SolidEdgeExists(
    ByVal onSolidBody As ISolidBody,
    ByVal identity As Integer,
    Optional ByRef returnSolidEdge As SolidEdge = Nothing) As Boolean


        returnSolidEdge = Nothing
        Dim tag As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.edtEdge, identity)
        If tag > 0 Then
            returnSolidEdge = TryCast(GetSolidEntity(tag), SolidEdge)
        End If
        Return returnSolidEdge IsNot Nothing


    End Function


    Overloads Public Shared Function SolidEdgeExists(
    ByVal solidKey As String,
    ByVal identity As Integer,
    Optional ByRef returnSolidEdge As SolidEdge = Nothing) As Boolean


        returnSolidEdge = Nothing
        Dim tag As Integer = GetTagFromIdentity(solidKey, SolidEntityType.edtEdge, identity)
        If tag > 0 Then
            returnSolidEdge = TryCast(GetSolidEntity(tag), SolidEdge)
        End If
        Return returnSolidEdge IsNot Nothing


    End Function


    Overloads Public Shared Function SolidFaceExists(
    ByVal onSolidBody As ISolidBody,
    ByVal identity As Integer,
    Optional ByRef returnSolidFace As SolidFace = Nothing) As Boolean


        returnSolidFace = Nothing
        Dim tag As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.edtFace, identity)
        If tag > 0 Then
            returnSolidFace = TryCast(GetSolidEntity(tag), SolidFace)
        End If
        Return returnSolidFace IsNot Nothing


    End Function


    Overloads Public Shared Function SolidFaceExists(
    ByVal solidKey As String,
    ByVal identity As Integer,
    Optional ByRef returnSolidFace As SolidFace = Nothing) As Boolean


        returnSolidFace = Nothing
        Dim tag As Integer = GetTagFromIdentity(solidKey, SolidEntityType.edtFace, identity)
        If tag > 0 Then
            returnSolidFace = TryCast(GetSolidEntity(tag), SolidFace)
        End If
        Return returnSolidFace IsNot Nothing


    End Function


    Overloads Public Shared Function SolidFinExists(
    ByVal onSolidBody As ISolidBody,
    ByVal identity As Integer,
    Optional ByRef returnSolidFin As SolidFin = Nothing) As Boolean


        returnSolidFin = Nothing
        Dim tag As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.edtFin, identity)
        If tag > 0 Then
            returnSolidFin = TryCast(GetSolidEntity(tag), SolidFin)
        End If
        Return returnSolidFin IsNot Nothing


    End Function


    Overloads Public Shared Function SolidFinExists(
    ByVal solidKey As String,
    ByVal identity As Integer,
    Optional ByRef returnSolidFin As SolidFin = Nothing) As Boolean


        returnSolidFin = Nothing
        Dim tag As Integer = GetTagFromIdentity(solidKey, SolidEntityType.edtFin, identity)
        If tag > 0 Then
            returnSolidFin = TryCast(GetSolidEntity(tag), SolidFin)
        End If
        Return returnSolidFin IsNot Nothing


    End Function


    Overloads Public Shared Function SolidLoopExists(
    ByVal onSolidBody As ISolidBody,
    ByVal identity As Integer,
    Optional ByRef returnSolidLoop As SolidLoop = Nothing) As Boolean


        returnSolidLoop = Nothing
        Dim tag As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.edtLoop, identity)
        If tag > 0 Then
            returnSolidLoop = TryCast(GetSolidEntity(tag), SolidLoop)
        End If
        Return returnSolidLoop IsNot Nothing


    End Function


    Overloads Public Shared Function SolidLoopExists(
    ByVal solidKey As String,
    ByVal identity As Integer,
    Optional ByRef returnSolidLoop As SolidLoop = Nothing) As Boolean


        returnSolidLoop = Nothing
        Dim tag As Integer = GetTagFromIdentity(solidKey, SolidEntityType.edtLoop, identity)
        If tag > 0 Then
            returnSolidLoop = TryCast(GetSolidEntity(tag), SolidLoop)
        End If
        Return returnSolidLoop IsNot Nothing


    End Function


    Overloads Public Shared Function SolidVertexExists(
    ByVal onSolidBody As ISolidBody,
    ByVal identity As Integer,
    Optional ByRef returnSolidVertex As SolidVertex = Nothing) As Boolean


        returnSolidVertex = Nothing
        Dim tag As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.edtVertex, identity)
        If tag > 0 Then
            returnSolidVertex = TryCast(GetSolidEntity(tag), SolidVertex)
        End If
        Return returnSolidVertex IsNot Nothing


    End Function


    Overloads Public Shared Function SolidVertexExists(
    ByVal solidKey As String,
    ByVal identity As Integer,
    Optional ByRef returnSolidVertex As SolidVertex = Nothing) As Boolean


        returnSolidVertex = Nothing
        Dim tag As Integer = GetTagFromIdentity(solidKey, SolidEntityType.edtVertex, identity)
        If tag > 0 Then
            returnSolidVertex = TryCast(GetSolidEntity(tag), SolidVertex)
        End If
        Return returnSolidVertex IsNot Nothing


    End Function


End Class


Public Class FaceLimits


    Private _U As ParametricLimits
    Private _V As ParametricLimits
    ''' <summary>
    ''' The U and V limits are read once here. Later changes to the face are not reflected in this
    ''' object.
    ''' </summary>
    Public Sub New(ByVal solidFace As SolidFace)
        Dim uMin As Double
        Dim uMax As Double
        Dim vMin As Double
        Dim vMax As Double


        solidFace.FaceLimits(uMin, uMax, vMin, vMax)
        _U = New ParametricLimits(uMin, uMax)
        _V = New ParametricLimits(vMin, vMax)


    End Sub


    Public ReadOnly Property U As ParametricLimits


        Get
            Return _U
        End Get


    End Property


    Public ReadOnly Property V As ParametricLimits
        Get
            Return _V
        End Get
    End Property


End Class


Public Class ParametricLimits


    Private _RangeRaw As Double
    Private _Average As Double
    Private _MinRaw As Double
    Private _MaxRaw As Double


    Private _Min As Nullable(Of Double)
    Private _Max As Nullable(Of Double)
    Private _Range As Nullable(Of Double)
    Private _Extremities() As Double
    Private _ThirdPosts() As Double


    Public Function GetCoordinate(ByVal percent As Decimal) As Double


        ' Linear interpolation from MinRaw toward MaxRaw, e.g. min 2, max 10, percent 25 gives 2 +
        ' 8 * 0.25 = 4. Percent is not clamped, so 150 gives 14 and negative values fall below
        ' MinRaw.
        Return _MinRaw + _RangeRaw * CDbl(percent / 100)


    End Function


    Public Sub New(ByVal min As Double, ByVal max As Double)
        _MinRaw = min
        _MaxRaw = max
        ' Average and range are derived once here, e.g. min 2 and max 10 give average 6 and range
        ' 8. If min is greater than max the range is negative.
        _Average = (_MaxRaw + _MinRaw) / 2
        _RangeRaw = _MaxRaw - _MinRaw
    End Sub


    Friend ReadOnly Property Average As Double
        Get
            Return _Average
        End Get
    End Property


    Friend Property MinRaw As Double
        Get
            Return _MinRaw
        End Get
        Set(ByVal value As Double)
            ' Average and range are recalculated only when the value actually changes.
            If _MinRaw <> value Then
                _MinRaw = value
                _Average = (_MaxRaw + _MinRaw) / 2
                _RangeRaw = _MaxRaw - _MinRaw
            End If
        End Set
    End Property


    Friend Property MaxRaw As Double
        Get
            Return _MaxRaw
        End Get
        Set(ByVal value As Double)
            If _MaxRaw <> value Then
                _MaxRaw = value
                _Average = (_MaxRaw + _MinRaw) / 2
                _RangeRaw = _MaxRaw - _MinRaw
            End If
        End Set
    End Property


    Public ReadOnly Property Min As Nullable(Of Double)
        Get
            Return _Min
        End Get
    End Property


    Public ReadOnly Property Max As Nullable(Of Double)
        Get
            Return _Max
        End Get
    End Property


    Public ReadOnly Property Range As Nullable(Of Double)
        Get
            Return _Range
        End Get
    End Property


    Public ReadOnly Property Extremities As Double()
        Get
            If _Extremities Is Nothing Then
                _Extremities = New Double() _
                {_MinRaw,
                _MaxRaw}
            End If
            Return _Extremities
        End Get
    End Property


    Public ReadOnly Property ThirdPosts() As Double()
        Get
            If _ThirdPosts Is Nothing Then
                ' With MinRaw 0 and MaxRaw 9 the posts are 3, 4.5 and 6: the two third points with
                ' the midpoint between them. The array is built on first read and kept from then
                ' on.
                Dim third As Double = _RangeRaw / 3
                _ThirdPosts = New Double() _
                {_MinRaw + third,
                _Average,
                _MaxRaw - third}
            End If
            Return _ThirdPosts
        End Get
    End Property


End Class
