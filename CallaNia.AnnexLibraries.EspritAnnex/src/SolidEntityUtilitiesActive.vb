Imports EspritConstants
Imports EspritSolids
Imports CallaNia.AnnexLibraries.UtilityAnnex


''' <summary>
''' Every member here resolves the solid session, the group or the graphics collection from the
''' active document at the moment of the call, so results follow whichever document is active and
''' nothing is cached between calls.
''' </summary>
Public Class SolidEntityUtilitiesActive
    Inherits SolidEntityUtilities


    ''' <summary>
    ''' The solid session serves as the selection propagator, exposed through ISolidSelections.
    ''' </summary>
    Overloads Public Shared Function GetPropagator() As ISolidSelections
        ' This returns the same session object that GetSolidSession returns, typed only as the
        ' selections interface.
        Return DocumentManagerBase.ActiveDocument.SolidSession
    End Function


    ''' <summary>
    ''' Returns Nothing rather than throwing when the session has no entity for the tag.
    ''' </summary>
    Overloads Public Shared Function GetSolidEntity(ByVal tag As Integer) As SolidEntity
        Dim returnEntity As SolidEntity
        Try
            ' Getting the session is inside the Try too, so a failure to reach the active
            ' document's session also ends in Nothing.
            returnEntity = GetSolidSession().GetSolidEntity(tag)
        Catch ex As Exception
            returnEntity = Nothing
            'Suppress
        End Try
        Return returnEntity
    End Function


    ''' <summary>
    ''' The session is read from the active document on each call rather than kept, so switching
    ''' documents changes what later lookups see.
    ''' </summary>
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
                ' fromSolidBody is used as filled in by SolidExists through its second argument.
                ' The Catch sets -1 so a failed lookup cannot be taken for a real, positive tag.
                returnValue = fromSolidBody.TagFromIdentity(entityType, identity)
            Catch e As Exception
                returnValue = -1
            End Try
        End If
        Return returnValue


    End Function


    ''' <summary>
    ''' Each selected face, loop, edge or vertex is flattened into plain geometry, and the graphic
    ''' objects that AddGeometry creates are returned. A group with no solid entities still reaches
    ''' AddGeometry, with an empty list.
    ''' </summary>
    Overloads Public Shared Function SmashGroupedSolidSubElements() As IEnumerable(Of Esprit.IGraphicObject)
        Dim geometries As New List(Of EspritGeometryBase.ComGeoBase)


        Dim inGroup As Esprit.IGroup = DocumentManagerBase.ActiveDocument.Group
        ' solidEntity is declared once outside the loop. It is overwritten by IsSolidEntity on
        ' each item it accepts, and items it rejects are skipped.
        Dim solidEntity As SolidEntity = Nothing
        ' The group is indexed from 1. Every supported entity is broken down into the shared
        ' geometries list, so that one AddGeometry call at the end adds the result of the whole
        ' selection.
        For itemIndex As Integer = 1 To inGroup.Count
            ' Items for which IsSolidEntity gives False are not solid entities and add nothing to
            ' the geometries list.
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


        ' Only the local reference to the group is cleared. The geometries list already holds
        ' everything needed for the add.
        inGroup = Nothing
        Return ComGeometryUtilities.AddGeometry(DocumentManagerBase.ActiveDocument, geometries)


    End Function


    ''' <summary>
    ''' Adds one edge's geometry straight to the active graphics collection rather than going
    ''' through AddGeometry. It gives True only when Add returns an object. Unsupported geometry and
    ''' a throwing Add both log a warning and give False.
    ''' </summary>
    Overloads Public Shared Function TrySmashSolidEdge(
    ByVal solidEdge As SolidEdge,
    ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean


        ' Resetting first means every False path leaves the ByRef argument as Nothing, including a
        ' throwing Add, whose result is never assigned.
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
                ' Only the Add call is guarded, so edgeGeometry is known to be non-Nothing here
                ' and its Type can be named in the warning.
                OutputWindowUtilitiesActive.WriteTrace(
                System.Diagnostics.TraceLevel.Warning,
                StringUtilities.SafeFormat(ResourcesUtilities.GetString(My.Resources.ResourceManager, "SolidEntityUtilities_EdgeTypeNotSupported", My.Resources.Culture), EdgeTypeNotSupported, edgeGeometry.Type.ToString))
                'Suppress
            End Try
        Else
            ' edgeGeometry is Nothing in this branch, so the warning names the raw object through
            ' TypeName instead.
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
        ' Uses the list-filling SmashSolidLoop overload for each loop, so all loops reach
        ' AddGeometry together. A face with no loops produces an empty list.
        Dim geometries As New List(Of EspritGeometryBase.ComGeoBase)


        Dim solidLoops As SolidLoops = solidFace.SolidLoops
        ' The loops collection is indexed from 1 to Count.
        For itemIndex As Integer = 1 To solidLoops.Count
            SmashSolidLoop(solidLoops(itemIndex), geometries)
        Next


        solidLoops = Nothing
        Return ComGeometryUtilities.AddGeometry(DocumentManagerBase.ActiveDocument, geometries)


    End Function


    ''' <summary>
    ''' Each edge goes through the list-filling SmashSolidEdge overload, and the whole loop is added
    ''' in one AddGeometry call. That differs from TrySmashSolidEdge, which adds edges one at a
    ''' time.
    ''' </summary>
    Overloads Public Shared Function SmashSolidLoop(ByVal solidLoop As SolidLoop) As IEnumerable(Of Esprit.IGraphicObject)
        Dim geometries As New List(Of EspritGeometryBase.ComGeoBase)


        Dim solidEdges As SolidEdges = solidLoop.SolidEdges
        For itemIndex As Integer = 1 To solidEdges.Count
            SmashSolidEdge(solidEdges(itemIndex), geometries)
        Next


        solidEdges = Nothing
        Return ComGeometryUtilities.AddGeometry(DocumentManagerBase.ActiveDocument, geometries)


    End Function


    ''' <summary>
    ''' Converts the vertex's point geometry into a regular point in the active document.
    ''' </summary>
    Overloads Public Shared Function SmashSolidVertex(ByVal solidVertex As SolidVertex) As Esprit.Point
        Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry, DocumentManagerBase.ActiveDocument)
    End Function


    ''' <summary>
    ''' With createVirtual False this does the same as the one-argument overload.
    ''' </summary>
    Overloads Public Shared Function SmashSolidVertex(ByVal solidVertex As SolidVertex, ByVal createVirtual As Boolean) As Esprit.Point


        ' Only True switches to the virtual point conversion. False takes the same path as the
        ' one-argument overload.
        If createVirtual Then
            Return ComConversionUtilities.ConvertToVirtualPoint(solidVertex.Geometry, DocumentManagerBase.ActiveDocument)
        Else
            Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry, DocumentManagerBase.ActiveDocument)
        End If


    End Function


    ''' <summary>
    ''' The Exists functions all follow one pattern: identity to tag, tag to entity, then a type
    ''' check. A tag of 0 or less, for example 0 or -1 from the key-based lookup, gives False
    ''' without touching the session. This overload resolves the tag through the GetTagFromIdentity
    ''' that takes an ISolidBody.
    ''' </summary>
    Overloads Public Shared Function SolidEdgeExists(
    ByVal onSolidBody As ISolidBody,
    ByVal identity As Integer,
    Optional ByRef returnSolidEdge As SolidEdge = Nothing) As Boolean


        returnSolidEdge = Nothing
        Dim tag As Integer = GetTagFromIdentity(onSolidBody, SolidEntityType.edtEdge, identity)
        If tag > 0 Then
            ' GetSolidEntity gives Nothing on failure, and TryCast gives Nothing when the tag
            ' belongs to another entity type. Either way the function returns False and the ByRef
            ' argument stays Nothing.
            returnSolidEdge = TryCast(GetSolidEntity(tag), SolidEdge)
        End If
        Return returnSolidEdge IsNot Nothing


    End Function


    ''' <summary>
    ''' This overload names the solid by key, so a missing solid (tag 0) and a failed lookup (tag
    ''' -1) both return False here.
    ''' </summary>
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


    ''' <summary>
    ''' This has the same flow as SolidEdgeExists, with the tag looked up as a face and cast to
    ''' SolidFace.
    ''' </summary>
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


    ''' <summary>
    ''' Fins can be found here by identity. SmashGroupedSolidSubElements, however, ignores fins.
    ''' </summary>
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


    ''' <summary>
    ''' This has the same flow as SolidEdgeExists, with the tag looked up as a loop and cast to
    ''' SolidLoop.
    ''' </summary>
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


    ''' <summary>
    ''' This has the same flow as SolidEdgeExists, with the tag looked up as a vertex and cast to
    ''' SolidVertex.
    ''' </summary>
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
