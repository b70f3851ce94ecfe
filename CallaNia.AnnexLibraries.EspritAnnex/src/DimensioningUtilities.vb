''' <summary>
''' Contains functions which create or modify dimensioning.
''' </summary>
Public Class DimensioningUtilities

	''' <summary>
	'''    Creates aligned center line dimensions for the circular elements.
	''' </summary>
	''' <param name="objects">Collection of the elements.</param>
	''' <param name="options">Options for creating dimensions.</param>
	''' <param name="enableUndo">
	'''    True if an undo operation should be created; false if it shouldn't.
	''' </param>
	''' <returns>The list of dimensions.</returns>
	Public Shared Function CreateCenterLineDimension(objects() As Object, options As ICenterLineDimensionOptions, Optional enableUndo As Boolean = True) As List(Of Esprit.Dimension)
		' Objects that are not arcs, circles or hole features are skipped without error, so the
		' result can be shorter than the input.
		Dim arc As Esprit.Arc = Nothing
		Dim circle As Esprit.Circle = Nothing
		Dim featurePtop As Esprit.FeaturePtop = Nothing
		Dim dimensions As New List(Of Esprit.Dimension)
		' All dimensions created in one call fall within a single undo transaction.
		If enableUndo Then
			EspritManager.Document.OpenUndoTransaction
		End If
		For Each obj As Object In objects
			If GraphicObjectUtilities.IsArc(obj, arc) Then
				dimensions.Add(DimensioningUtilities.CreateCenterLineDimension(arc, options))
		        Continue For
			End If
			If GraphicObjectUtilities.IsCircle(obj, circle) Then
				dimensions.Add(DimensioningUtilities.CreateCenterLineDimension(circle, options))
				Continue For
			End If
			If GraphicObjectUtilities.IsFeaturePtop(obj, featurePtop) Then
				' A hole feature yields one dimension per point.
				Dim featureDimensions() As Esprit.Dimension = DimensioningUtilities.CreateCenterLineDimension(featurePtop, options)
				If featureDimensions IsNot Nothing Then dimensions.AddRange(featureDimensions)
				Continue For
			End If
		Next
		If enableUndo Then
			' The flag is False when no dimension was created.
			EspritManager.Document.CloseUndoTransaction(dimensions.Any())
		End If
		Return dimensions
	End Function

	Public Shared Function CreateCenterLineDimension(ByVal arc As Esprit.Arc, options As ICenterLineDimensionOptions) As Esprit.Dimension
			With arc
				Dim u As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
				Dim v As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
				Return CreateCenterLineDimension(.CenterPoint, .Radius, u, v, options)
			End With
	End Function

	Public Shared Function CreateCenterLineDimension(ByVal circle As Esprit.Circle, options As ICenterLineDimensionOptions) As Esprit.Dimension
			With circle
				Dim u As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
				Dim v As EspritGeometry.ComVector = ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
				Return CreateCenterLineDimension(.CenterPoint, .Radius, u, v, options)
			End With
	End Function

	Public Shared Function CreateCenterLineDimension(ByVal featurePtop As Esprit.FeaturePtop, options As ICenterLineDimensionOptions) As Esprit.Dimension()
			With featurePtop
				' The larger of the two diameters sets the size, so a diameter of 10 with a
				' counterbore of 16 gives a radius of 8.
				Dim radius As Double = If(.CounterBoreDiameter > .Diameter, .CounterBoreDiameter, .Diameter) / 2
				' A hole with no positive diameter returns Nothing rather than an empty array.
				If (radius <= 0) Then Return Nothing
				Dim dimensions As New List(Of Esprit.Dimension)
				Dim u, v As EspritGeometry.ComVector
				' All points of the feature share the plane's axes and one radius.
				With .Plane
					u = ComGeometryUtilities.GetComVector(.Ux, .Uy, .Uz, True)
					v = ComGeometryUtilities.GetComVector(.Vx, .Vy, .Vz, True)
				End With
				' Points are indexed from 1.
				For pointIndex As Integer = 1 To .Count
					Dim point As Esprit.Point = .Item(pointIndex)
					dimensions.Add(CreateCenterLineDimension(point, radius, u, v, options))
				Next
				Return dimensions.ToArray()
			End With
	End Function

	Private Shared Function CreateCenterLineDimension(ByVal center As Esprit.IPoint, ByVal elementRadius As Double, ByVal U As EspritGeometryBase.IComVector, ByVal V As EspritGeometryBase.IComVector, ByVal options As ICenterLineDimensionOptions) As Esprit.Dimension
		' Index 0 is the cross-hair radius, 1 the inside radius and 2 the outside extension;
		' GetRadialOffsetPoints relies on this order.
		Dim radius() As Double = New Double(2) {options.CrossHairRadius, options.InsideRadius, options.OutsideExtensionDistance}
		If (options.InsideDimensionsPercent OrElse options.OutsideDimensionsPercent) Then
			' In percent mode an element radius of 8 with a CrossHairRadius of 25 gives 2.
			' InsideDimensionsPercent scales both the cross hair and the inside radius.
			Dim percent As Double = elementRadius / 100
			If (options.InsideDimensionsPercent) Then
				radius(0) *= percent
				radius(1) *= percent
			End If
			If (options.OutsideDimensionsPercent) Then radius(2) *= percent
		End If
		radius(2) += elementRadius
		Dim segmentsU() As Esprit.Segment = GetSegments(center, radius, U)
		Dim segmentsV() As Esprit.Segment = GetSegments(center, radius, V)
		Dim dimension As Esprit.Dimension = CType(center.Document, Esprit.IDualDocument).Annotations.AddDimension()
		With dimension
			.ArrowType = EspritConstants.espArrowType.espArrowNone
			' Segment 1 is the cross hair through the center. Segments 0 and 2 run from the inside
			' radius to the outside extension on either side.
			.AnnotationSegments.Add(segmentsU(1))
			.AnnotationSegments.Add(segmentsV(1))
			.ArrowedObjects.Add(segmentsU(0))
			.ArrowedObjects.Add(segmentsU(2))
			.ArrowedObjects.Add(segmentsV(0))
			.ArrowedObjects.Add(segmentsV(2))
			With .Notes.Add()
				' The single note is placed at the center.
				center.GetXyz(.X, .Y, .Z)
			End With
		End With
		Return AttributesUtilities.CheckAttributes(dimension)
	End Function

	Private Shared Function GetRadialOffsetPoints(ByVal center As EspritGeometryBase.IComPoint, ByVal radius() As Double, ByVal vector As EspritGeometryBase.IComVector) As EspritGeometry.ComPoint()
		' GetSegments pairs point i with point i + 3, so this order defines the segments. With
		' radii 2, 3 and 10 they span -10 to -3, -2 to 2, and 3 to 10 along the vector.
		Dim points(5) As EspritGeometry.ComPoint
		points(0) = ComGeometryUtilities.GetComPoint(center, vector, -radius(2))
		points(1) = ComGeometryUtilities.GetComPoint(center, vector, -radius(0))
		points(2) = ComGeometryUtilities.GetComPoint(center, vector, radius(1))
		points(3) = ComGeometryUtilities.GetComPoint(center, vector, -radius(1))
		points(4) = ComGeometryUtilities.GetComPoint(center, vector, radius(0))
		points(5) = ComGeometryUtilities.GetComPoint(center, vector, radius(2))
		Return points
	End Function

	Private Shared Function GetSegments(ByVal center As Esprit.IPoint, ByVal radius() As Double, ByVal vector As EspritGeometryBase.IComVector) As Esprit.Segment()
		' The cast needs the center to be a ComPoint; any other object throws
		' InvalidCastException.
		Dim points() As EspritGeometry.ComPoint = GetRadialOffsetPoints(CType(center, EspritGeometry.ComPoint), radius, vector)
		Dim segments(2) As Esprit.Segment
		Dim virtualPoints() As Esprit.Point = ComConversionUtilities.ConvertToVirtualPoints(points)
		With center.Document
			For index As Integer = 0 To 2
				segments(index) = AttributesUtilities.CheckAttributes(CType(.GetSegment(virtualPoints(index), virtualPoints(index + 3)), Esprit.Segment))
			Next
		End With
		Return segments
	End Function

	''' <summary>
	''' Changes the Notes' text, and adds new notes if necessary.
	''' </summary>
	Public Shared Sub ModifyNotesText(notes As Esprit.Notes, ParamArray newNotes() As String)
		With notes
			' Existing notes beyond the new strings keep their text, and nothing is removed. With
			' 5 notes and 2 strings, notes 3 to 5 are unchanged; with 2 notes and 5 strings, 3
			' notes are added.
			Dim noteRange As Integer = Math.Min(.Count, newNotes.Count)
			For index As Integer = 1 To noteRange
				' Notes are indexed from 1 and the strings from 0.
				.Item(index).String = newNotes(index - 1)
			Next
			For index As Integer = noteRange + 1 To newNotes.Count
				.Add().String = newNotes(index - 1)
			Next
		End With
	End Sub

	''' <summary>
	'''  Moves entire dimension text to one point.
	''' </summary>
	''' <param name="dimension">Dimension to move.</param>
	''' <param name="textDestination">New text location.</param>
	Public Shared Sub MoveDimensionText(ByVal dimension As Esprit.Dimension, ByVal textDestination As Esprit.Point)
		MoveDimensionText(dimension, CType(textDestination, EspritGeometryBase.IComPoint))
	End Sub

	''' <summary>
	'''  Moves entire dimension text to one point.
	''' </summary>
	''' <param name="dimension">Dimension to move.</param>
	''' <param name="textDestination">New text location.</param>
	Public Shared Sub MoveDimensionText(ByVal dimension As Esprit.Dimension, ByVal textDestination As EspritGeometryBase.IComPoint)
		With dimension.Notes
			' With no notes nothing moves and the document is not refreshed.
			If (.Count = 0) Then Return
			Dim dx, dy, dz As Double
			With .Item(1)
				' The offset is taken before the first note is moved; reading it afterwards would
				' give zero.
				dx = textDestination.X - .X
				dy = textDestination.Y - .Y
				dz = textDestination.Z - .Z
				textDestination.GetXyz(.X, .Y, .Z)
			End With
			' Other notes keep their place relative to the first. Moving a first note at (1,1,0)
			' to (4,5,0) shifts a note at (2,1,0) to (5,5,0).
			For noteIndex As Integer = 2 To .Count
				With .Item(noteIndex)
					.X += dx
					.Y += dy
					.Z += dz
				End With
			Next
			EspritManager.Document.Refresh()
		End With
	End Sub

	''' <summary>
	'''  Scales dimension parameters like arrow height, arrow width, datum distance, dimensions text font size.
	''' </summary>
	''' <param name="scaleFactor">Scale factor - if less or equal 0 - exception is thrown.</param>
	Public Shared Sub ScaleDimensioningParameters(ByVal scaleFactor As Double)
		' A zero or negative factor is rejected before any setting changes.
		If (scaleFactor <= 0) Then
			Throw New ArgumentException("Scale factor must be greater than 0.", "scaleFactor")
		End If
		' These are application-wide settings and scaling compounds: two calls with 2 give 4, and
		' a factor of 1 / f reverses f.
		With EspritManager.Configuration
			With .ConfigurationAnnotation
				With .Font : .Size *= CDec(scaleFactor) : End With
				.HeightSpacing *= scaleFactor
			End With
			With .ConfigurationDimension
				.ArrowHeight *= scaleFactor
				.ArrowWidth *= scaleFactor
				.DatumDistance *= scaleFactor
				.LeaderDistance *= scaleFactor
				.ToleranceMinus *= scaleFactor
				.TolerancePlus *= scaleFactor
				.WitnessDistance *= scaleFactor
				.WitnessExtentDistance *= scaleFactor
			End With
			.ConfigurationHatch.Step *= scaleFactor
			With .ConfigurationLeader
				.ArrowHeight *= scaleFactor
				.ArrowWidth *= scaleFactor
			End With
		End With
	End Sub

	Public Interface ICenterLineDimensionOptions
		''' <summary>
		'''    Radius of the cross hair.
		''' </summary>
		Property CrossHairRadius As Double

		''' <summary>
		'''    If True, <c>InsideRadius</c> value would be applied as the percent of
		'''    the current element radius; it would be applied as the actual value otherwise.
		''' </summary>
		Property InsideDimensionsPercent As Boolean

		''' <summary>
		'''    Distance between the inside radial dimensions.
		''' </summary>
		Property InsideGapDistance As Double

		''' <summary>
		'''    Offset distance for the inside radial dimensions.
		''' </summary>
		Property InsideRadius As Double

		''' <summary>
		'''    If True, <c>OutsideExtensionDistance</c> value would be applied as the percent of
		'''    the current element radius; it would be applied as the actual value otherwise.
		''' </summary>
		Property OutsideDimensionsPercent As Boolean

		''' <summary>
		'''    Offset distance for the outside radial dimensions.
		''' </summary>
		Property OutsideExtensionDistance As Double
	End Interface
End Class
