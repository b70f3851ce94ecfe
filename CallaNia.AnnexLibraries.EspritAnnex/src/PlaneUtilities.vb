' Wraps plane handling in the Esprit document: finding, creating, cloning, orienting, comparing
' and removing planes, and converting points between global and plane-local coordinates. A plane
' is carried either as a live Plane in EspritManager.Document.Planes or as an ESPPLANE value
' holding an origin and U, V, W axes. Most operations have overloads for both, and for COM points,
' vectors and matrices, and these funnel into a few core routines such as SetOriginAndVectors,
' GetXYZLocal and OriginsAndVectorsMatch. The only shared state is three lazily built ESPPLANE
' values for the XYZ, YZX and ZXY planes. The rotation helpers first pass the plane through
' CloneIfPrimary, so those three named planes are copied rather than changed, and callers must
' keep the returned plane.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports Esprit
Imports Geo = EspritGeometry
Imports GeoBase = EspritGeometryBase

''' <summary>
''' All members are Shared and work on EspritManager.Document, except where a plane or graphic
''' object brings its own Document.
''' </summary>
Public Class PlaneUtilities
#Region " Constants "
	''' <summary>
	''' A quarter turn in radians, passed to Plane.RotateUVW; CW90 is its negation, so a CCW90 turn
	''' followed by a CW90 turn about the same axis cancels out.
	''' </summary>
	Private Const CCW90 As Double = 0.5 * Math.PI
	Private Const CW90 As Double = -CCW90

	''' <summary>
	''' Names of the three standard planes. CloneIfPrimary matches them ignoring case, and the
	''' GetXYZPlane, GetYZXPlane and GetZXYPlane lookups fall back to them by name.
	''' </summary>
	Public Const XYZPlaneName As String = "XYZ"
	Public Const YZXPlaneName As String = "YZX"
	Public Const ZXYPlaneName As String = "ZXY"
#End Region

#Region " Fields "
	''' <summary>
	''' Lazily filled caches for the standard plane structures: Nothing until the matching
	''' Get...PlaneStructure call builds them, after which every call returns the same values.
	''' Because ESPPLANE sits in a Nullable it is a value type, so .Value gives callers a copy and
	''' they cannot alter the cache.
	''' </summary>
	Private Shared XYZPlaneStructure As ESPPLANE?
	Private Shared YZXPlaneStructure As ESPPLANE?
	Private Shared ZXYPlaneStructure As ESPPLANE?
#End Region

