' Looks up, classifies and analyses the entities of solid models held by EspritManager: bodies,
' faces, loops, edges, fins and vertices. Lookups turn a body identity or a solid key plus an
' entity identity into a tag, and then resolve the tag through the shared SolidSession; failures
' come back as Nothing, -1 or False rather than as exceptions. Topology helpers walk face to loop
' to edge to vertex, mostly through LINQ over one-based COM collections converted by the ToList
' overloads. The Smash methods gather edge and vertex geometry into a schedule and hand it to
' ComGeometryUtilities.AddGeometry in a single call.
Imports System.Linq
Imports System.Diagnostics

Imports Microsoft.VisualBasic

Imports CallaNia.AnnexLibraries.EspritAnnexCommands
Imports CallaNia.AnnexLibraries.MathAnnex
Imports CallaNia.AnnexLibraries.UtilityAnnex


Partial Public Class SolidEntityUtilities
	''' <summary>
	''' Composite format with one placeholder for a geometry type name; TrySmashSolidEdge falls back
	''' to it when no localized resource string is found.
	''' </summary>
	Protected Const EdgeTypeNotSupported As String = "Warning: Edge type not supported: {0}"
	
	''' <summary>
	''' Callback that fills a minimum and a maximum point measured in the frame of the given matrix;
	''' GetBoundingBox supplies both points as fresh ComPointClass instances passed ByRef.
	''' </summary>
	Public Delegate Sub BoxDelegate(matrix As EspritGeometryBase.IComMatrix, ByRef minPoint As EspritGeometryBase.IComPoint, ByRef maxPoint As EspritGeometryBase.IComPoint)

	''' <summary>
	''' Resolves a tag through the shared solid session; any exception, such as an unknown tag, is
	''' swallowed and reported as Nothing, so callers test for Nothing instead of catching.
	''' </summary>
	Public Shared Function GetSolidEntity(tag As Integer) As EspritSolids.SolidEntity
		Try
			Return GetSolidSession().GetSolidEntity(tag)
		Catch ex As Exception
			Return Nothing
		End Try
	End Function
	
	Public Shared Function GetSolidSession() As EspritSolids.SolidSession
		Return EspritManager.SolidSession
	End Function
	
	''' <summary>
	''' Maps an entity identity on a body to its tag; -1 is returned when the lookup throws, and
	''' callers such as the SolidXExists methods treat any value not above zero as not found.
	''' </summary>
	Public Shared Function GetTagFromIdentity(solidBody As EspritSolids.ISolidBody, entityType As EspritSolids.SolidEntityType, identity As Integer) As Integer
		Try
			Return solidBody.TagFromIdentity(entityType, identity)
		Catch ex As Exception
			Return - 1
		End Try
	End Function
	
	''' <summary>
	''' Same lookup by solid key; when GraphicsCollectionUtilities.SolidExists finds no body, the If
	''' is skipped and the function falls through to the Integer default of 0, which callers also
	''' read as not found.
	''' </summary>
	Public Shared Function GetTagFromIdentity(solidKey As String, entityType As EspritSolids.SolidEntityType, identity As Integer) As Integer
		Dim solidBody As EspritSolids.SolidBody = Nothing
		
		If GraphicsCollectionUtilities.SolidExists(solidKey, solidBody)
			Try
				Return solidBody.TagFromIdentity(entityType, identity)
			Catch ex As Exception
				Return - 1
			End Try
		End If
		
	End Function
	
	''' <summary>
	''' Identities are taken as valid only above zero; if reading Identity throws, returnIdentity
	''' keeps whatever value the caller passed in and the test is made on that value.
	''' </summary>
	Public Shared Function HasIdentity(solidEntity As EspritSolids.ISolidEntity, Optional ByRef returnIdentity As Integer = 0) As Boolean
		Try
			returnIdentity = solidEntity.Identity
		Catch ex As Exception
			
		End Try
		Return returnIdentity > 0
	End Function
	
	''' <summary>
	''' Accepts either a solid sub-entity, resolved through its parent body, or an Esprit.Solid,
	''' whose SolidBody is returned directly; any other object gives False with returnSolidBody set
	''' to Nothing.
	''' </summary>
	Public Shared Function HasSolidBody(testObject As Object, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
		returnSolidBody = Nothing
		Dim solidEntity As EspritSolids.SolidEntity = Nothing
		Dim solidObject As Esprit.Solid = Nothing
		
		If IsSolidEntity(testObject, solidEntity)
			Return HasSolidBodyParent(solidEntity, returnSolidBody)
		ElseIf IsSolid(testObject, solidObject)
			returnSolidBody = solidObject.SolidBody
			Return True
		End If
		
		Return False
	End Function
	
	''' <summary>
	''' Only edges, faces, fins, loops and vertices are mapped to a parent body; any other entity
	''' type, including a body itself, leaves returnSolidBody as Nothing and yields False.
	''' </summary>
	Public Shared Function HasSolidBodyParent(solidEntity As EspritSolids.ISolidEntity, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
		returnSolidBody = Nothing
		
		Select Case solidEntity.Type
			Case EspritSolids.SolidEntityType.igSolidEdge
				returnSolidBody = CType(solidEntity, EspritSolids.ISolidEdge).SolidBody
			Case EspritSolids.SolidEntityType.igSolidFace
				returnSolidBody = CType(solidEntity, EspritSolids.ISolidFace).SolidBody
			Case EspritSolids.SolidEntityType.igSolidFin
				returnSolidBody = CType(solidEntity, EspritSolids.ISolidFin).SolidBody
			Case EspritSolids.SolidEntityType.igSolidLoop
				returnSolidBody = CType(solidEntity, EspritSolids.ISolidLoop).SolidBody
			Case EspritSolids.SolidEntityType.igSolidVertex
				returnSolidBody = CType(solidEntity, EspritSolids.ISolidVertex).SolidBody
		End Select
		
		Return returnSolidBody Is Nothing = False
	End Function
	
	''' <summary>
	''' Each Is* test is a TryCast, so it never throws on a wrong type; the cast result goes out
	''' through the optional ByRef parameter and is Nothing whenever the test is False.
	''' </summary>
	Public Shared Function IsSolid(testObject As Object, Optional ByRef returnSolid As Esprit.Solid = Nothing) As Boolean
		returnSolid = TryCast(testObject, Esprit.Solid)
		Return returnSolid Is Nothing = False
	End Function
	
	Public Shared Function IsSolidBody(testObject As Object, Optional ByRef returnSolidBody As EspritSolids.SolidBody = Nothing) As Boolean
		returnSolidBody = TryCast(testObject, EspritSolids.SolidBody)
		Return returnSolidBody Is Nothing = False
	End Function
	
	Public Shared Function IsSolidEntity(testObject As Object, Optional ByRef returnSolidEntity As EspritSolids.SolidEntity = Nothing) As Boolean
		returnSolidEntity = TryCast(testObject, EspritSolids.SolidEntity)
		Return returnSolidEntity Is Nothing = False
	End Function
	
	''' <summary>
	''' When testObject is not a SolidEntity the If is skipped and the function returns the Boolean
	''' default, False; returnSolidEntity is still set by the cast, so it can be non-Nothing even
	''' when the type does not match.
	''' </summary>
	Public Shared Function IsSolidEntityOfType(testObject As Object, matchingType As EspritSolids.SolidEntityType, Optional ByRef returnSolidEntity As EspritSolids.SolidEntity = Nothing) As Boolean
		returnSolidEntity = TryCast(testObject, EspritSolids.SolidEntity)
		
		If returnSolidEntity Is Nothing = False
			Return returnSolidEntity.Type = matchingType
		End If
	End Function
	
	Public Shared Function IsSolidEdge(testObject As Object, Optional ByRef returnSolidEdge As EspritSolids.SolidEdge = Nothing) As Boolean
		returnSolidEdge = TryCast(testObject, EspritSolids.SolidEdge)
		Return returnSolidEdge Is Nothing = False
	End Function
	
	Public Shared Function IsSolidFace(testObject As Object, Optional ByRef returnSolidFace As EspritSolids.SolidFace = Nothing) As Boolean
		returnSolidFace = TryCast(testObject, EspritSolids.SolidFace)
		Return returnSolidFace Is Nothing = False
	End Function
	
	Public Shared Function IsSolidLoop(testObject As Object, Optional ByRef returnSolidLoop As EspritSolids.SolidLoop = Nothing) As Boolean
		returnSolidLoop = TryCast(testObject, EspritSolids.SolidLoop)
		Return returnSolidLoop Is Nothing = False
	End Function
	
	Public Shared Function IsSolidVertex(testObject As Object, Optional ByRef returnSolidVertex As EspritSolids.SolidVertex = Nothing) As Boolean
		returnSolidVertex = TryCast(testObject, EspritSolids.SolidVertex)
		Return returnSolidVertex Is Nothing = False
	End Function
	
	''' <summary>
	''' Convenience overloads that pass Nothing for whichever output the caller does not need.
	''' </summary>
	Public Shared Function SolidBodyExists(identity As Integer, ByRef returnSolidBody As EspritSolids.SolidBody) As Boolean
		Return SolidBodyExists(identity, returnSolidBody, Nothing)
	End Function
	
	Public Shared Function SolidBodyExists(identity As Integer, Optional ByRef returnSolid As Esprit.Solid = Nothing) As Boolean
		Return SolidBodyExists(identity, Nothing, returnSolid)
	End Function
	
	''' <summary>
	''' Linear scan of every solid in the active document; the first solid whose body identity
	''' matches wins, so duplicate identities resolve to the earliest solid in the collection.
	''' </summary>
	Public Shared Function SolidBodyExists(identity As Integer, ByRef returnSolidBody As EspritSolids.SolidBody, ByRef returnSolid As Esprit.Solid) As Boolean
		' The ByRef parameter returnSolid is itself the loop variable, so on a match both outputs
		' already hold the matching solid and its body.
		For Each returnSolid In CType(EspritManager.Document, Esprit.IDualDocument).Solids
			returnSolidBody = returnSolid.SolidBody
			
			If returnSolidBody.Identity = identity Then
				Return True
			End If
		Next
		
		' Both outputs are cleared on a miss, because the loop leaves them pointing at the last
		' solid scanned.
		returnSolidBody = Nothing
		returnSolid = Nothing
		Return False
	End Function
	
	''' <summary>
	''' A tag of -1 from a failed lookup and a tag of 0 both fail the "greater than zero" test, so
	''' either one reports that the entity does not exist.
	''' </summary>
	Public Shared Function SolidEntityExists(onSolidBody As EspritSolids.ISolidBody, entityType As EspritSolids.SolidEntityType, identity As Integer, Optional ByRef returnTagValue As Integer = 0) As Boolean
		returnTagValue = GetTagFromIdentity(onSolidBody, entityType, identity)
		Return returnTagValue > 0
	End Function
	

	''' <summary>
	''' Materializes the loop's edges on every call, so repeated use inside nested loops re-reads
	''' the COM collection each time.
	''' </summary>
	Public Shared Function Contains(solidLoop As EspritSolids.ISolidLoop, solidEdge As EspritSolids.SolidEdge) As Boolean
		Return ToList(solidLoop.SolidEdges).Contains(solidEdge)
	End Function
	
	''' <summary>
	''' Returns Nothing, not an empty sequence, when the decoder yields Nothing; decoded items that
	''' are not of type T are dropped without notice by OfType.
	''' </summary>
	Public Shared Function Decode(Of T As EspritSolids.ISolidEntity)(encodedElements As String) As IEnumerable(Of T)
		Dim items As Object() = GraphicObjectUtilities.Decode(encodedElements)
		
		If items Is Nothing Then
			Return Nothing
		Else
			Return items.OfType(Of T)()
		End If
	End Function

	''' <summary>
	''' Gathers the distinct loops of all given faces, collects the faces adjacent to those loops,
	''' and removes the input faces, leaving only neighbours outside the set; the query is deferred
	''' and re-runs against COM each time it is enumerated.
	''' </summary>
	Public Shared Function GetAdjacentFaces(faces As IEnumerable(Of EspritSolids.SolidFace)) As IEnumerable(Of EspritSolids.SolidFace)
		Return faces.SelectMany(Function(face) CType(face, EspritSolids.ISolidFace).SolidLoops.Cast(Of EspritSolids.SolidLoop)()).Distinct().SelectMany(Function(item) CType(item, EspritSolids.ISolidLoop).AdjacentSolidFaces().Cast(Of EspritSolids.SolidFace)()).Distinct().Except(faces)
	End Function
	
	''' <summary>
	''' Single-face form; unlike the set overload it does not apply Except, so the result is
	''' whatever the loops report as adjacent, de-duplicated.
	''' </summary>
	Public Shared Function GetAdjacentFaces(solidFace As EspritSolids.SolidFace) As IEnumerable(Of EspritSolids.SolidFace)
		Return CType(solidFace, EspritSolids.ISolidFace).SolidLoops.Cast(Of EspritSolids.SolidLoop)().SelectMany(Function(item) CType(item, EspritSolids.ISolidLoop).AdjacentSolidFaces().Cast(Of EspritSolids.SolidFace)()).Distinct()
	End Function
	
	Public Shared Function GetAdjacentFaces(solidLoop As EspritSolids.ISolidLoop, ParamArray solidFaces As EspritSolids.SolidFace()) As IEnumerable(Of EspritSolids.SolidFace)
		Return GetAdjacentFaces(solidFaces, solidLoop)
	End Function
	
	''' <summary>
	''' Keeps only those of the given faces that the loop reports as adjacent; GetCommonLoops counts
	''' this result to decide whether a loop qualifies.
	''' </summary>
	Public Shared Function GetAdjacentFaces(solidFaces As IEnumerable(Of EspritSolids.SolidFace), solidLoop As EspritSolids.ISolidLoop) As IEnumerable(Of EspritSolids.SolidFace)
		Dim adjacentFaces As List(Of EspritSolids.SolidFace) = ToList(solidLoop.AdjacentSolidFaces())
		Return solidFaces.Intersect(adjacentFaces)
	End Function
	
	''' <summary>
	''' The face, loop and surface overloads reduce their input to a list of faces or edges and
	''' delegate to the overload that takes that list.
	''' </summary>
	Public Shared Function GetBoundingBox(solidFaces As EspritSolids.ISolidFaces, matrix As EspritGeometryBase.IComMatrix) As EspritGeometryBase.IComPoint()
		Return GetBoundingBox(ToList(solidFaces), matrix)
	End Function
	
	Public Shared Function GetBoundingBox(solidLoop As EspritSolids.ISolidLoop, matrix As EspritGeometryBase.IComMatrix) As EspritGeometryBase.IComPoint()
		Return GetBoundingBox(ToList(solidLoop.SolidEdges), matrix)
	End Function
	
	Public Shared Function GetBoundingBox(solidSurface As EspritSolids.ISolidSurface, matrix As EspritGeometryBase.IComMatrix) As EspritGeometryBase.IComPoint()
		Return GetBoundingBox(solidSurface.SolidFaces, matrix)
	End Function
	
	''' <summary>
	''' Uses ComGeometryUtilities.ComXYZMatrix as the frame when the caller supplies none.
	''' </summary>
	Public Shared Function GetBoundingBox(boxMethod As BoxDelegate) As EspritGeometryBase.IComPoint()
		Return GetBoundingBox(boxMethod, ComGeometryUtilities.ComXYZMatrix)
	End Function
	
	''' <summary>
	''' Returns a two-element array with the minimum point at index 0 and the maximum at index 1,
	''' exactly as the callback leaves them.
	''' </summary>
	Public Shared Function GetBoundingBox(boxMethod As BoxDelegate, matrix As EspritGeometryBase.IComMatrix) As EspritGeometryBase.IComPoint()
		Dim boundingBox As EspritGeometryBase.IComPoint() = {New EspritGeometry.ComPointClass(), New EspritGeometry.ComPointClass()}
		
		' The array elements are passed ByRef, so the callback may fill the supplied points or
		' replace them; either way the array holds its final values.
		boxMethod(matrix, boundingBox(0), boundingBox(1))
		
		Return boundingBox
	End Function
	
	''' <summary>
	''' Groups face tags by display colour, keeping faces in collection order within each group; for
	''' example faces tagged 11 (red), 12 (blue) and 13 (red) give red → [11, 13] and blue → [12].
	''' </summary>
	Public Shared Function GetColorPalette(solidFaces As EspritSolids.ISolidFaces) As Dictionary(Of System.Drawing.Color, List(Of Integer))
		Dim colorPalette As New Dictionary(Of System.Drawing.Color, List(Of Integer))
		Dim keyColor As System.Drawing.Color
		Dim solidFace As EspritSolids.SolidFace
		Dim surfaceTags As List(Of Integer)
		
		' The face collection is COM-style and one-based, hence the loop from 1 to Count.
		For solidFaceIndex as Integer = 1 To solidFaces.Count
			solidFace = solidFaces(solidFaceIndex)
			
			' The face colour is stored as an OLE colour value; FromOle turns it into a
			' System.Drawing.Color so equal colours share a dictionary key.
			keyColor = System.Drawing.ColorTranslator.FromOle(CInt(CType(solidFace, EspritSolids.ISolidFace).Color))
			surfaceTags = Nothing
			
			' TryGetValue either yields the existing list for this colour or leaves surfaceTags as
			' Nothing, in which case a new list is created and registered before the tag is added.
			If colorPalette.TryGetValue(keyColor, surfaceTags) = False
				surfaceTags = New List(Of Integer)()
				
				colorPalette.Add(keyColor, surfaceTags)
			End If
			
			surfaceTags.Add(CType(solidFace, EspritSolids.ISolidFace).Tag)
		Next

		Return colorPalette
	End Function
	
	''' <summary>
	''' Collects every loop of every face, so an edge shared by two of the faces, which appears in a
	''' loop of each, is found by the loop overload; at least two faces are required.
	''' </summary>
	Public Shared Function GetCommonEdges(solidFaces As IEnumerable(Of EspritSolids.SolidFace)) As List(Of EspritSolids.SolidEdge)
		If IsNullOrTooFew(solidFaces, 2) = True
			Throw New ArgumentException("The set must contain at least two faces.", "solidFaces")
		End If
		
		Dim loops As New List(Of EspritSolids.SolidLoop)
		
		solidFaces.ToList().ForEach(Sub(item)
										loops.AddRange(CType(item, EspritSolids.ISolidFace).SolidLoops.Cast(Of EspritSolids.SolidLoop)())
									End Sub)
		
		Return GetCommonEdges(loops)
	End Function
	
	''' <summary>
	''' An edge is common when it appears in at least two of the given loops; loops are compared
	''' pairwise, and with n loops there are n(n-1)/2 intersections, for example 4 loops give 6.
	''' </summary>
	Public Shared Function GetCommonEdges(solidLoops As IEnumerable(Of EspritSolids.SolidLoop)) As List(Of EspritSolids.SolidEdge)
		If IsNullOrTooFew(solidLoops, 2) = True
			Throw New ArgumentException("The set must contain at least two loops.", "solidLoops")
		End If
		
		Dim commonEdges As New List(Of EspritSolids.SolidEdge)
           Dim solidEdgeLists As New List(Of List(Of EspritSolids.SolidEdge))
		
		solidLoops.ToList().ForEach(Sub(solidLoop)
										solidEdgeLists.Add(ToList(CType(solidLoop, EspritSolids.ISolidLoop).SolidEdges))
									End Sub)
		
		' The outer index stops at Count - 2 and the inner starts one past it, so each unordered
		' pair is compared exactly once and no loop is compared with itself.
		For startIndex As Integer = 0 To solidEdgeLists.Count - 2
			For currentIndex As Integer = startIndex + 1 To solidEdgeLists.Count - 1
				Dim commonNonRepeatingEdges = solidEdgeLists(startIndex).Intersect(solidEdgeLists(currentIndex))
					
				commonEdges.AddRange(commonNonRepeatingEdges)
			Next
		Next
		
		' An edge shared by three or more loops is added once per matching pair, so the final
		' Distinct reduces it to one entry.
		commonEdges = commonEdges.Distinct().ToList()
		
		Return commonEdges
	End Function
	
	''' <summary>
	''' Faces meeting at a vertex, found by taking every face on every edge that touches the vertex;
	''' faces reached through several edges appear once after Distinct.
	''' </summary>
	Public Shared Function GetCommonFaces(solidVertex As EspritSolids.ISolidVertex) As List(Of EspritSolids.SolidFace)
		Dim commonFaces As New List(Of EspritSolids.SolidFace)		
           ToList(CType(solidVertex, EspritSolids.ISolidVertex).SolidEdges).ForEach(Sub(item) commonFaces.AddRange(CType(item, EspritSolids.ISolidEdge).SolidFaces.Cast(Of EspritSolids.SolidFace)()))	
		Return commonFaces.Distinct().ToList()
	End Function
	
	''' <summary>
	''' For a pair of faces, a loop qualifies when exactly one of the two faces is adjacent to it.
	''' </summary>
	Public Shared Function GetCommonLoops(solidFace1 As EspritSolids.SolidFace, solidFace2 As EspritSolids.SolidFace) As List(Of EspritSolids.SolidLoop)
		Return GetCommonLoops({solidFace1, solidFace2}, 1)
	End Function
	
	''' <summary>
	''' Scans every loop of every given face and keeps a loop when the number of given faces
	''' adjacent to it equals targetNumberOfAdjacentFaces, which defaults to 2; at least two faces
	''' are required.
	''' </summary>
	Public Shared Function GetCommonLoops(solidFaces As IEnumerable(Of EspritSolids.SolidFace), Optional targetNumberOfAdjacentFaces As Integer = 2) As List(Of EspritSolids.SolidLoop)
		If IsNullOrTooFew(solidFaces, 2) = True
			Throw New ArgumentException("The set must contain at least two faces.", "solidFaces")
		End If
		
		Dim commonLoops As New List(Of EspritSolids.SolidLoop)()
		
		For Each solidFace As EspritSolids.SolidFace In solidFaces
			With CType(solidFace, EspritSolids.ISolidFace).SolidLoops
				For loopIndex As Integer = 1 To .Count
					Dim solidLoop As EspritSolids.SolidLoop = .Item(loopIndex)
					
					' GetAdjacentFaces intersects the whole input set with the loop's adjacent
					' faces, so the count ranges from 0 to the number of distinct input faces.
					If GetAdjacentFaces(solidFaces, CType(solidLoop, EspritSolids.ISolidLoop)).Count() = targetNumberOfAdjacentFaces
						commonLoops.Add(solidLoop)
					End If
				Next
			End With
		Next
		
		Return commonLoops
	End Function
	
	''' <summary>
	''' Returns those end points of the first edge that are also an end point of every other edge;
	''' for example edges A→B and B→C give [B], while A→B and C→D give an empty list.
	''' </summary>
	Public Shared Function GetCommonVertices(solidEdges As IEnumerable(Of EspritSolids.SolidEdge)) As List(Of EspritGeometryBase.IComPoint)
		If IsNullOrEmpty(solidEdges) = True
			Throw New ArgumentException("The set must contain at least one SolidEdge.", "solidEdges")
		End If
		
		' The first edge seeds the candidates with its two extremity points; each later edge can
		' only remove candidates, never add them.
		Dim commonVertices As List(Of EspritGeometryBase.IComPoint) = ComGeometryUtilities.GetExtremityPoints(CType(CType(solidEdges.ElementAtOrDefault(0), EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometryBase.ComGeoBounded)).ToList()
		
		With commonVertices
			For solidEdgeIndex As Integer = 1 To solidEdges.Count() - 1
				Dim extremityValues As EspritGeometryBase.IComPoint() = ComGeometryUtilities.GetExtremityPoints(CType(CType(solidEdges.ElementAtOrDefault(solidEdgeIndex), EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometryBase.ComGeoBounded))
					
				' Iterates backwards so that RemoveAt does not shift the indices of candidates
				' still to be checked.
				For pointIndex As Integer = .Count - 1 To 0 Step -1
					Dim vertex As EspritGeometryBase.IComPoint = commonVertices(pointIndex)
						
					' A candidate survives only if it coincides with either end of the current
					' edge, as judged by IsSame.
					If vertex.IsSame(extremityValues(0)) = False AndAlso vertex.IsSame(extremityValues(1)) = False
						.RemoveAt(pointIndex)
						
						' Returns at once when no candidate remains, since further edges cannot
						' restore one.
						If .Any() = False
							Return commonVertices
						End If
					End If
				Next
			Next
		End With
		
		Return commonVertices
	End Function
	
	''' <summary>
	''' Same intersection as the overload above, and also reports through returnExtremityValues, per
	''' edge, which ends touch the surviving vertices: 1 for the first end, 2 for the second, 3 for
	''' both.
	''' </summary>
	Public Shared Function GetCommonVertices(solidEdges As IEnumerable(Of EspritSolids.SolidEdge), ByRef returnExtremityValues As List(Of Integer)) As List(Of EspritGeometryBase.IComPoint)
		If IsNullOrEmpty(solidEdges) = True
			Throw New ArgumentException("The set must contain at least one SolidEdge.", "solidEdges")
		End If
		
		Dim commonVertices As List(Of EspritGeometryBase.IComPoint) = ComGeometryUtilities.GetExtremityPoints(CType(CType(solidEdges.ElementAtOrDefault(0), EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometryBase.ComGeoBounded)).ToList()
		
		' Entry 0 starts at 3 because both ends of the first edge are candidates at the outset;
		' each later edge gets its entry when it is reached.
		returnExtremityValues = New List(Of Integer) From { 3 }
		
		With commonVertices
			For edgeIndex As Integer = 1 To solidEdges.Count() - 1
				Dim edgeExtremities As EspritGeometryBase.IComPoint() = ComGeometryUtilities.GetExtremityPoints(CType(CType(solidEdges.ElementAtOrDefault(edgeIndex), EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometryBase.ComGeoBounded))
				
				' Initialize next record in the list of return values.
				returnExtremityValues.Add(0)
				
				' Example: edge 0 runs P→Q and edge 1 runs Q→R, so values start at [3, 0]; Q
				' matches edge 1's first end, giving [3, 1]; P matches neither end, is removed,
				' and edge 0 loses 1, giving the result [Q] with values [2, 1].
				For commonVertexIndex As Integer = .Count - 1 To 0 Step -1
					Dim commonVertex As EspritGeometryBase.IComPoint = commonVertices.Item(commonVertexIndex)
						
					If commonVertex.IsSame(edgeExtremities(0)) Then
						' Because ElseIf checks the first end first, a candidate that matches both
						' ends of a closed edge counts only as its first end.
						returnExtremityValues(edgeIndex) += 1
					ElseIf commonVertex.IsSame(edgeExtremities(1)) Then
						returnExtremityValues(edgeIndex) += 2
					Else
						.RemoveAt(commonVertexIndex)
						
						' On this early return, returnExtremityValues has entries only up to the
						' current edge, so it can be shorter than the edge list.
						If .Any() = False Then
							Return commonVertices
						End If
						
						' Having removed a vertex from the list, adjust the
						' extremity values recorded for the preceding edges
						' by the end of each edge that matched the removed
						' vertex.
						For adjustmentIndex As Integer = edgeIndex - 1 To 0 Step -1
							' A removed vertex weighs 1 when it matched the first end of that
							' edge and 2 when it matched the second, as recorded above.
							Dim adjustmentExtremities As EspritGeometryBase.IComPoint() = ComGeometryUtilities.GetExtremityPoints(CType(CType(solidEdges.ElementAtOrDefault(adjustmentIndex), EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometryBase.ComGeoBounded))
							
							If commonVertex.IsSame(adjustmentExtremities(0)) Then
								returnExtremityValues(adjustmentIndex) -= 1
							ElseIf commonVertex.IsSame(adjustmentExtremities(1)) Then
								returnExtremityValues(adjustmentIndex) -= 2
							End If
						Next
					End If
				Next
			Next
		End With
		
		Return commonVertices
	End Function

	''' <summary>
	''' Face and loop overloads first reduce their input to the edges shared by at least two
	''' members, return those edges through returnCommonEdges, and then intersect their end points;
	''' the Common Edges step still requires at least two items.
	''' </summary>
	Public Shared Function GetCommonVertices(solidFaces As IEnumerable(Of EspritSolids.SolidFace), Optional ByRef returnCommonEdges As List(Of EspritSolids.SolidEdge) = Nothing) As List(Of EspritGeometryBase.IComPoint)
		If IsNullOrEmpty(solidFaces) = True
			Throw New ArgumentException("The set must contain at least one SolidFace.", "solidFaces")
		End If
		
		returnCommonEdges = GetCommonEdges(solidFaces)
		Return GetCommonVertices(returnCommonEdges)
	End Function
	
	Public Shared Function GetCommonVertices(solidFaces As IEnumerable(Of EspritSolids.SolidFace), ByRef returnCommonEdges As List(Of EspritSolids.SolidEdge), ByRef returnExtremityValues As List(Of Integer)) As List(Of EspritGeometryBase.IComPoint)
		If IsNullOrEmpty(solidFaces) = True
			Throw New ArgumentException("The set must contain at least one SolidFace.", "solidFaces")
		End If

		returnCommonEdges = GetCommonEdges(solidFaces)
		Return GetCommonVertices(returnCommonEdges, returnExtremityValues)
	End Function
	
	Public Shared Function GetCommonVertices(solidLoops As IEnumerable(Of EspritSolids.SolidLoop), Optional ByRef returnCommonEdges As List(Of EspritSolids.SolidEdge) = Nothing) As List(Of EspritGeometryBase.IComPoint)
		If IsNullOrEmpty(solidLoops) = True
			Throw New ArgumentException("The set must contain at least one SolidLoop.", "solidLoops")
		End If
		
		returnCommonEdges = GetCommonEdges(solidLoops)
		Return GetCommonVertices(returnCommonEdges)
	End Function
	
	Public Shared Function GetCommonVertices(solidLoops As IEnumerable(Of EspritSolids.SolidLoop), ByRef returnCommonEdges As List(Of EspritSolids.SolidEdge), ByRef returnExtremityValues As List(Of Integer)) As List(Of EspritGeometryBase.IComPoint)
		If IsNullOrEmpty(solidLoops) = True
			Throw New ArgumentException("The set must contain at least one SolidLoop.", "solidLoops")
		End If

		returnCommonEdges = GetCommonEdges(solidLoops)
		Return GetCommonVertices(returnCommonEdges, returnExtremityValues)
	End Function

	''' <summary>
	''' Edges of a whole body, reached through its loops; Distinct is needed because an edge
	''' bordering two faces appears in a loop of each.
	''' </summary>
	Public Shared Function GetEdges(solidBody As EspritSolids.ISolidBody) As IEnumerable(Of EspritSolids.SolidEdge)
		Return solidBody.SolidLoops.Cast(Of EspritSolids.SolidLoop)().SelectMany(Function(item) CType(item, EspritSolids.ISolidLoop).SolidEdges.Cast(Of EspritSolids.SolidEdge)()).Distinct()
	End Function
	
	''' <summary>
	''' Edges of one face, in loop order and not de-duplicated, so an edge used twice by the face's
	''' loops is returned twice.
	''' </summary>
	Public Shared Function GetEdges(solidFace As EspritSolids.ISolidFace) As IEnumerable(Of EspritSolids.SolidEdge)
		Return solidFace.SolidLoops.Cast(Of EspritSolids.SolidLoop)().SelectMany(Function(item) CType(item, EspritSolids.ISolidLoop).SolidEdges.Cast(Of EspritSolids.SolidEdge)())
	End Function
	
	''' <summary>
	''' Filters the body's faces by the type of their underlying surface, for example
	''' SolidSurfaceType.igPlaneSrfType for planar faces.
	''' </summary>
	Public Shared Function GetFacesByType(solidBody As EspritSolids.ISolidBody, surfaceType As EspritSolids.SolidSurfaceType) As List(Of EspritSolids.SolidFace)
		Return ToList(solidBody.SolidFaces).FindAll(Function(item) CType(item, EspritSolids.ISolidFace).SolidSurface.SurfaceType = surfaceType)
	End Function
	
	''' <summary>
	''' Faces around a vertex, found through the edges that meet at it; the result is a deferred
	''' Distinct over a list already built.
	''' </summary>
	Public Shared Function GetFacesContaining(solidVertex As EspritSolids.SolidVertex) As IEnumerable(Of EspritSolids.SolidFace)
		Dim commonFaces As New List(Of EspritSolids.SolidFace)()
		ToList(CType(solidVertex, EspritSolids.ISolidVertex).SolidEdges).ForEach(Sub(solidEdge)
																					 commonFaces.AddRange(CType(solidEdge, EspritSolids.ISolidEdge).SolidFaces.Cast(Of EspritSolids.SolidFace)())
																				 End Sub)
		Return commonFaces.Distinct()
	End Function

	''' <summary>
	''' Also reports the loops that use any edge at the vertex, so callers get faces and loops from
	''' a single pass over the vertex's edges.
	''' </summary>
	Public Shared Function GetFacesContaining(solidVertex As EspritSolids.SolidVertex, ByRef returnLoopsContaining As IEnumerable(Of EspritSolids.SolidLoop)) As IEnumerable(Of EspritSolids.SolidFace)
		Dim commonFaces As New List(Of EspritSolids.SolidFace)()
		Dim commonLoops As New List(Of EspritSolids.SolidLoop)()
		
		For Each solidEdge As EspritSolids.SolidEdge In CType(solidVertex, EspritSolids.ISolidVertex).SolidEdges.Cast(Of EspritSolids.SolidEdge)()
			commonFaces.AddRange(CType(solidEdge, EspritSolids.ISolidEdge).SolidFaces.Cast(Of EspritSolids.SolidFace)())
			commonLoops.AddRange(GetLoopsContaining(solidEdge))
		Next
		
		returnLoopsContaining = commonLoops.Distinct()
		Return commonFaces.Distinct()
	End Function
	
	''' <summary>
	''' Checks each face on the edge and keeps those loops of the face whose edge collection
	''' contains the edge, which is normally one loop per bordering face.
	''' </summary>
	Public Shared Function GetLoopsContaining(solidEdge As EspritSolids.SolidEdge) As List(Of EspritSolids.SolidLoop)
		Dim commonLoops As New List(Of EspritSolids.SolidLoop)()
		Dim solidFaces As IEnumerable(Of EspritSolids.SolidFace) = CType(solidEdge, EspritSolids.ISolidEdge).SolidFaces.Cast(Of EspritSolids.SolidFace)()
		
		For Each solidFace As EspritSolids.SolidFace In solidFaces
			Dim solidLoops As IEnumerable(Of EspritSolids.SolidLoop) = CType(solidFace, EspritSolids.ISolidFace).SolidLoops.Cast(Of EspritSolids.SolidLoop)()
			
			For Each solidLoop As EspritSolids.SolidLoop In solidLoops
				If Contains(solidLoop, solidEdge) = True
					commonLoops.Add(solidLoop)
				End If
			Next
		Next
		
		Return commonLoops
	End Function
	
	''' <summary>
	''' Loops around a vertex, built from GetLoopsContaining for each edge at the vertex and then
	''' de-duplicated, since neighbouring edges usually share loops.
	''' </summary>
	Public Shared Function GetLoopsContaining(solidVertex As EspritSolids.SolidVertex) As IEnumerable(Of EspritSolids.SolidLoop)
		Dim commonLoops As New List(Of EspritSolids.SolidLoop)()
		ToList(CType(solidVertex, EspritSolids.ISolidVertex).SolidEdges).ForEach( Sub(item) commonLoops.AddRange(GetLoopsContaining(item)))
		Return commonLoops.Distinct()
	End Function
	
	''' <summary>
	''' Assumes the edge geometry is a bounded curve; the CType throws if it is not.
	''' </summary>
	Public Shared Function GetLength(solidEdge As EspritSolids.ISolidEdge) As Double
		Return CType(solidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBounded).Length
	End Function
	
	''' <summary>
	''' A loop's length is the sum of its edges' lengths, read through a one-based collection; an
	''' empty loop gives 0.
	''' </summary>
	Public Shared Function GetLength(solidLoop As EspritSolids.ISolidLoop) As Double
		Dim length As Double = 0

		With solidLoop.SolidEdges
			For edgeIndex As Integer = 1 To .Count()
				length += GetLength(CType(.Item(edgeIndex), EspritSolids.ISolidEdge))
			Next
		End With
		
		Return length
	End Function
	
	''' <summary>
	''' When the point cannot be projected onto the edge, half the edge length is returned instead,
	''' for example 5.0 for an edge of length 10.0, so callers always receive a position on the
	''' edge.
	''' </summary>
	Public Shared Function GetLengthAlongOrDefault(solidEdge As EspritSolids.ISolidEdge, pointOn As EspritGeometryBase.IComPoint) As Double
		Dim geometry As EspritGeometryBase.ComGeoBounded = CType(solidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBounded)
		Dim returnLengthAlong As Double
		
		If ComGeometryUtilities.TryGetLengthAlong(geometry, pointOn, returnLengthAlong) = True
			Return returnLengthAlong
		End If
		
		' Could not obtain the actual length-along value, so simply return
		' half of the edge length as a sensible default.
		Return geometry.Length / 2
	End Function
	
	Public Shared Function GetLongestLoop(solidFace As EspritSolids.ISolidFace) As EspritSolids.SolidLoop
		Return GetLongestLoop(solidFace.SolidLoops)
	End Function
	
	''' <summary>
	''' Reads Item(1) first, so the collection is assumed non-empty; lengths(0) holds the best
	''' length so far and lengths(1) the current one.
	''' </summary>
	Public Shared Function GetLongestLoop(solidLoops As EspritSolids.ISolidLoops) As EspritSolids.SolidLoop
		Dim longestLoop As EspritSolids.SolidLoop

		With solidLoops
			longestLoop = .Item(1)

			If .Count > 1 Then
				Dim lengths() As Double = {GetLength(longestLoop), 0}

				For solidLoopIndex as Integer = 2 To .Count
					Dim solidLoop As EspritSolids.SolidLoop = .Item(solidLoopIndex)

					lengths(1) = GetLength(solidLoop)

					' A strict comparison means the earliest of several equally long loops is
					' kept.
					If lengths(1) > lengths(0) Then
						longestLoop = solidLoop
						lengths(0) = lengths(1)
					End If
				Next
			End If
		End With

		Return longestLoop
	End Function

       ''' <summary>
       ''' percentU and percentV, 50 by default, are converted into surface parameters through the
       ''' face's U and V limits, and the surface normal is evaluated there.
       ''' </summary>
       Public Shared Function GetNormal(solidFace As EspritSolids.SolidFace, Optional percentU As [Decimal] = 50, Optional percentV As [Decimal] = 50) As EspritGeometryBase.IComVector
           Dim limits As New SolidAnalysis.FaceLimits(solidFace)
           Dim normal As EspritGeometryBase.IComVector = CType(CType(solidFace, EspritSolids.ISolidFace).SolidSurface, EspritSolids.ISolidSurface).NormalAlong(limits.U.GetCoordinate(percentU), limits.V.GetCoordinate(percentV))

           ' A face whose sense is opposite to its surface has its normal reversed, so the result
           ' follows the face's orientation rather than the raw surface.
           If CType(solidFace, EspritSolids.ISolidFace).SameSenseAsSurface = False
               normal.Reverse()
           End If

           Return normal
       End Function


       ''' <summary>
       ''' Deferred projection: the normals are computed each time the result is enumerated, using
       ''' the same percentages for every face.
       ''' </summary>
       Public Shared Function GetNormals(faces As IEnumerable(Of EspritSolids.SolidFace), Optional percentU As [Decimal] = 50, Optional percentV As [Decimal] = 50) As IEnumerable(Of EspritGeometryBase.IComVector)
           Return faces.[Select](Function(f) SolidEntityUtilities.GetNormal(f, percentU, percentV))
       End Function
       ''' <summary>
       ''' Normals of the faces bordering one face or a set of faces; the set overload excludes the
       ''' input faces themselves, as GetAdjacentFaces does.
       ''' </summary>
       Public Shared Function GetAdjacentFaceNormals(solidFace As EspritSolids.SolidFace, Optional percentU As [Decimal] = 50, Optional percentV As [Decimal] = 50) As IEnumerable(Of EspritGeometryBase.IComVector)
           Return GetNormals(SolidEntityUtilities.GetAdjacentFaces(solidFace), percentU, percentV)
       End Function
       Public Shared Function GetAdjacentFaceNormals(faces As IEnumerable(Of EspritSolids.SolidFace), Optional percentU As [Decimal] = 50, Optional percentV As [Decimal] = 50) As IEnumerable(Of EspritGeometryBase.IComVector)
           Return GetNormals(SolidEntityUtilities.GetAdjacentFaces(faces), percentU, percentV)
       End Function

	''' <summary>
	''' Builds a plane at the surface point for the given U and V parameters, with the origin taken
	''' from the first evaluated point, the V axis from the second and the normal matched to the
	''' face's sense.
	''' </summary>
	Public Shared Function GetPlaneStructure(solidFace As EspritSolids.SolidFace, UCoordinate As Double, VCoordinate As Double) As Esprit.ESPPLANE
		Dim solidSurface As EspritSolids.SolidSurface = CType(solidFace, EspritSolids.ISolidFace).SolidSurface
		' The evaluated results are cast to points; index 0 is used as the plane origin and index
		' 1 as the source of the V-axis vector.
		Dim uvCorners As IEnumerable(Of EspritGeometryBase.IComPoint) = CType(solidSurface, EspritSolids.ISolidSurface).Evaluate(UCoordinate, VCoordinate, 1, 1).Cast(Of EspritGeometryBase.IComPoint)()
		Dim normal As EspritGeometryBase.IComVector = CType(solidSurface, EspritSolids.ISolidSurface).NormalAlong(UCoordinate, VCoordinate)
		Dim vAxis As EspritGeometryBase.IComVector = ComGeometryUtilities.GetComVector(uvCorners(1), True)
		
		' The normal is reversed before the cross product so that the U axis flips with it and the
		' three axes stay consistent with the face's orientation.
		If CType(solidFace, EspritSolids.ISolidFace).SameSenseAsSurface = False
			normal.Reverse()
		End If
		
		' The U axis is the cross product of the normal and the V axis, which makes it
		' perpendicular to both.
		Dim uAxis As EspritGeometryBase.IComVector = ComGeometryUtilities.CrossProduct(normal, vAxis, True)
		
		Return PlaneUtilities.GetPlaneStructure(uvCorners(0), vAxis, uAxis, normal)
	End Function
	
	Public Shared Function GetTags(Of T As { Class,EspritSolids.ISolidEntity })(entities As IEnumerable(Of T)) As List(Of Integer)
		' If reading any one tag throws, the whole result is an empty list rather than a partial
		' one.
		Try
			Return entities.Select(Function(item) item.Tag).ToList()
		Catch ex As Exception
			Return New List(Of Integer)
		End Try
	End Function
	
	Public Shared Function GetTags(Of T As { Class,EspritSolids.ISolidEntity })(entities As IEnumerable(Of T), sorted As Boolean) As List(Of Integer)
		If sorted = False Then
			Return GetTags(entities)
		Else
			Return GetTagsSorted(entities)
		End If
	End Function
	
	''' <summary>
	''' Sorts the tags in ascending numeric order in place on the list that GetTags returns.
	''' </summary>
	Public Shared Function GetTagsSorted(Of T As { Class,EspritSolids.ISolidEntity })(entities As IEnumerable(Of T)) As List(Of Integer)
		Dim solidEntityTags As List(Of Integer) = GetTags(entities)
		
		solidEntityTags.Sort()
		
		Return solidEntityTags
	End Function
	
	''' <summary>
	''' The collection overloads cast each COM collection to its entity type and reuse the generic
	''' GetTags, with or without sorting.
	''' </summary>
	Public Shared Function GetTags(solidBodies As EspritSolids.ISolidBodies) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidBodies.Cast(Of EspritSolids.SolidBody)())
	End Function
	
	Public Shared Function GetTags(solidBodies As EspritSolids.ISolidBodies, sorted As Boolean) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidBodies.Cast(Of EspritSolids.SolidBody)(), sorted)
	End Function
	
	Public Shared Function GetTags(solidEdges As EspritSolids.ISolidEdges) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidEdges.Cast(Of EspritSolids.SolidEdge)())
	End Function
	
	Public Shared Function GetTags(solidEdges As EspritSolids.ISolidEdges, sorted As Boolean) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidEdges.Cast(Of EspritSolids.SolidEdge)(), sorted)
	End Function
	
	Public Shared Function GetTags(solidFaces As EspritSolids.ISolidFaces) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidFaces.Cast(Of EspritSolids.SolidFace)())
	End Function
	
	Public Shared Function GetTags(solidFaces As EspritSolids.ISolidFaces, sorted As Boolean) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidFaces.Cast(Of EspritSolids.SolidFace)(), sorted)
	End Function
	
	Public Shared Function GetTags(solidFins As EspritSolids.ISolidFins) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidFins.Cast(Of EspritSolids.SolidFin)())
	End Function
	
	Public Shared Function GetTags(solidFins As EspritSolids.ISolidFins, sorted As Boolean) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidFins.Cast(Of EspritSolids.SolidFin)(), sorted)
	End Function
	
	Public Shared Function GetTags(solidLoops As EspritSolids.ISolidLoops) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidLoops.Cast(Of EspritSolids.SolidLoop)())
	End Function
	
	Public Shared Function GetTags(solidLoops As EspritSolids.ISolidLoops, sorted As Boolean) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidLoops.Cast(Of EspritSolids.SolidLoop)(), sorted)
	End Function
	
	Public Shared Function GetTags(solidVertices As EspritSolids.ISolidVertices) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidVertices.Cast(Of EspritSolids.SolidVertex)())
	End Function
	
	Public Shared Function GetTags(solidVertices As EspritSolids.ISolidVertices, sorted As Boolean) As List(Of Integer)
		Return SolidEntityUtilities.GetTags(solidVertices.Cast(Of EspritSolids.SolidVertex)(), sorted)
	End Function
	
	''' <summary>
	''' Evaluates the surface at the four combinations of the face limits, in the order (0,2),
	''' (0,3), (1,2), (1,3), where the indices are those of the array from GetUVMinMax.
	''' </summary>
	Public Shared Function GetUVCorners(solidFace As EspritSolids.ISolidFace) As List(Of EspritGeometryBase.IComPoint)
		Dim returnCorners As New List(Of EspritGeometryBase.IComPoint)
		Dim limits As Double() = GetUVMinMax(solidFace)
		
		With solidFace.SolidSurface
			returnCorners.Add(.PointAlong(limits(0), limits(2)))
			returnCorners.Add(.PointAlong(limits(0), limits(3)))
			returnCorners.Add(.PointAlong(limits(1), limits(2)))
			returnCorners.Add(.PointAlong(limits(1), limits(3)))
		End With
		
		Return returnCorners
	End Function
	
	''' <summary>
	''' FaceLimits writes its four values through ByRef arguments straight into the array slots 0 to
	''' 3.
	''' </summary>
	Public Shared Function GetUVMinMax(solidFace As EspritSolids.ISolidFace) As Double()
		Dim minMax(0 To 3) As Double
		
		solidFace.FaceLimits(minMax(0), minMax(1), minMax(2), minMax(3))
		
		Return minMax
	End Function
	
	''' <summary>
	''' Keeps, in input order, those vertices whose own edge collection includes the given edge.
	''' </summary>
	Public Shared Function GetVerticesOn(solidEdge As EspritSolids.SolidEdge, solidVertices As IEnumerable(Of EspritSolids.SolidVertex)) As List(Of EspritSolids.SolidVertex)
		Dim returnList As New List(Of EspritSolids.SolidVertex)()
		
		For Each vertex As EspritSolids.SolidVertex In solidVertices
			If ToList(CType(vertex, EspritSolids.ISolidVertex).SolidEdges).Contains(solidEdge) = True
				returnList.Add(vertex)
			End If
		Next
		
		Return returnList
		
	End Function
	
	''' <summary>
	''' Succeeds only when exactly one planar face other than exceptSolidFace borders the edge; with
	''' none or several, it returns False and leaves returnAdjacentPlanarFace unchanged.
	''' </summary>
	Public Shared Function HasAdjacentPlanarFace(solidEdge As EspritSolids.SolidEdge, exceptSolidFace As EspritSolids.SolidFace, ByRef returnAdjacentPlanarFace As EspritSolids.SolidFace) As Boolean
		Dim enumFaces As IEnumerable(Of EspritSolids.SolidFace) = CType(solidEdge, EspritSolids.ISolidEdge).SolidFaces.Cast(Of EspritSolids.SolidFace)().Except({exceptSolidFace}).Where(AddressOf IsPlanar)
		
		If enumFaces.Count = 1 Then
			returnAdjacentPlanarFace = enumFaces.First()
			Return True
		Else
			Return False
		End If
	End Function
	
	''' <summary>
	''' Excludes the face that owns the loop, so the search finds the planar face on the other side
	''' of the edge.
	''' </summary>
	Public Shared Function HasAdjacentPlanarFace(solidEdge As EspritSolids.SolidEdge, exceptFaceContainingSolidLoop As EspritSolids.SolidLoop, ByRef returnAdjacentPlanarFace As EspritSolids.SolidFace) As Boolean
		Return HasAdjacentPlanarFace(solidEdge, CType(exceptFaceContainingSolidLoop, EspritSolids.ISolidLoop).SolidFace, returnAdjacentPlanarFace)
	End Function
	
	''' <summary>
	''' True when the loop reports the face among its adjacent faces.
	''' </summary>
	Public Shared Function IsAdjacent(solidFace As EspritSolids.SolidFace, solidLoop As EspritSolids.ISolidLoop) As Boolean
		Return ToList(solidLoop.AdjacentSolidFaces()).Contains(solidFace)
	End Function
	
	Public Shared Function IsAdjacentToAll(solidLoop As EspritSolids.ISolidLoop, ParamArray solidFaces As EspritSolids.SolidFace()) As Boolean
		Return IsAdjacentToAll(solidFaces, solidLoop)
	End Function
	
	''' <summary>
	''' The loop's own face is added to its adjacent faces, so the owning face counts as adjacent;
	''' the result is True only when every given face is in that combined set.
	''' </summary>
	Public Shared Function IsAdjacentToAll(solidFaces As IEnumerable(Of EspritSolids.SolidFace), solidLoop As EspritSolids.ISolidLoop) As Boolean
		' An empty set is rejected instead of being reported as True by the Except test.
		If solidFaces.Any() = False
			Throw New ArgumentException("The set of solid faces cannot be empty.", "solidFaces")
		End If
		
		Dim adjacentFaces As IEnumerable(Of EspritSolids.SolidFace) = ToList(solidLoop.AdjacentSolidFaces()).Concat({solidLoop.SolidFace})
		
		Return solidFaces.Except(adjacentFaces).Any() = False
	End Function
	
	''' <summary>
	''' Outputs which of checkFaces border the face; this is a deferred query, so it is re-evaluated
	''' each time it is enumerated.
	''' </summary>
	Public Shared Function IsAdjacentToAny(face As EspritSolids.SolidFace, checkFaces As IEnumerable(Of EspritSolids.SolidFace), Optional ByRef returnAdjacentCheckFaces As IEnumerable(Of EspritSolids.SolidFace) = Nothing) As Boolean
		returnAdjacentCheckFaces = GetAdjacentFaces(face).Intersect(checkFaces)
		Return returnAdjacentCheckFaces.Any()
	End Function
	
	''' <summary>
	''' An edge counts as an arc only when its geometry casts to ComArc; returnComArc is Nothing
	''' otherwise.
	''' </summary>
	Public Shared Function IsArc(solidEdge As EspritSolids.SolidEdge, ByRef returnComArc As EspritGeometry.ComArc) As Boolean
		returnComArc = TryCast(CType(solidEdge, EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometry.ComArc)
		Return returnComArc Is Nothing = False
	End Function
	
	''' <summary>
	''' Also requires ComGeometryUtilities.IsFull360 to accept the arc, so a partial arc gives False
	''' while returnComArc still holds it.
	''' </summary>
	Public Shared Function IsArcFull360(solidEdge As EspritSolids.SolidEdge, ByRef returnComArc As EspritGeometry.ComArc) As Boolean
		returnComArc = TryCast(CType(solidEdge, EspritSolids.ISolidEdge).EdgeGeometry, EspritGeometry.ComArc)
		Return returnComArc Is Nothing = False AndAlso ComGeometryUtilities.IsFull360(returnComArc)
	End Function
	
	Private Shared Function IsNullOrEmpty(Of T)(ByVal items As IEnumerable(Of T)) As Boolean
		Return items Is Nothing OrElse items.Any() = False
	End Function
	
	''' <summary>
	''' Count() enumerates the whole sequence, so a deferred query passed here is evaluated once
	''' more by the caller afterwards.
	''' </summary>
	Private Shared Function IsNullOrTooFew(Of T)(ByVal items As IEnumerable(Of T), ByVal minimumCount As Integer) As Boolean
		Return items Is Nothing OrElse items.Count() < minimumCount
	End Function
	
	Public Shared Function IsPlanar(solidFace As EspritSolids.ISolidFace) As Boolean
		Return solidFace.SolidSurface.SurfaceType = EspritSolids.SolidSurfaceType.igPlaneSrfType
	End Function
	
	''' <summary>
	''' Looks through the loops of the faces on the edge, other than exceptSolidFace, for the first
	''' loop that contains the edge.
	''' </summary>
	Public Shared Function TryGetAdjacentFaceLoopContainingEdge(solidEdge As EspritSolids.SolidEdge, exceptSolidFace As EspritSolids.SolidFace, ByRef returnLoop As EspritSolids.SolidLoop, Optional ByRef returnIndexOf As Integer = 0) As Boolean
		Dim adjacentFaceLoops As IEnumerable(Of EspritSolids.SolidLoop) = CType(solidEdge, EspritSolids.ISolidEdge).SolidFaces.Cast(Of EspritSolids.SolidFace)().Except({exceptSolidFace}).SelectMany(Function(item) CType(item, EspritSolids.ISolidFace).SolidLoops.Cast(Of EspritSolids.SolidLoop)())
		
		For Each solidLoop As EspritSolids.SolidLoop In adjacentFaceLoops
			returnLoop = solidLoop
			
			' Each loop's edges are materialized so that IndexOf can return a zero-based position,
			' or -1 when the edge is absent.
			Dim solidEdgeIndex As Integer = CType(solidLoop, EspritSolids.ISolidLoop).SolidEdges.Cast(Of EspritSolids.SolidEdge)().ToList().IndexOf(solidEdge)
			
			If solidEdgeIndex >= 0 Then
				' Converted to one-based so that it matches Item indexing on the COM edge
				' collection.
				returnIndexOf = solidEdgeIndex + 1 ' One-based index
				Return True
			End If
		Next
		
		' On failure returnLoop is cleared, since the loop left it on the last candidate, while
		' returnIndexOf keeps its previous value.
		returnLoop = Nothing
		Return False
	End Function
	
	Public Shared Function TryGetLengthAlong(solidEdge As EspritSolids.ISolidEdge, pointOn As EspritGeometryBase.IComPoint, ByRef returnLengthAlong As Double) As Boolean
		Return ComGeometryUtilities.TryGetLengthAlong(CType(solidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBounded), pointOn, returnLengthAlong)
	End Function
	
	''' <summary>
	''' Returns the first edge of the loop on which the point can be located, together with its
	''' one-based position and the length along that edge to the point.
	''' </summary>
	Public Shared Function TryGetSolidEdge(solidLoop As EspritSolids.SolidLoop, pointOnLoop As EspritGeometryBase.IComPoint, ByRef returnSolidEdge As EspritSolids.SolidEdge, Optional ByRef returnItemIndex As Integer = 0, Optional ByRef returnLengthAlongEdge As Double = 0) As Boolean
		With CType(solidLoop, EspritSolids.ISolidLoop).SolidEdges
			' The ByRef returnItemIndex is the loop counter itself, so on failure it ends at Count
			' + 1 and returnSolidEdge holds the last edge tried; only the Boolean result tells
			' success.
			For returnItemIndex = 1 To .Count
				returnSolidEdge = .Item(returnItemIndex)
				
				If ComGeometryUtilities.TryGetLengthAlong(CType(returnSolidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBounded), pointOnLoop, returnLengthAlongEdge) = True
					Return True
				End If
			Next
		End With
		
		Return False
	End Function
       ''' <summary>
       ''' The ToList overloads materialize COM collections into typed lists so that LINQ and List
       ''' methods such as Contains and FindAll can be used; Cast throws if an item is of another
       ''' type.
       ''' </summary>
       Public Shared Function ToList(solidBodies As EspritSolids.ISolidBodies) As List(Of EspritSolids.SolidBody)
           Return solidBodies.Cast(Of EspritSolids.SolidBody)().ToList()
       End Function

       Public Shared Function ToList(solidEdges As EspritSolids.ISolidEdges) As List(Of EspritSolids.SolidEdge)
           Return solidEdges.Cast(Of EspritSolids.SolidEdge)().ToList()
       End Function
       Public Shared Function ToList(solidFaces As EspritSolids.ISolidFaces) As List(Of EspritSolids.SolidFace)
           Return solidFaces.Cast(Of EspritSolids.SolidFace)().ToList()
       End Function
       Public Shared Function ToList(solidFins As EspritSolids.ISolidFins) As List(Of EspritSolids.SolidFin)
           Return solidFins.Cast(Of EspritSolids.SolidFin)().ToList()
       End Function
       Public Shared Function ToList(solidLoops As EspritSolids.ISolidLoops) As List(Of EspritSolids.SolidLoop)
           Return solidLoops.Cast(Of EspritSolids.SolidLoop)().ToList()
       End Function
       Public Shared Function ToList(solidPartitions As EspritSolids.ISolidPartitions) As List(Of EspritSolids.SolidPartition)
           Return solidPartitions.Cast(Of EspritSolids.SolidPartition)().ToList()
       End Function
       Public Shared Function ToList(solidVertices As EspritSolids.ISolidVertices) As List(Of EspritSolids.SolidVertex)
           Return solidVertices.Cast(Of EspritSolids.SolidVertex)().ToList()
       End Function
       ''' <summary>
       ''' Returns the shared session cast to its selection interface.
       ''' </summary>
       Public Shared Function GetPropagator() As EspritSolids.ISolidSelections
           Return CType(EspritManager.SolidSession, EspritSolids.ISolidSelections)
       End Function
	''' <summary>
	''' Collects the loops of the face that have exactly four edges and reports whether there is at
	''' least one; faces with none get an empty list and False.
	''' </summary>
	Public Shared Function CanPropagateOppositeEdges(solidFace As EspritSolids.ISolidFace, ByRef returnSolidLoops As List(Of EspritSolids.SolidLoop)) As Boolean
		returnSolidLoops = New List(Of EspritSolids.SolidLoop)
		
		With solidFace.SolidLoops
			For loopIndex As Integer = 1 To .Count
				Dim solidLoop As EspritSolids.SolidLoop = .Item(loopIndex)
				
				If CType(solidLoop, EspritSolids.ISolidLoop).SolidEdges.Count = 4
					returnSolidLoops.Add(solidLoop)
				End If
			Next
		End With
		
		Return returnSolidLoops.Any()
	End Function
	
	''' <summary>
	''' Turns every solid sub-element in the current group into separate geometry: faces expand to
	''' their loops, loops to their edges, and vertices give point geometry; everything is scheduled
	''' first and added through one AddGeometry call.
	''' </summary>
	Public Shared Function SmashGroupedSolidSubElements() As IEnumerable(Of Esprit.IGraphicObject)
		Dim schedule As New List(Of EspritGeometryBase.ComGeoBase)()
		Dim solidEntity As EspritSolids.SolidEntity = Nothing
		
		With EspritManager.Group
			For index As Integer = 1 To .Count
				If IsSolidEntity(CType(.Item(index), Object), solidEntity) = True Then
					Select Case solidEntity.Type
						' Whole bodies are matched but deliberately contribute nothing.
						Case EspritSolids.SolidEntityType.igSolidBody
						
						Case EspritSolids.SolidEntityType.igSolidFace
							SmashSolidFace(CType(solidEntity, EspritSolids.ISolidFace), schedule)
						
						Case EspritSolids.SolidEntityType.igSolidLoop
							SmashSolidLoop(CType(solidEntity, EspritSolids.ISolidLoop), schedule)
							
						Case EspritSolids.SolidEntityType.igSolidEdge
							SmashSolidEdge(CType(solidEntity, EspritSolids.ISolidEdge), schedule)
						
						Case EspritSolids.SolidEntityType.igSolidVertex
							SmashSolidVertex(CType(solidEntity, EspritSolids.ISolidVertex), schedule)
					End Select
				End If
			Next
		End With
		
		' No de-duplication is done, so an edge reached through two grouped items, such as two
		' faces that share it, is scheduled once for each path.
		Return ComGeometryUtilities.AddGeometry(schedule)
	End Function
	
	''' <summary>
	''' Edge geometry that is not a ComGeoBase is skipped without notice rather than raising an
	''' error.
	''' </summary>
	Protected Shared Sub SmashSolidEdge(solidEdge As EspritSolids.ISolidEdge, ByRef returnList As List(Of EspritGeometryBase.ComGeoBase))
		Dim oldGeometry As EspritGeometryBase.ComGeoBase = TryCast(solidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBase)
		
		If oldGeometry Is Nothing = False
			returnList.Add(oldGeometry)
		End If
	End Sub
	
	''' <summary>
	''' Returns the edge's geometry as a ComGeoBase, or Nothing when the cast fails; nothing is
	''' added to the document.
	''' </summary>
	Public Shared Function SmashSolidEdge(solidEdge As EspritSolids.ISolidEdge) As EspritGeometryBase.ComGeoBase
		Return TryCast(solidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBase)
	End Function

       ''' <summary>
       ''' Adds one edge's geometry to the graphics collection; on failure it writes a localized
       ''' warning naming the geometry type to the trace output and returns False rather than
       ''' throwing.
       ''' </summary>
       Public Shared Function TrySmashSolidEdge(solidEdge As EspritSolids.ISolidEdge, ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean
           returnGraphicObject = Nothing

           Dim geometry As EspritGeometryBase.ComGeoBase = TryCast(solidEdge.EdgeGeometry, EspritGeometryBase.ComGeoBase)
           If geometry Is Nothing = False
               Try
                   ' Success requires both that Add does not throw and that it returns an object.
                   returnGraphicObject = CType(EspritManager.GraphicsCollection, Esprit.IGraphicsCollection).Add(geometry)
                   Return returnGraphicObject Is Nothing = False
               Catch ex As Exception
                   ' The resource lookup may return Nothing, in which case the
                   ' EdgeTypeNotSupported constant is used as the format instead.
                   Dim warningMessage As String = ResourcesUtilities.GetString(My.Resources.Resources.ResourceManager, "SolidEntityUtilities_EdgeTypeNotSupported", My.Resources.Resources.Culture) ' Gets a localized string.

                   If warningMessage Is Nothing = True Then
                       warningMessage = SolidEntityUtilities.EdgeTypeNotSupported
                   End If

                   OutputWindowUtilities.WriteTrace(TraceLevel.Warning, StringUtilities.SafeFormat(warningMessage, SolidEntityUtilities.EdgeTypeNotSupported, geometry.Type.ToString()), CStr(Nothing))
               End Try
           Else

               ' Geometry type not supported by SmashSolidEdge and AddGeometry
               Dim warningMessage As String = ResourcesUtilities.GetString(My.Resources.Resources.ResourceManager, "SolidEntityUtilities_EdgeTypeNotSupported", My.Resources.Resources.Culture) ' Gets a localized string.

               If warningMessage Is Nothing = True Then
                   warningMessage = SolidEntityUtilities.EdgeTypeNotSupported
               End If

               ' In this branch the cast failed, so the type name comes from TypeName on the raw
               ' edge geometry instead of from ComGeoBase.Type.
               OutputWindowUtilities.WriteTrace(TraceLevel.Warning, StringUtilities.SafeFormat(warningMessage, SolidEntityUtilities.EdgeTypeNotSupported, TypeName(solidEdge.EdgeGeometry)), CStr(Nothing))
           End If

           ' Reached after a caught exception or an unsupported geometry type; the successful path
           ' returns earlier.
           Return False
       End Function
	
	''' <summary>
	''' Schedules every edge of every loop of the face, in collection order.
	''' </summary>
	Protected Shared Sub SmashSolidFace(solidFace As EspritSolids.ISolidFace, ByRef returnList As List(Of EspritGeometryBase.ComGeoBase))
		With solidFace.SolidLoops
			For index as Integer = 1 To .Count
				SmashSolidLoop(CType(.Item(index), EspritSolids.ISolidLoop), returnList)
			Next
		End With
	End Sub
	
	''' <summary>
	''' Public form that builds its own schedule and adds the face's edge geometry at once,
	''' returning the created graphic objects.
	''' </summary>
	Public Shared Function SmashSolidFace(solidFace As EspritSolids.ISolidFace) As IEnumerable(Of Esprit.IGraphicObject)
		Dim schedule As New List(Of EspritGeometryBase.ComGeoBase)()
		
		With solidFace.SolidLoops
			For index as Integer = 1 To .Count
				SmashSolidLoop(CType(.Item(index), EspritSolids.ISolidLoop), schedule)
			Next
		End With
		
		Return ComGeometryUtilities.AddGeometry(schedule)
	End Function
	
	Protected Shared Sub SmashSolidLoop(solidLoop As EspritSolids.ISolidLoop, ByRef returnList As List(Of EspritGeometryBase.ComGeoBase))
		With solidLoop.SolidEdges
			For index as Integer = 1 To .Count
				SmashSolidEdge(CType(.Item(index), EspritSolids.ISolidEdge), returnList)
			Next
		End With
	End Sub
	
	''' <summary>
	''' Public form for a single loop; the same edge-scheduling rules apply as for faces.
	''' </summary>
	Public Shared Function SmashSolidLoop(solidLoop As EspritSolids.ISolidLoop) As IEnumerable(Of Esprit.IGraphicObject)
		Dim schedule As New List(Of EspritGeometryBase.ComGeoBase)()
		
		With solidLoop.SolidEdges
			For index as Integer = 1 To .Count
				SmashSolidEdge(CType(.Item(index), EspritSolids.ISolidEdge), schedule)
			Next
		End With
		
		Return ComGeometryUtilities.AddGeometry(schedule)
	End Function
	
	''' <summary>
	''' Unlike edges, the vertex geometry is converted with CType, so a geometry that is not a
	''' ComGeoBase raises an exception instead of being skipped.
	''' </summary>
	Protected Shared Sub SmashSolidVertex(solidVertex As EspritSolids.ISolidVertex, ByRef returnList As List(Of EspritGeometryBase.ComGeoBase))
		returnList.Add(CType(solidVertex.Geometry, EspritGeometryBase.ComGeoBase))
	End Sub
	
	Public Shared Function SmashSolidVertex(solidVertex As EspritSolids.ISolidVertex) As Esprit.Point
	
		Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry)
	End Function
	
	''' <summary>
	''' createVirtual chooses between ComConversionUtilities.ConvertToVirtualPoint and
	''' ConvertToPoint; the single-argument overload always uses ConvertToPoint.
	''' </summary>
	Public Shared Function SmashSolidVertex(solidVertex As EspritSolids.ISolidVertex, createVirtual As Boolean) As Esprit.Point
		If createVirtual = True
			Return ComConversionUtilities.ConvertToVirtualPoint(solidVertex.Geometry)
		Else
			Return ComConversionUtilities.ConvertToPoint(solidVertex.Geometry)
		End If
	End Function
	
	''' <summary>
	''' Identity to tag to entity: a tag above zero is resolved through GetSolidEntity, and TryCast
	''' ensures the tag refers to an edge; otherwise the result is False with Nothing.
	''' </summary>
	Public Shared Function SolidEdgeExists(onSolidBody As EspritSolids.ISolidBody, identity As Integer, Optional ByRef returnSolidEdge As EspritSolids.SolidEdge = Nothing) As Boolean
		returnSolidEdge = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, EspritSolids.SolidEntityType.igSolidEdge, identity)
		
		If tagValue > 0
			returnSolidEdge = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidEdge)
		End If
		
		Return returnSolidEdge Is Nothing = False
	End Function
	
	''' <summary>
	''' Same check by solid key; an unknown key yields a tag of 0 and so False.
	''' </summary>
	Public Shared Function SolidEdgeExists(solidKey As String, identity As Integer, Optional ByRef returnSolidEdge As EspritSolids.SolidEdge = Nothing) As Boolean
		returnSolidEdge = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(solidKey, EspritSolids.SolidEntityType.igSolidEdge, identity)
		
		If tagValue > 0
			returnSolidEdge = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidEdge)
		End If
		
		Return returnSolidEdge Is Nothing = False
	End Function
	
	''' <summary>
	''' Face variant of the identity-to-entity check; a tag for a non-face entity fails the TryCast
	''' and reports False.
	''' </summary>
	Public Shared Function SolidFaceExists(onSolidBody As EspritSolids.ISolidBody, identity As Integer, Optional ByRef returnSolidFace As EspritSolids.SolidFace = Nothing) As Boolean
		returnSolidFace = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, EspritSolids.SolidEntityType.igSolidFace, identity)
		
		If tagValue > 0
			returnSolidFace = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidFace)
		End If
		
		Return returnSolidFace Is Nothing = False
	End Function
	
	''' <summary>
	''' Face lookup by solid key, with the same tag-above-zero rule.
	''' </summary>
	Public Shared Function SolidFaceExists(solidKey As String, identity As Integer, Optional ByRef returnSolidFace As EspritSolids.SolidFace = Nothing) As Boolean
		returnSolidFace = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(solidKey, EspritSolids.SolidEntityType.igSolidFace, identity)
		
		If tagValue > 0
			returnSolidFace = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidFace)
		End If
		
		Return returnSolidFace Is Nothing = False
	End Function
	
	''' <summary>
	''' Fin variant of the same lookup against a body.
	''' </summary>
	Public Shared Function SolidFinExists(onSolidBody As EspritSolids.ISolidBody, identity As Integer, Optional ByRef returnSolidFin As EspritSolids.SolidFin = Nothing) As Boolean
		returnSolidFin = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, EspritSolids.SolidEntityType.igSolidFin, identity)
		
		If tagValue > 0
			returnSolidFin = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidFin)
		End If
		
		Return returnSolidFin Is Nothing = False
	End Function
	
	''' <summary>
	''' Fin lookup by solid key.
	''' </summary>
	Public Shared Function SolidFinExists(solidKey As String, identity As Integer, Optional ByRef returnSolidFin As EspritSolids.SolidFin = Nothing) As Boolean
		returnSolidFin = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(solidKey, EspritSolids.SolidEntityType.igSolidFin, identity)
		
		If tagValue > 0
			returnSolidFin = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidFin)
		End If
		
		Return returnSolidFin Is Nothing = False
	End Function
	
	''' <summary>
	''' Loop variant of the same lookup against a body.
	''' </summary>
	Public Shared Function SolidLoopExists(onSolidBody As EspritSolids.ISolidBody, identity As Integer, Optional ByRef returnSolidLoop As EspritSolids.SolidLoop = Nothing) As Boolean
		returnSolidLoop = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, EspritSolids.SolidEntityType.igSolidLoop, identity)
		
		If tagValue > 0
			returnSolidLoop = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidLoop)
		End If
		
		Return returnSolidLoop Is Nothing = False
	End Function
	
	''' <summary>
	''' Loop lookup by solid key.
	''' </summary>
	Public Shared Function SolidLoopExists(solidKey As String, identity As Integer, Optional ByRef returnSolidLoop As EspritSolids.SolidLoop = Nothing) As Boolean
		returnSolidLoop = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(solidKey, EspritSolids.SolidEntityType.igSolidLoop, identity)
		
		If tagValue > 0
			returnSolidLoop = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidLoop)
		End If
		
		Return returnSolidLoop Is Nothing = False
	End Function
	
	''' <summary>
	''' Vertex variant of the same lookup against a body.
	''' </summary>
	Public Shared Function SolidVertexExists(onSolidBody As EspritSolids.ISolidBody, identity As Integer, Optional ByRef returnSolidVertex As EspritSolids.SolidVertex = Nothing) As Boolean
		returnSolidVertex = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(onSolidBody, EspritSolids.SolidEntityType.igSolidVertex, identity)
		
		If tagValue > 0
			returnSolidVertex = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidVertex)
		End If
		
		Return returnSolidVertex Is Nothing = False
	End Function
	
	''' <summary>
	''' Vertex lookup by solid key; as with the other key overloads, both -1 and 0 tags end as
	''' False.
	''' </summary>
	Public Shared Function SolidVertexExists(solidKey As String, identity As Integer, Optional ByRef returnSolidVertex As EspritSolids.SolidVertex = Nothing) As Boolean
		returnSolidVertex = Nothing
		
		Dim tagValue As Integer = GetTagFromIdentity(solidKey, EspritSolids.SolidEntityType.igSolidVertex, identity)
		
		If tagValue > 0
			returnSolidVertex = TryCast(GetSolidEntity(tagValue), EspritSolids.SolidVertex)
		End If
		
		Return returnSolidVertex Is Nothing = False
	End Function		
	
End Class