#Region "Methods"

	''' <summary>
	''' Compares only the W vectors, so origins and the in-plane U and V directions play no part:
	''' two planes at different heights with the same W count as parallel. The cross product from
	''' ComGeometryUtilities.AreParallel comes back through returnCrossProduct. The other overloads
	''' do the same for each mix of Plane and ESPPLANE.
	''' </summary>
	Public Shared Function AreParallel(
	 ByVal plane1 As Plane,
	 ByVal plane2 As Plane,
	 Optional ByRef returnCrossProduct As GeoBase.IComVector = Nothing
	) As Boolean

		Return ComGeometryUtilities.AreParallel(GetWVector(plane1), GetWVector(plane2), returnCrossProduct)

	End Function

	Public Shared Function AreParallel(
	 ByVal plane1 As Plane,
	 ByVal plane2 As ESPPLANE,
	 Optional ByRef returnCrossProduct As GeoBase.IComVector = Nothing
	) As Boolean

		Return ComGeometryUtilities.AreParallel(GetWVector(plane1), GetWVector(plane2), returnCrossProduct)

	End Function

	Public Shared Function AreParallel(
	 ByVal plane1 As ESPPLANE,
	 ByVal plane2 As Plane,
	 Optional ByRef returnCrossProduct As GeoBase.IComVector = Nothing
	) As Boolean

		Return ComGeometryUtilities.AreParallel(GetWVector(plane1), GetWVector(plane2), returnCrossProduct)

	End Function

	Public Shared Function AreParallel(
	 ByVal plane1 As ESPPLANE,
	 ByVal plane2 As ESPPLANE,
	 Optional ByRef returnCrossProduct As GeoBase.IComVector = Nothing
	) As Boolean

		Return ComGeometryUtilities.AreParallel(GetWVector(plane1), GetWVector(plane2), returnCrossProduct)

	End Function

	''' <summary>
	''' Adds a new plane to the source's own document with the source's origin, axes and IsWork
	''' flag. The name is the source name formatted through the CopyName resource. If that name is
	''' taken, counted names are tried until PlaneExists finds no match. With the default patterns,
	''' cloning "Top" when "Top - Copy" exists gives "Top - Copy (2)", then "Top - Copy (3)" if that
	''' is taken too. The clone is not activated here.
	''' </summary>
	Public Shared Function ClonePlane(ByVal plane As Plane) As Plane

		Dim newName As String = StringUtilities.SafeFormat(My.Resources.CopyName, "{0} - Copy", plane.Name)

		If PlaneExists(newName) Then
			' counter starts at 1 and is bumped before its first use, so the first counted name
			' carries 2; the uncounted copy name stands as the first.
			Dim counter As Integer = 1
			Do
				counter += 1
				newName = StringUtilities.SafeFormat(My.Resources.CopyNameWithCount, "{0} - Copy ({1})", plane.Name, counter)
			Loop While PlaneExists(newName)
		End If

		Dim newPlane As Plane = plane.Document.Planes.Add(newName)

		SetOriginAndVectors(newPlane, plane.X, plane.Y, plane.Z, plane.Ux, plane.Uy, plane.Uz, plane.Vx, plane.Vy, plane.Vz, plane.Wx, plane.Wy, plane.Wz)
		newPlane.IsWork = plane.IsWork

		Return newPlane

	End Function

	''' <summary>
	''' IsActive is checked on the source after the clone exists. The clone is activated only when
	''' the source is the document's active plane by name.
	''' </summary>
	Public Shared Function ClonePlane(ByVal plane As Plane, ByVal activateCloneIfActivePlane As Boolean) As Plane

		Dim clonedPlane As Plane = ClonePlane(plane)
		If activateCloneIfActivePlane Then
			If IsActive(plane) Then clonedPlane.Activate()
		End If
		Return clonedPlane

	End Function

	''' <summary>
	''' Guards the three standard planes. A plane named XYZ, YZX or ZXY, ignoring case, is replaced
	''' by a clone, which is activated if the original was active, and the clone is returned for the
	''' caller to modify. Every other plane comes back unchanged and is therefore modified in place.
	''' </summary>
	Private Shared Function CloneIfPrimary(ByVal plane As Plane) As Plane

		Dim planeName As String = plane.Name
		If Not (planeName.Equals(XYZPlaneName, StringComparison.OrdinalIgnoreCase) OrElse
		 planeName.Equals(ZXYPlaneName, StringComparison.OrdinalIgnoreCase) OrElse
		 planeName.Equals(YZXPlaneName, StringComparison.OrdinalIgnoreCase)) Then
			Return plane
		End If

		Return ClonePlane(plane, True)

	End Function

	''' <summary>
	''' Leaves the source untouched: ClonePlane copies orientation and IsWork, then only the clone's
	''' origin moves to the destination.
	''' </summary>
	Public Shared Function CopyPlaneToPoint(
	 ByVal plane As Plane,
	 ByVal destination As IPoint
	) As Plane

		Return MovePlaneToPoint(ClonePlane(plane), destination)

	End Function

	Public Shared Function CopyPlaneToPoint(
	 ByVal plane As Plane,
	 ByVal destination As GeoBase.IComPoint
	) As Plane

		Return MovePlaneToPoint(ClonePlane(plane), destination)

	End Function

	''' <summary>
	''' Unlike GetPlane, never reuses an existing plane. GetUniqueStringName picks a name not found
	''' among the current plane names, so two calls with the same baseName give two planes. Origin
	''' and axes are whatever Planes.Add gives; makeActive only sets Document.ActivePlane.
	''' </summary>
	Public Shared Function CreatePlane(ByVal baseName As String, Optional ByVal makeActive As Boolean = True) As Plane

		Dim planeName As String = StringUtilities.GetUniqueStringName(baseName, GetPlaneNames())
		Dim document As Document = EspritManager.Document
		Dim plane As Plane = document.Planes.Add(planeName)
		If makeActive Then document.ActivePlane = plane

		Return plane

	End Function

	''' <summary>
	''' Applies two quarter turns, first through the third RotateUVW angle and then through the
	''' first. The order matters because rotations do not commute. FlipWtoVtoU uses the same turns
	''' with opposite signs in reverse order, which is the inverse sequence of these two. Keep the
	''' returned plane, because for a standard plane it is a clone.
	''' </summary>
	Public Shared Function FlipUtoVtoW(ByVal plane As Plane) As Plane

		plane = CloneIfPrimary(plane)
		plane.RotateUVW(0, 0, CCW90)
		plane.RotateUVW(CCW90, 0, 0)
		Return plane

	End Function

	''' <summary>
	''' Same quarter turns as FlipUtoVtoW with negated angles and reversed order.
	''' </summary>
	Public Shared Function FlipWtoVtoU(ByVal plane As Plane) As Plane

		plane = CloneIfPrimary(plane)
		plane.RotateUVW(CW90, 0, 0)
		plane.RotateUVW(0, 0, CW90)
		Return plane

	End Function

	''' <summary>
	''' Builds a right-handed plane whose W is the segment's direction reversed and whose origin is
	''' the segment's start point. A helper vector s, normally global Y, fixes the in-plane
	''' directions: V = W × s and U = V × W, so U, V and W are mutually perpendicular. For example,
	''' if W comes out as (0,0,-1), s = (0,1,0) gives V = (1,0,0) and U = (0,1,0), and U × V =
	''' (0,0,-1) equals W. The plane is created inactive under a unique name built from baseName.
	''' </summary>
	Public Shared Function GetAxisPlane(ByVal axisSegment As GeoBase.IComSegment, ByVal baseName As String, Optional ByVal withView As Boolean = False) As Plane

		Dim W As GeoBase.IComVector = ComGeometryUtilities.GetComVector(axisSegment, True)
		W.Reverse()
		Dim s As GeoBase.IComVector = ComGeometryUtilities.ComYVector

		' Check for s and W same direction or opposite direction in which case s and W are parallel
		If ComGeometryUtilities.AreParallel(s, W) Then s = ComGeometryUtilities.ComXVector

		' Swapping the operands here or below would flip V and then U, leaving a frame left-handed
		' with respect to W. The switch to global X above matters because a helper parallel to W
		' gives a zero cross product and no V direction.
		Dim V As GeoBase.IComVector = ComGeometryUtilities.CrossProduct(W, s, True)

		Dim U As GeoBase.IComVector = ComGeometryUtilities.CrossProduct(V, W, True)

		Dim planeObj As Plane = CreatePlane(baseName, False)
		SetOriginAndVectors(planeObj, axisSegment.StartPoint, U, V, W)

		Return planeObj

	End Function

	''' <summary>
	''' Returns a new COM point at the structure's origin; the axes are not read.
	''' </summary>
	Public Shared Function GetOrigin(ByVal planeStructure As ESPPLANE) As Geo.ComPoint

		Return ComGeometryUtilities.GetComPoint(planeStructure.X, planeStructure.Y, planeStructure.Z)

	End Function

	''' <summary>
	''' Reuses a plane found by PlaneExists, matched by name ignoring case, and adds one only when
	''' none matches, so an existing plane keeps its origin and axes. makeActive activates the plane
	''' whether it was found or just added.
	''' </summary>
	Public Shared Function GetPlane(ByVal planeName As String, Optional ByVal makeActive As Boolean = True) As Plane

		Dim plane As Plane = Nothing
		Dim document As Document = EspritManager.Document
		If Not PlaneExists(planeName, plane) Then
			plane = document.Planes.Add(planeName)
		End If
		If makeActive Then document.ActivePlane = plane

		Return plane

	End Function

	''' <summary>
	''' A deferred query over the live Planes collection, so enumerating it later reflects planes
	''' added or removed in between. Cast(Of Plane) throws InvalidCastException during enumeration
	''' if an item is not a Plane.
	''' </summary>
	Public Shared Function GetPlanes() As IEnumerable(Of Plane)

		Return EspritManager.Document.Planes.Cast(Of Plane)()

	End Function

	''' <summary>
	''' Also deferred. CreatePlane passes it to GetUniqueStringName to test candidate names.
	''' </summary>
	Public Shared Function GetPlaneNames() As IEnumerable(Of String)

		Return From plane In GetPlanes() Select plane.Name

	End Function

	''' <summary>
	''' Always adds a new plane named with a fresh GUID string, so no check against existing names
	''' is needed and no existing plane is reused; TryGetWorkPlane is the lookup counterpart. With
	''' no origin given, the matrix's own P is used, and SetOriginAndVectors copies U, V and W from
	''' the matrix. The plane is neither activated nor marked IsWork here.
	''' </summary>
	Public Shared Function GetWorkPlane(
	 ByVal matrix As GeoBase.IComMatrix,
	 Optional ByVal originPoint As GeoBase.IComPoint = Nothing
	) As Plane

		Dim plane As Plane =
		 EspritManager _
		 .Document _
		 .Planes _
		 .Add(Guid.NewGuid.ToString())
		If originPoint Is Nothing Then originPoint = matrix.P
		SetOriginAndVectors(plane, originPoint, matrix)

		Return plane

	End Function

	''' <summary>
	''' Same as the optional-origin overload, with makeActive calling Plane.Activate after the axes
	''' are set. originPoint must be passed but may be Nothing, in which case matrix.P is used.
	''' </summary>
	Public Shared Function GetWorkPlane(
	 ByVal matrix As GeoBase.IComMatrix,
	 ByVal makeActive As Boolean,
	 ByVal originPoint As GeoBase.IComPoint
	) As Plane

		Dim plane As Plane =
		 EspritManager _
		 .Document _
		 .Planes _
		 .Add(Guid.NewGuid.ToString())
		If originPoint Is Nothing Then originPoint = matrix.P
		SetOriginAndVectors(plane, originPoint, matrix)
		If makeActive Then plane.Activate()

		Return plane

	End Function

	''' <summary>
	''' The plane takes origin and axes from the structure alone. A supplied originPoint is not used
	''' for placement; it receives the structure's origin through SetXyz.
	''' </summary>
	Public Shared Function GetWorkPlane(
	 ByVal planeSturcture As ESPPLANE,
	 Optional ByVal originPoint As GeoBase.IComPoint = Nothing
	) As Plane

		Dim plane As Plane =
		 EspritManager _
		 .Document _
		 .Planes _
		 .Add(Guid.NewGuid.ToString())
		If Not (originPoint Is Nothing) Then originPoint.SetXyz(planeSturcture.X, planeSturcture.Y, planeSturcture.Z)
		SetOriginAndVectors(plane, planeSturcture)

		Return plane

	End Function

	''' <summary>
	''' As the overload above, then activates the new plane when makeActive is True.
	''' </summary>
	Public Shared Function GetWorkPlane(
	 ByVal planeSturcture As ESPPLANE,
	 ByVal makeActive As Boolean,
	 ByVal originPoint As GeoBase.IComPoint
	) As Plane

		Dim plane As Plane =
		 EspritManager _
		 .Document _
		 .Planes _
		 .Add(Guid.NewGuid.ToString())
		If Not (originPoint Is Nothing) Then originPoint.SetXyz(planeSturcture.X, planeSturcture.Y, planeSturcture.Z)
		SetOriginAndVectors(plane, planeSturcture)
		If makeActive Then plane.Activate()

		Return plane

	End Function

	''' <summary>
	''' Deferred filter over GetPlanes that keeps planes whose IsWork flag is set.
	''' </summary>
	Public Shared Function GetWorkPlanes() As IEnumerable(Of Plane)

		Return From plane In GetPlanes() Where plane.IsWork

	End Function

	''' <summary>
	''' Packs a plane's origin into P and its axes into U, V and W of a new ComMatrix, the form the
	''' plane overloads of GetXYZGlobal pass on to ManipulateByMatrix.
	''' </summary>
	Public Shared Function GetPlaneMatrix(workPlane As IPlane) As Geo.ComMatrix

		Dim matrix = New Geo.ComMatrix

		With workPlane
			matrix.P.SetXyz(.X, .Y, .Z)
			matrix.U.SetXyz(.Ux, .Uy, .Uz)
			matrix.V.SetXyz(.Vx, .Vy, .Vz)
			matrix.W.SetXyz(.Wx, .Wy, .Wz)
		End With

		Return matrix

	End Function

	''' <summary>
	''' Chooses the origin by object type. For Notes it is the position of the first note, since the
	''' collection is indexed from 1. For arcs and circles it is the center point. For the feature
	''' and work-coordinate types it is the origin of their Plane, built as a new document Point.
	''' Any other type throws ArgumentOutOfRangeException.
	''' </summary>
	Public Shared Function GetPlaneOrigin(ByVal fromGraphicObject As IGraphicObject) As Point

		With fromGraphicObject
			Dim document As Document = .Document
			Select Case .GraphicObjectType
				Case EspritConstants.espGraphicObjectType.espNotes
					Dim mpNotes = DirectCast(fromGraphicObject, Notes)

					' An empty Notes collection skips this Return and falls out of the Select, so
					' the call ends at the final Return Nothing. Callers must handle a null result
					' for that case.
					If mpNotes.Count > 0 Then
						Dim mpNote = mpNotes(1)
						Return document.GetPoint(mpNote.X, mpNote.Y, mpNote.Z)
					End If

				Case EspritConstants.espGraphicObjectType.espArc
					Return CType(fromGraphicObject, Arc).CenterPoint

				Case EspritConstants.espGraphicObjectType.espCircle
					Return CType(fromGraphicObject, Circle).CenterPoint

				Case EspritConstants.espGraphicObjectType.espFeatureDraftConic
					With CType(fromGraphicObject, DraftConicFeature).Plane
						Return document.GetPoint(.X, .Y, .Z)
					End With

				Case EspritConstants.espGraphicObjectType.espFeatureChain
					With CType(fromGraphicObject, FeatureChain).Plane
						Return document.GetPoint(.X, .Y, .Z)
					End With

				Case EspritConstants.espGraphicObjectType.espFeaturePtop
					With CType(fromGraphicObject, FeaturePtop).Plane
						Return document.GetPoint(.X, .Y, .Z)
					End With

				Case EspritConstants.espGraphicObjectType.espFeatureSet
					With CType(fromGraphicObject, FeatureSet).Plane
						Return document.GetPoint(.X, .Y, .Z)
					End With

				Case EspritConstants.espGraphicObjectType.espFeatureFreeForm
					With CType(fromGraphicObject, FreeFormFeature).Plane
						Return document.GetPoint(.X, .Y, .Z)
					End With

				Case EspritConstants.espGraphicObjectType.espFeatureRuled
					With CType(fromGraphicObject, RuledFeature).Plane
						Return document.GetPoint(.X, .Y, .Z)
					End With

				Case EspritConstants.espGraphicObjectType.espWorkCoord
					With CType(fromGraphicObject, WorkCoordinate).Plane
						Return document.GetPoint(.X, .Y, .Z)
					End With

				Case Else
					Throw New ArgumentOutOfRangeException(
					 "fromGraphicObject",
					 "The given GraphicObject must have .CenterPoint or .Plane property.")
			End Select
		End With

		' Reached only from the empty Notes case; every other branch returns or throws.
		Return Nothing

	End Function

	''' <summary>
	''' Creates a document Point at the plane's origin rather than returning a stored point.
	''' </summary>
	Public Shared Function GetPlaneOrigin(ByVal plane As Plane) As Point

		With plane
			Return .Document.GetPoint(.X, .Y, .Z)
		End With

	End Function

	''' <summary>
	''' Fills all twelve fields of a fresh ESPPLANE. The other overloads funnel through this one or
	''' the point-and-vectors overload. Values are stored as given, with no normalization or
	''' perpendicularity check.
	''' </summary>
	Public Shared Function GetPlaneStructure(
	 ByVal X As Double,
	 ByVal Y As Double,
	 ByVal Z As Double,
	 ByVal Ux As Double,
	 ByVal Uy As Double,
	 ByVal Uz As Double,
	 ByVal Vx As Double,
	 ByVal Vy As Double,
	 ByVal Vz As Double,
	 ByVal Wx As Double,
	 ByVal Wy As Double,
	 ByVal Wz As Double
	) As ESPPLANE

		Dim planeStructure As ESPPLANE

		planeStructure.X = X
		planeStructure.Y = Y
		planeStructure.Z = Z
		planeStructure.Ux = Ux
		planeStructure.Uy = Uy
		planeStructure.Uz = Uz
		planeStructure.Vx = Vx
		planeStructure.Vy = Vy
		planeStructure.Vz = Vz
		planeStructure.Wx = Wx
		planeStructure.Wy = Wy
		planeStructure.Wz = Wz

		Return planeStructure

	End Function

	''' <summary>
	''' Reads coordinates straight into the structure's fields through GetXyz's ByRef outputs.
	''' </summary>
	Public Shared Function GetPlaneStructure(
	 ByVal origin As GeoBase.IComPoint,
	 ByVal U As GeoBase.IComVector,
	 ByVal V As GeoBase.IComVector,
	 ByVal W As GeoBase.IComVector
	) As ESPPLANE

		Dim planeStructure As ESPPLANE

		origin.GetXyz(planeStructure.X, planeStructure.Y, planeStructure.Z)
		U.GetXyz(planeStructure.Ux, planeStructure.Uy, planeStructure.Uz)
		V.GetXyz(planeStructure.Vx, planeStructure.Vy, planeStructure.Vz)
		W.GetXyz(planeStructure.Wx, planeStructure.Wy, planeStructure.Wz)

		Return planeStructure

	End Function

	Public Shared Function GetPlaneStructure(ByVal arc As IArc) As ESPPLANE

		With arc
			Return GetPlaneStructure(.X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz)
		End With

	End Function

	''' <summary>
	''' Only U and V are read from the COM arc, so W is computed as U × V, giving a right-handed
	''' frame with the arc's center as origin. The COM circle overload below does the same.
	''' </summary>
	Public Shared Function GetPlaneStructure(ByVal arc As GeoBase.IComArc) As ESPPLANE

		With arc
			Dim W As GeoBase.IComVector = ComGeometryUtilities.GeoUtility.CrossProduct(.U, .V)
			Return GetPlaneStructure(.CenterPoint, .U, .V, W)
		End With

	End Function

	Public Shared Function GetPlaneStructure(ByVal circle As ICircle) As ESPPLANE

		With circle
			Return GetPlaneStructure(.X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz)
		End With

	End Function

	Public Shared Function GetPlaneStructure(ByVal circle As GeoBase.IComCircle) As ESPPLANE

		With circle
			Dim W As GeoBase.IComVector = ComGeometryUtilities.GeoUtility.CrossProduct(.U, .V)
			Return GetPlaneStructure(.CenterPoint, .U, .V, W)
		End With

	End Function

	''' <summary>
	''' The matrix P becomes the origin.
	''' </summary>
	Public Shared Function GetPlaneStructure(ByVal matrix As GeoBase.IComMatrix) As ESPPLANE

		With matrix
			Return GetPlaneStructure(.P, .U, .V, .W)
		End With

	End Function

	Public Shared Function GetPlaneStructure(ByVal plane As IPlane) As ESPPLANE

		With plane
			Return GetPlaneStructure(.X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz)
		End With

	End Function

	''' <summary>
	''' Reads one plane axis into a ComVector through ComGeometryUtilities.GetComVector. The V and W
	''' variants do the same for the other axes, and the AreParallel overloads use the W ones.
	''' </summary>
	Public Shared Function GetUVector(ByVal plane As Plane) As Geo.ComVector

		With plane
			Return ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
		End With

	End Function

	Public Shared Function GetUVector(ByVal plane As ESPPLANE) As Geo.ComVector

		With plane
			Return ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
		End With

	End Function

	Public Shared Function GetVVector(ByVal plane As Plane) As Geo.ComVector

		With plane
			Return ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
		End With

	End Function

	Public Shared Function GetVVector(ByVal plane As ESPPLANE) As Geo.ComVector

		With plane
			Return ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
		End With

	End Function

	Public Shared Function GetWVector(ByVal plane As Plane) As Geo.ComVector

		With plane
			Return ComGeometryUtilities.GetComVector(.Wx, .Wy, .Wz, True)
		End With

	End Function

	Public Shared Function GetWVector(ByVal plane As ESPPLANE) As Geo.ComVector

		With plane
			Return ComGeometryUtilities.GetComVector(.Wx, .Wy, .Wz, True)
		End With

	End Function

	''' <summary>
	''' Transforms the point by the matrix through IManipulation.ManipulateByMatrix. An exception
	''' from that call or from casting its result gives Nothing. The DirectCast of the input point
	''' sits before the Try, so a point without IManipulation still throws.
	''' </summary>
	Public Shared Function GetXYZGlobal(
		 ByVal point As GeoBase.IComPoint,
		 ByVal matrix As GeoBase.IComMatrix
		 ) As Geo.ComPoint

		Dim mani As GeoBase.IManipulation = DirectCast(point, GeoBase.IManipulation)
		Try
			Return DirectCast(mani.ManipulateByMatrix(matrix, True), Geo.ComPoint)
		Catch e As Exception
			Return Nothing
		End Try

	End Function

	''' <summary>
	''' On failure returns False and leaves returnXYZCoordinates as it was. On success
	''' returnXYZCoordinates receives a new three-element array holding X, Y, Z.
	''' </summary>
	Public Shared Function GetXYZGlobal(
	 ByVal point As GeoBase.IComPoint,
	 ByVal matrix As GeoBase.IComMatrix,
	 ByRef returnXYZCoordinates As Double()
	) As Boolean

		Dim XYZ(2) As Double
		If Not GetXYZGlobal(point, matrix, XYZ(0), XYZ(1), XYZ(2)) _
		Then Return False
		returnXYZCoordinates = XYZ
		Return True

	End Function

	''' <summary>
	''' Returns False when the transform gives Nothing, leaving the three outputs untouched.
	''' </summary>
	Public Shared Function GetXYZGlobal(
	 ByVal point As GeoBase.IComPoint,
	 ByVal matrix As GeoBase.IComMatrix,
	 ByRef returnX As Double,
	 ByRef returnY As Double,
	 ByRef returnZ As Double
	) As Boolean

		Dim globalPoint As Geo.ComPoint = GetXYZGlobal(point, matrix)
		If globalPoint Is Nothing Then Return False

		globalPoint.GetXyz(returnX, returnY, returnZ)
		Return True

	End Function

	''' <summary>
	''' The plane overloads build the matrix with GetPlaneMatrix and defer to the matrix versions,
	''' so they share the same failure rules.
	''' </summary>
	Public Shared Function GetXYZGlobal(
	 ByVal point As GeoBase.IComPoint,
	 ByVal plane As IPlane
	) As Geo.ComPoint

		Return GetXYZGlobal(point, GetPlaneMatrix(plane))

	End Function

	Public Shared Function GetXYZGlobal(
	 ByVal point As GeoBase.IComPoint,
	 ByVal plane As IPlane,
	 ByRef returnXYZCoordinates As Double()
	) As Boolean

		Return GetXYZGlobal(point, GetPlaneMatrix(plane), returnXYZCoordinates)

	End Function

	Public Shared Function GetXYZGlobal(
	 ByVal point As GeoBase.IComPoint,
	 ByVal plane As IPlane,
	 ByRef returnX As Double,
	 ByRef returnY As Double,
	 ByRef returnZ As Double
	) As Boolean

		Return GetXYZGlobal(point, GetPlaneMatrix(plane), returnX, returnY, returnZ)

	End Function

	''' <summary>
	''' These overloads only unpack the point and choose the frame; the arithmetic lives in the
	''' matrix, ESPPLANE and Plane versions further down. For arcs and circles the frame comes from
	''' GetPlaneStructure, so W is U × V.
	''' </summary>
	Public Shared Sub GetXYZLocal(ByVal point As GeoBase.IComPoint, ByVal arc As GeoBase.IComArc, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(GetPlaneStructure(arc), .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As GeoBase.IComPoint, ByVal circle As GeoBase.IComCircle, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(GetPlaneStructure(circle), .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As Point, ByVal plane As ESPPLANE, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(plane, .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As GeoBase.IComPoint, ByVal matrix As GeoBase.IComMatrix, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(matrix, .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As GeoBase.IComPoint, ByVal plane As ESPPLANE, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(plane, .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	''' <summary>
	''' Local coordinates are dot products of the offset from origin P with each axis. They are true
	''' local coordinates only when U, V and W are unit length and mutually perpendicular; otherwise
	''' the results are scaled or skewed projections. Example: P = (10,0,0), U = (0,1,0), V =
	''' (0,0,1), W = (1,0,0) and point (12,3,4) give offset (2,3,4), so local X = 3, Y = 4 and Z =
	''' 2.
	''' </summary>
	Public Shared Sub GetXYZLocal(ByVal matrix As GeoBase.IComMatrix, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With matrix
			Dim XYZ() As Double = {X - .P.X, Y - .P.Y, Z - .P.Z}

			returnX = ((XYZ(0) * .U.X) + (XYZ(1) * .U.Y) + (XYZ(2) * .U.Z))
			returnY = ((XYZ(0) * .V.X) + (XYZ(1) * .V.Y) + (XYZ(2) * .V.Z))
			returnZ = ((XYZ(0) * .W.X) + (XYZ(1) * .W.Y) + (XYZ(2) * .W.Z))
		End With

	End Sub

	''' <summary>
	''' The same projection, reading an ESPPLANE's fields.
	''' </summary>
	Public Shared Sub GetXYZLocal(ByVal plane As ESPPLANE, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With plane
			Dim XYZ() As Double = {X - .X, Y - .Y, Z - .Z}

			returnX = ((XYZ(0) * .Ux) + (XYZ(1) * .Uy) + (XYZ(2) * .Uz))
			returnY = ((XYZ(0) * .Vx) + (XYZ(1) * .Vy) + (XYZ(2) * .Vz))
			returnZ = ((XYZ(0) * .Wx) + (XYZ(1) * .Wy) + (XYZ(2) * .Wz))
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As Point, ByVal plane As Plane, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(plane, .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As GeoBase.IComPoint, ByVal plane As Plane, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(plane, .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	''' <summary>
	''' The same projection against a live Plane's properties. LocalX, LocalY and LocalZ each
	''' compute one component of this result.
	''' </summary>
	Public Shared Sub GetXYZLocal(ByVal plane As Plane, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With plane
			Dim XYZ() As Double = {X - .X, Y - .Y, Z - .Z}

			returnX = ((XYZ(0) * .Ux) + (XYZ(1) * .Uy) + (XYZ(2) * .Uz))
			returnY = ((XYZ(0) * .Vx) + (XYZ(1) * .Vy) + (XYZ(2) * .Vz))
			returnZ = ((XYZ(0) * .Wx) + (XYZ(1) * .Wy) + (XYZ(2) * .Wz))
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As Point, ByVal workCoordinate As WorkCoordinate, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(workCoordinate, .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	Public Shared Sub GetXYZLocal(ByVal point As GeoBase.IComPoint, ByVal workCoordinate As WorkCoordinate, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		With point
			GetXYZLocal(workCoordinate, .X, .Y, .Z, returnX, returnY, returnZ)
		End With

	End Sub

	''' <summary>
	''' A work coordinate is converted through its Plane, so both work-coordinate overloads above
	''' end here.
	''' </summary>
	Public Shared Sub GetXYZLocal(ByVal workCoordinate As WorkCoordinate, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef returnX As Double, ByRef returnY As Double, ByRef returnZ As Double)

		GetXYZLocal(workCoordinate.Plane, X, Y, Z, returnX, returnY, returnZ)

	End Sub

	''' <summary>
	''' Compares names with the default String.Equals, which is ordinal and case-sensitive, unlike
	''' PlaneExists, which ignores case.
	''' </summary>
	Public Shared Function IsActive(plane As Plane) As Boolean

		Return plane.Name.Equals(plane.Document.ActivePlane.Name)

	End Function

	''' <summary>
	''' The global plane: origin at zero, U along X, V along Y, W along Z. It is built on first use
	''' and cached.
	''' </summary>
	Public Shared Function GetXYZPlaneStructure() As ESPPLANE

		If Not XYZPlaneStructure.HasValue _
		Then XYZPlaneStructure = GetPlaneStructure(0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1)

		Return XYZPlaneStructure.Value

	End Function

	''' <summary>
	''' Lookup order: first any work plane whose origin and axes match the structure within
	''' tolerance, whatever its name; then any plane named XYZ, whatever its orientation; only then
	''' a new plane named XYZ, set to the structure. The created plane is neither marked as a work
	''' plane nor activated.
	''' </summary>
	Public Shared Function GetXYZPlane() As Plane

		Dim plane As Plane = Nothing
		Dim [structure] As ESPPLANE = GetXYZPlaneStructure()
		If TryGetWorkPlane([structure], plane) Then Return plane
		If PlaneExists(XYZPlaneName, plane) Then Return plane
		plane = EspritManager.Document.Planes.Add(XYZPlaneName)
		SetOriginAndVectors(plane, [structure])
		Return plane

	End Function

	''' <summary>
	''' U along global Y, V along Z, W along X, origin at zero.
	''' </summary>
	Public Shared Function GetYZXPlaneStructure() As ESPPLANE

		If Not YZXPlaneStructure.HasValue _
		Then YZXPlaneStructure = GetPlaneStructure(0, 0, 0, 0, 1, 0, 0, 0, 1, 1, 0, 0)

		Return YZXPlaneStructure.Value

	End Function

	''' <summary>
	''' Same lookup order as GetXYZPlane, using the YZX name and structure.
	''' </summary>
	Public Shared Function GetYZXPlane() As Plane

		Dim plane As Plane = Nothing
		Dim [structure] As ESPPLANE = GetYZXPlaneStructure()
		If TryGetWorkPlane([structure], plane) Then Return plane
		If PlaneExists(YZXPlaneName, plane) Then Return plane
		plane = EspritManager.Document.Planes.Add(YZXPlaneName)
		SetOriginAndVectors(plane, [structure])
		Return plane

	End Function

	''' <summary>
	''' U along global Z, V along X, W along Y, origin at zero.
	''' </summary>
	Public Shared Function GetZXYPlaneStructure() As ESPPLANE

		If Not ZXYPlaneStructure.HasValue _
		Then ZXYPlaneStructure = GetPlaneStructure(0, 0, 0, 0, 0, 1, 1, 0, 0, 0, 1, 0)

		Return ZXYPlaneStructure.Value

	End Function

	''' <summary>
	''' Same lookup order as GetXYZPlane, using the ZXY name and structure.
	''' </summary>
	Public Shared Function GetZXYPlane() As Plane

		Dim plane As Plane = Nothing
		Dim [structure] As ESPPLANE = GetZXYPlaneStructure()
		If TryGetWorkPlane([structure], plane) Then Return plane
		If PlaneExists(ZXYPlaneName, plane) Then Return plane
		plane = EspritManager.Document.Planes.Add(ZXYPlaneName)
		SetOriginAndVectors(plane, [structure])
		Return plane

	End Function

	''' <summary>
	''' Tests only the W vectors. True means the plane's W lines up with global Z, whatever its
	''' origin or in-plane rotation. The YZX and ZXY variants test against X and Y in the same way.
	''' </summary>
	Public Shared Function IsParallelToXYZ(ByVal plane As Plane) As Boolean

		Return AreParallel(plane, GetXYZPlaneStructure, Nothing)

	End Function

	Public Shared Function IsParallelToXYZ(ByVal plane As ESPPLANE) As Boolean

		Return AreParallel(plane, GetXYZPlaneStructure, Nothing)

	End Function

	Public Shared Function IsParallelToYZX(ByVal plane As Plane) As Boolean

		Return AreParallel(plane, GetYZXPlaneStructure, Nothing)

	End Function

	Public Shared Function IsParallelToYZX(ByVal plane As ESPPLANE) As Boolean

		Return AreParallel(plane, GetYZXPlaneStructure, Nothing)

	End Function

	Public Shared Function IsParallelToZXY(ByVal plane As Plane) As Boolean

		Return AreParallel(plane, GetZXYPlaneStructure, Nothing)

	End Function

	Public Shared Function IsParallelToZXY(ByVal plane As ESPPLANE) As Boolean

		Return AreParallel(plane, GetZXYPlaneStructure, Nothing)

	End Function

	''' <summary>
	''' Compares origin and all three axes component by component with EqualWithinTolerance and
	''' stops at the first mismatch. Two structures with the same origin and W but U and V turned
	''' within the plane are not the same.
	''' </summary>
	Public Shared Function IsSame(ByVal firstPlaneStructure As ESPPLANE, ByVal secondPlaneStructure As ESPPLANE) As Boolean

		With firstPlaneStructure
			If Not SystemToleranceProvider.EqualWithinTolerance(.X, secondPlaneStructure.X) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Y, secondPlaneStructure.Y) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Z, secondPlaneStructure.Z) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Ux, secondPlaneStructure.Ux) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Uy, secondPlaneStructure.Uy) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Uz, secondPlaneStructure.Uz) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Vx, secondPlaneStructure.Vx) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Vy, secondPlaneStructure.Vy) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Vz, secondPlaneStructure.Vz) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Wx, secondPlaneStructure.Wx) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Wy, secondPlaneStructure.Wy) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Wz, secondPlaneStructure.Wz) Then Return False

		End With

		Return True

	End Function

	''' <summary>
	''' The same check for two live planes; names and IsWork are not compared.
	''' </summary>
	Public Shared Function IsSame(ByVal firstPlane As Plane, ByVal secondPlane As Plane) As Boolean

		With firstPlane
			If Not SystemToleranceProvider.EqualWithinTolerance(.X, secondPlane.X) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Y, secondPlane.Y) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Z, secondPlane.Z) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Ux, secondPlane.Ux) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Uy, secondPlane.Uy) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Uz, secondPlane.Uz) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Vx, secondPlane.Vx) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Vy, secondPlane.Vy) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Vz, secondPlane.Vz) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Wx, secondPlane.Wx) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Wy, secondPlane.Wy) Then Return False
			If Not SystemToleranceProvider.EqualWithinTolerance(.Wz, secondPlane.Wz) Then Return False

		End With

		Return True

	End Function

	''' <summary>
	''' Exact-orientation tests, unlike the IsParallelTo family: the origin must be at zero and each
	''' axis must match the standard structure within tolerance.
	''' </summary>
	Public Shared Function IsXYZ(ByVal planeStructure As ESPPLANE) As Boolean

		Return IsSame(planeStructure, GetXYZPlaneStructure)

	End Function

	Public Shared Function IsYZX(ByVal planeStructure As ESPPLANE) As Boolean

		Return IsSame(planeStructure, GetYZXPlaneStructure)

	End Function

	Public Shared Function IsZXY(ByVal planeStructure As ESPPLANE) As Boolean

		Return IsSame(planeStructure, GetZXYPlaneStructure)

	End Function

	''' <summary>
	''' The dot product of the point's offset from the plane origin with U; LocalY and LocalZ use V
	''' and W instead. With the GetXYZLocal example, LocalX = 3, LocalY = 4 and LocalZ = 2.
	''' </summary>
	Public Shared Function LocalX(
	 ByVal point As GeoBase.IComPoint,
	 ByVal localPlane As Plane
	) As Double

		With localPlane
			Return ((point.X - .X) * .Ux) + ((point.Y - .Y) * .Uy) + ((point.Z - .Z) * .Uz)
		End With

	End Function

	Public Shared Function LocalX(
	 ByVal point As Point,
	 ByVal localPlane As Plane
	) As Double

		With localPlane
			Return ((point.X - .X) * .Ux) + ((point.Y - .Y) * .Uy) + ((point.Z - .Z) * .Uz)
		End With

	End Function

	Public Shared Function LocalY(
	 ByVal point As GeoBase.IComPoint,
	 ByVal localPlane As Plane
	) As Double

		With localPlane
			Return ((point.X - .X) * .Vx) + ((point.Y - .Y) * .Vy) + ((point.Z - .Z) * .Vz)
		End With

	End Function

	Public Shared Function LocalY(
	 ByVal point As Point,
	 ByVal localPlane As Plane
	) As Double

		With localPlane
			Return ((point.X - .X) * .Vx) + ((point.Y - .Y) * .Vy) + ((point.Z - .Z) * .Vz)
		End With

	End Function

	Public Shared Function LocalZ(
	 ByVal point As GeoBase.IComPoint,
	 ByVal localPlane As Plane
	) As Double

		With localPlane
			Return ((point.X - .X) * .Wx) + ((point.Y - .Y) * .Wy) + ((point.Z - .Z) * .Wz)
		End With

	End Function

	Public Shared Function LocalZ(
	 ByVal point As Point,
	 ByVal localPlane As Plane
	) As Double

		With localPlane
			Return ((point.X - .X) * .Wx) + ((point.Y - .Y) * .Wy) + ((point.Z - .Z) * .Wz)
		End With

	End Function

	''' <summary>
	''' Changes only the origin. Axes and name stay, and the same plane is returned for chaining.
	''' </summary>
	Public Shared Function MovePlaneToPoint(ByVal plane As Plane, ByVal destination As IPoint) As Plane

		plane.X = destination.X
		plane.Y = destination.Y
		plane.Z = destination.Z

		Return plane

	End Function

	Public Shared Function MovePlaneToPoint(ByVal plane As Plane, ByVal destination As GeoBase.IComPoint) As Plane

		plane.X = destination.X
		plane.Y = destination.Y
		plane.Z = destination.Z

		Return plane

	End Function

	''' <summary>
	''' Origin only. Each coordinate difference is tested with OverTolerance, so a match means the
	''' origin falls within a per-axis tolerance box.
	''' </summary>
	Public Shared Function OriginsMatch(ByVal plane As Plane, ByVal planeStructure As ESPPLANE) As Boolean

		With plane
			If SystemToleranceProvider.OverTolerance(.X - planeStructure.X) Then Return False
			If SystemToleranceProvider.OverTolerance(.Y - planeStructure.Y) Then Return False
			If SystemToleranceProvider.OverTolerance(.Z - planeStructure.Z) Then Return False
		End With

		Return True

	End Function

	''' <summary>
	''' Used by TryGetPlane and TryGetWorkPlane. All twelve origin and axis components must be
	''' within tolerance, each judged by OverTolerance on its difference.
	''' </summary>
	Public Shared Function OriginsAndVectorsMatch(ByVal plane As Plane, ByVal planeMatrix As GeoBase.IComMatrix) As Boolean

		With plane
			If SystemToleranceProvider.OverTolerance(.X - planeMatrix.P.X) Then Return False
			If SystemToleranceProvider.OverTolerance(.Y - planeMatrix.P.Y) Then Return False
			If SystemToleranceProvider.OverTolerance(.Z - planeMatrix.P.Z) Then Return False

			If SystemToleranceProvider.OverTolerance(.Ux - planeMatrix.U.X) Then Return False
			If SystemToleranceProvider.OverTolerance(.Uy - planeMatrix.U.Y) Then Return False
			If SystemToleranceProvider.OverTolerance(.Uz - planeMatrix.U.Z) Then Return False

			If SystemToleranceProvider.OverTolerance(.Vx - planeMatrix.V.X) Then Return False
			If SystemToleranceProvider.OverTolerance(.Vy - planeMatrix.V.Y) Then Return False
			If SystemToleranceProvider.OverTolerance(.Vz - planeMatrix.V.Z) Then Return False

			If SystemToleranceProvider.OverTolerance(.Wx - planeMatrix.W.X) Then Return False
			If SystemToleranceProvider.OverTolerance(.Wy - planeMatrix.W.Y) Then Return False
			If SystemToleranceProvider.OverTolerance(.Wz - planeMatrix.W.Z) Then Return False
		End With

		Return True

	End Function

	''' <summary>
	''' The same test against an ESPPLANE.
	''' </summary>
	Public Shared Function OriginsAndVectorsMatch(ByVal plane As Plane, ByVal planeStructure As ESPPLANE) As Boolean

		With plane
			If SystemToleranceProvider.OverTolerance(.X - planeStructure.X) Then Return False
			If SystemToleranceProvider.OverTolerance(.Y - planeStructure.Y) Then Return False
			If SystemToleranceProvider.OverTolerance(.Z - planeStructure.Z) Then Return False

			If SystemToleranceProvider.OverTolerance(.Ux - planeStructure.Ux) Then Return False
			If SystemToleranceProvider.OverTolerance(.Uy - planeStructure.Uy) Then Return False
			If SystemToleranceProvider.OverTolerance(.Uz - planeStructure.Uz) Then Return False

			If SystemToleranceProvider.OverTolerance(.Vx - planeStructure.Vx) Then Return False
			If SystemToleranceProvider.OverTolerance(.Vy - planeStructure.Vy) Then Return False
			If SystemToleranceProvider.OverTolerance(.Vz - planeStructure.Vz) Then Return False

			If SystemToleranceProvider.OverTolerance(.Wx - planeStructure.Wx) Then Return False
			If SystemToleranceProvider.OverTolerance(.Wy - planeStructure.Wy) Then Return False
			If SystemToleranceProvider.OverTolerance(.Wz - planeStructure.Wz) Then Return False
		End With

		Return True

	End Function

	''' <summary>
	''' Casts the Esprit points to COM points and defers; the cast requires the IPoint objects to
	''' also implement IComPoint.
	''' </summary>
	Public Shared Function Plane3Points(ByVal planeName As String, ByVal point1 As IPoint, ByVal point2 As IPoint, ByVal point3 As IPoint,
										Optional ByVal isWorkPlane As Boolean = True, Optional ByVal isViewPlane As Boolean = False, Optional ByVal makeActive As Boolean = True) As Plane

		Return Plane3Points(planeName, CType(point1, GeoBase.IComPoint), CType(point2, GeoBase.IComPoint), CType(point3, GeoBase.IComPoint), isWorkPlane, isViewPlane, makeActive)
	End Function

	''' <summary>
	''' Builds the frame from three points. U runs from point1 toward point2, and W is perpendicular
	''' to U and to point1→point3. V is then recomputed as W × U, so it is perpendicular to both
	''' even when point3 does not lie at a right angle. The points must not be collinear, or the
	''' first cross product has no direction. Example: (0,0,0), (2,0,0) and (1,1,0) give U along +X,
	''' W along +Z and V along +Y.
	''' </summary>
	Public Shared Function Plane3Points(ByVal planeName As String, ByVal point1 As GeoBase.IComPoint, ByVal point2 As GeoBase.IComPoint, ByVal point3 As GeoBase.IComPoint,
										Optional ByVal isWorkPlane As Boolean = True, Optional ByVal isViewPlane As Boolean = False, Optional ByVal makeActive As Boolean = True) As Plane

		' Reuses a plane that already has planeName, so its orientation is overwritten.
		Dim plane As Plane = GetPlane(planeName, False)
		Dim vector(2) As Geo.ComVector

		vector(0) = ComGeometryUtilities.GetComVector(point1, point2, True)
		vector(1) = ComGeometryUtilities.GetComVector(point1, point3, True)
		Dim geoUtil As EspritGeometryRoutines.GeoUtility = ComGeometryUtilities.GeoUtility

		vector(2) = CType(ComGeometryUtilities.CrossProduct(vector(0), vector(1), True), Geo.ComVector)
		' vector(1) is replaced here. Before this line it held the point1→point3 direction, which
		' is needed only for the cross product above.
		vector(1) = CType(geoUtil.CrossProduct(vector(2), vector(0)), Geo.ComVector)

		SetOriginAndVectors(plane, point1, vector(0), vector(1), vector(2))
		With plane
			' IsWork is written on every call, so a reused plane loses an earlier work flag when
			' isWorkPlane is False.
			.IsWork = isWorkPlane
			If makeActive Then .Activate()
		End With

		Return plane
	End Function

	''' <summary>
	''' Planes.Item may throw for an unknown name; the exception is swallowed and returnPlane stays
	''' Nothing. A found plane counts only if its name equals the request ignoring case. When Item
	''' returns a plane whose name does not match, the result is False but returnPlane still holds
	''' that plane.
	''' </summary>
	Public Shared Function PlaneExists(ByVal name As String, Optional ByRef returnPlane As Plane = Nothing) As Boolean

		returnPlane = Nothing
		Try
			returnPlane = EspritManager.Document.Planes.Item(name)
		Catch e As Exception

		End Try

		Return (Not returnPlane Is Nothing) AndAlso returnPlane.Name.Equals(name, StringComparison.OrdinalIgnoreCase)

	End Function

	''' <summary>
	''' Removes by name through the string overload.
	''' </summary>
	Public Shared Function RemovePlane(plane As Plane) As Boolean

		Return RemovePlane(plane.Name)

	End Function

	''' <summary>
	''' Success is judged by whether the collection's Count dropped, not by the Remove call itself.
	''' Any exception during removal gives False.
	''' </summary>
	Public Shared Function RemovePlane(planeName As String) As Boolean

		Dim document As Document = EspritManager.Document
		Dim countBefore As Integer = document.Planes.Count
		Try
			document.Planes.Remove(planeName)
			Return (document.Planes.Count < countBefore)

		Catch e As Exception

			Return False

		End Try

	End Function

	''' <summary>
	''' A half turn (π) through the second RotateUVW angle; ReverseWV uses the first. Both act on a
	''' clone when given a standard plane.
	''' </summary>
	Public Shared Function ReverseWU(ByVal plane As Plane) As Plane

		plane = CloneIfPrimary(plane)
		plane.RotateUVW(0, Math.PI, 0)
		Return plane

	End Function

	Public Shared Function ReverseWV(ByVal plane As Plane) As Plane

		plane = CloneIfPrimary(plane)
		plane.RotateUVW(Math.PI, 0, 0)
		Return plane

	End Function

	''' <summary>
	''' A single quarter turn through the third RotateUVW angle. RotatePlaneMinus90 turns the same
	''' amount with the opposite sign, so one undoes the other.
	''' </summary>
	Public Shared Function RotatePlanePlus90(ByVal plane As Plane) As Plane

		plane = CloneIfPrimary(plane)
		plane.RotateUVW(0, 0, CCW90)
		Return plane

	End Function

	Public Shared Function RotatePlaneMinus90(ByVal plane As Plane) As Plane

		plane = CloneIfPrimary(plane)
		plane.RotateUVW(0, 0, CW90)
		Return plane

	End Function

	''' <summary>
	''' Unpacks the structure into the twelve-value overload.
	''' </summary>
	Public Shared Function SetOriginAndVectors(
	 ByVal plane As Plane,
	 ByVal originAndVectors As ESPPLANE
	) As Plane

		Return SetOriginAndVectors(
		 plane,
		 originAndVectors.X,
		 originAndVectors.Y,
		 originAndVectors.Z,
		 originAndVectors.Ux,
		 originAndVectors.Uy,
		 originAndVectors.Uz,
		 originAndVectors.Vx,
		 originAndVectors.Vy,
		 originAndVectors.Vz,
		 originAndVectors.Wx,
		 originAndVectors.Wy,
		 originAndVectors.Wz
		 )

	End Function

	''' <summary>
	''' Core writer: each SetOriginAndVectors overload ends here or in the point-and-vectors
	''' version. Values are written one property at a time, exactly as given, with no normalization.
	''' </summary>
	Public Shared Function SetOriginAndVectors(
	 ByVal plane As Plane,
	 ByVal X As Double,
	 ByVal Y As Double,
	 ByVal Z As Double,
	 ByVal ux As Double,
	 ByVal uy As Double,
	 ByVal uz As Double,
	 ByVal vx As Double,
	 ByVal vy As Double,
	 ByVal vz As Double,
	 ByVal Wx As Double,
	 ByVal Wy As Double,
	 ByVal Wz As Double
	) As Plane

		plane.X = X
		plane.Y = Y
		plane.Z = Z
		plane.Ux = ux
		plane.Uy = uy
		plane.Uz = uz
		plane.Vx = vx
		plane.Vy = vy
		plane.Vz = vz
		plane.Wx = Wx
		plane.Wy = Wy
		plane.Wz = Wz
		Return plane

	End Function

	''' <summary>
	''' Casts the Esprit point to a COM point; the cast requires an IPoint that also implements
	''' IComPoint.
	''' </summary>
	Public Shared Function SetOriginAndVectors(
	 ByVal plane As Plane, originPoint As IPoint, uVector As GeoBase.IComVector, vVector As GeoBase.IComVector, WVector As GeoBase.IComVector
	) As Plane

		Return SetOriginAndVectors(plane, CType(originPoint, GeoBase.IComPoint), uVector, vVector, WVector)

	End Function
	''' <summary>
	''' The matrix's P is not read here. The origin comes from originPoint, which GetWorkPlane fills
	''' from P when its caller gives none.
	''' </summary>
	Public Shared Function SetOriginAndVectors(
	 ByVal plane As Plane,
	 ByVal originPoint As GeoBase.IComPoint,
	 ByVal matrix As GeoBase.IComMatrix
	) As Plane

		With matrix
			Return SetOriginAndVectors(plane, originPoint, .U, .V, .W)
		End With

	End Function

	''' <summary>
	''' Copies the origin and axis components property by property from the given point and vectors.
	''' </summary>
	Public Shared Function SetOriginAndVectors(
	 ByVal plane As Plane,
	 ByVal originPoint As GeoBase.IComPoint,
	 ByVal uVector As GeoBase.IComVector,
	 ByVal vVector As GeoBase.IComVector,
	 ByVal WVector As GeoBase.IComVector
	) As Plane

		plane.X = originPoint.X
		plane.Y = originPoint.Y
		plane.Z = originPoint.Z
		plane.Ux = uVector.X
		plane.Uy = uVector.Y
		plane.Uz = uVector.Z
		plane.Vx = vVector.X
		plane.Vy = vVector.Y
		plane.Vz = vVector.Z
		plane.Wx = WVector.X
		plane.Wy = WVector.Y
		plane.Wz = WVector.Z
		Return plane

	End Function

	''' <summary>
	''' Places the plane at the arc's origin with the arc's own axes; the circle overload does the
	''' same.
	''' </summary>
	Public Shared Function SetOriginAndVectors(ByVal plane As Plane, ByVal arc As Arc) As Plane

		With arc
			Return SetOriginAndVectors(plane, .X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz)
		End With

	End Function

	Public Shared Function SetOriginAndVectors(ByVal plane As Plane, ByVal circle As Circle) As Plane

		With circle
			Return SetOriginAndVectors(plane, .X, .Y, .Z, .Ux, .Uy, .Uz, .Vx, .Vy, .Vz, .Wx, .Wy, .Wz)
		End With

	End Function

	''' <summary>
	''' Origin only; the axes are unchanged, as in MovePlaneToPoint but with raw coordinates.
	''' </summary>
	Public Shared Function SetPlaneOrigin(ByVal plane As Plane, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Plane

		plane.X = X
		plane.Y = Y
		plane.Z = Z
		Return plane

	End Function

	''' <summary>
	''' Axes only; the origin is unchanged.
	''' </summary>
	Public Shared Function SetPlaneVectors(
	 ByVal plane As Plane, ByVal ux As Double, ByVal uy As Double, ByVal uz As Double, ByVal vx As Double, ByVal vy As Double, ByVal vz As Double,
	 ByVal Wx As Double, ByVal Wy As Double, ByVal Wz As Double
	) As Plane

		plane.Ux = ux
		plane.Uy = uy
		plane.Uz = uz
		plane.Vx = vx
		plane.Vy = vy
		plane.Vz = vz
		plane.Wx = Wx
		plane.Wy = Wy
		plane.Wz = Wz
		Return plane

	End Function

	Public Shared Function SetPlaneVectors(ByVal plane As Plane, ByVal matrix As GeoBase.IComMatrix) As Plane

		With matrix
			Return SetPlaneVectors(plane, .U.X, .U.Y, .U.Z, .V.X, .V.Y, .V.Z, .W.X, .W.Y, .W.Z)
		End With

	End Function

	''' <summary>
	''' The ByRef returnPlane doubles as the loop variable, so on a match it already holds the
	''' plane. The first matching plane in collection order wins. With no match, returnPlane is
	''' reset to Nothing.
	''' </summary>
	Public Shared Function TryGetPlane(
	 ByVal matchingOriginAndVectors As ESPPLANE,
	 Optional ByRef returnPlane As Plane = Nothing
	) As Boolean

		For Each returnPlane In EspritManager.Document.Planes

			If OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) Then
				Return True
			End If
		Next
		returnPlane = Nothing
		Return False

	End Function

	Public Shared Function TryGetPlane(
	 ByVal matchingOriginAndVectors As GeoBase.IComMatrix,
	 Optional ByRef returnPlane As Plane = Nothing
	) As Boolean

		For Each returnPlane In EspritManager.Document.Planes

			If OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) Then
				Return True
			End If
		Next
		returnPlane = Nothing
		Return False

	End Function

	''' <summary>
	''' As TryGetPlane, but planes without IsWork are skipped. The standard-plane getters call this
	''' before looking up by name.
	''' </summary>
	Public Shared Function TryGetWorkPlane(
	 ByVal matchingOriginAndVectors As ESPPLANE,
	 Optional ByRef returnPlane As Plane = Nothing
	) As Boolean

		For Each returnPlane In EspritManager.Document.Planes
			If Not returnPlane.IsWork Then Continue For

			If OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) _
			Then Return True
		Next

		returnPlane = Nothing
		Return False

	End Function

	Public Shared Function TryGetWorkPlane(
	 ByVal matchingOriginAndVectors As GeoBase.IComMatrix,
	 Optional ByRef returnPlane As Plane = Nothing
	) As Boolean

		For Each returnPlane In EspritManager.Document.Planes
			If Not returnPlane.IsWork Then Continue For

			If OriginsAndVectorsMatch(returnPlane, matchingOriginAndVectors) _
			Then Return True
		Next

		returnPlane = Nothing
		Return False

	End Function

	''' <summary>
	''' Removes by name and swallows any exception, so the caller gets no sign of whether a plane
	''' was removed.
	''' </summary>
	Public Shared Sub TryRemovePlane(ByVal plane As Plane)

		Try
			EspritManager.Document.Planes.Remove(plane.Name)
		Catch e As Exception

		End Try

	End Sub

	''' <summary>
	''' Success is judged by the plane count dropping, as in RemovePlane(String). An exception
	''' leaves the count unchanged, so the result is False.
	''' </summary>
	Public Shared Sub TryRemovePlane(
	 ByVal plane As Plane,
	 ByRef returnSucceeded As Boolean
	)

		With EspritManager.Document.Planes
			Dim currentPlaneCount As Integer = .Count
			Try
				.Remove(plane.Name)
			Catch e As Exception
			End Try
			returnSucceeded = (.Count < currentPlaneCount)
		End With

	End Sub

	''' <summary>
	''' Axes only; differences in origin are ignored.
	''' </summary>
	Public Shared Function VectorsMatch(ByVal plane As Plane, ByVal planeStructure As ESPPLANE) As Boolean

		With plane
			If SystemToleranceProvider.OverTolerance(.Ux - planeStructure.Ux) Then Return False
			If SystemToleranceProvider.OverTolerance(.Uy - planeStructure.Uy) Then Return False
			If SystemToleranceProvider.OverTolerance(.Uz - planeStructure.Uz) Then Return False

			If SystemToleranceProvider.OverTolerance(.Vx - planeStructure.Vx) Then Return False
			If SystemToleranceProvider.OverTolerance(.Vy - planeStructure.Vy) Then Return False
			If SystemToleranceProvider.OverTolerance(.Vz - planeStructure.Vz) Then Return False

			If SystemToleranceProvider.OverTolerance(.Wx - planeStructure.Wx) Then Return False
			If SystemToleranceProvider.OverTolerance(.Wy - planeStructure.Wy) Then Return False
			If SystemToleranceProvider.OverTolerance(.Wz - planeStructure.Wz) Then Return False
		End With

		Return True

	End Function

#End Region

End Class
