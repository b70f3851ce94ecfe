Imports CallaNia.AnnexLibraries.MathAnnex

Public Class FeatureRecognitionUtilities
    ''' <summary>
    ''' Together with the next constant, this keeps sampled percentages strictly inside 0..100 with
    ''' the same margin at both ends: 0 + 1E-05 and 100 - 1E-05 = 99.99999.
    ''' </summary>
    Const UVTolerance As Double = 1E-05
    Const UVEndPercent As Double = 99.99999

    ''' <summary>
    ''' Any exception reads as 0, so a 0 in the range cannot be told apart from a failed read.
    ''' </summary>
    Private Shared Function GetMaxCurvature(ByVal curve As Esprit.Curve) As Double
        Try
            Return curve.MaxCurvature
        Catch ex As Exception
            Return 0
        End Try
    End Function
    Private Shared Function GetMinCurvature(ByVal curve As Esprit.Curve) As Double
        Try
            Return curve.MinCurvature
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Shared Function GetCurvatureRange(ByVal comCurves As IEnumerable(Of EspritGeometryBase.IComCurve), Optional ByRef returnCurves As IEnumerable(Of Esprit.Curve) = Nothing) As IEnumerable(Of Double)()
        ' returnCurves is a deferred Cast over the result of AddGeometry. Both returned sequences
        ' read it lazily, so curvature values are computed each time a result is enumerated, not
        ' when this method runs.
        returnCurves = ComGeometryUtilities.AddGeometry(comCurves.Cast(Of EspritGeometryBase.ComGeoBase)(), True).Cast(Of Esprit.Curve)()
        ' Element 0 holds minimum curvatures and element 1 holds maximum curvatures, one value per
        ' curve in the same order.
        Return New IEnumerable(Of Double)() {
            (From item As Esprit.Curve In returnCurves Select GetMinCurvature(item)),
            (From item As Esprit.Curve In returnCurves Select GetMaxCurvature(item))}
    End Function

    ''' <summary>
    ''' Create curves across the given solid face or surface at the given percentage in one direction.
    ''' </summary>
    ''' <param name="faceOrSurface">A (Of Esprit.)SolidFace or (Of Esprit.)IGraphicObject that represents the surface.</param>
    ''' <param name="direction">The direction to obtain curves in percentage terms.  No processing is done for <see cref="EspritConstants.espParametricCuttingDirection.espParametricDirectionNone"/>.</param>
    ''' <param name="percent">The percentage from the start of the surface to measure the curve.</param>
    ''' <param name="returnCurves">The parametric non-zero length curves.</param>
    ''' <returns>True if curves were resolved.</returns>
    ''' <remarks>The returned curves all need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject method.</remarks>
    Public Shared Function TryCreateParametricCurvesAt(ByVal faceOrSurface As Object, ByVal direction As EspritConstants.espParametricCuttingDirection, ByVal percent As Double, ByRef returnCurves As IEnumerable(Of EspritGeometryBase.IComCurve)) As Boolean
        Dim fa As EspritComBase.ComFaults = New EspritComBase.ComFaultsClass()
        Try
            ' The Length > 0 filter runs here, inside this Try. Zero-length curves are deleted
            ' from the document and only the remaining curves are returned.
            Dim kept As New List(Of EspritGeometryBase.IComCurve)
            For Each item As EspritGeometryBase.IComCurve In EspritManager.FeatureRecognition.CreateSurfaceCurveByParametric(faceOrSurface, EspritConstants.espCurveFromSurfaceType.espCurveFromParametricCuttingShape, direction, percent, fa).Cast(Of EspritGeometryBase.IComCurve)()
                If item.Length > 0 Then kept.Add(item) Else item.DeleteObject()
            Next
            returnCurves = kept
            ' The list is never Nothing, so reaching this line returns True even when every
            ' curve is filtered out. The caller's Any is where emptiness shows.
            Return returnCurves IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Create curves across the given solid face at step percentages in one direction.
    ''' </summary>
    ''' <param name="faceOrSurface">A (Of Esprit.)SolidFace or (Of Esprit.)IGraphicObject that represents the surface.</param>
    ''' <param name="direction">The direction to obtain curves in percentage terms.  No processing is done for <see cref="EspritConstants.espParametricCuttingDirection.espParametricDirectionNone"/>.</param>
    ''' <param name="stepPercent">The step to use for the <paramref name="direction"/>.</param>
    ''' <param name="returnCurves">The collected parametric non-zero length curves.</param>
    ''' <param name="startPercent">A starting percentage less than <paramref name="endPercent"/> or <see cref="Nothing"/> less than or equal to zero to use a percentage approximately equal to zero.</param>
    ''' <param name="endPercent">The ending percentage greater than <paramref name="startPercent"/> or <see cref="Nothing"/> or values greater than 100 to use a percentage approximately equal to 100.</param>
    ''' <param name="evenSteps">True to recalculate <paramref name="stepPercent"/> so that the steps divide the range between <c>startPercent</c> and <c>endPercent</c> evenly instead of accumulating increments that may fall short of <c>endPercent</c>.</param>
    ''' <returns>True if curves were resolved.</returns>
    ''' <remarks>The returned curves all need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject method.</remarks>
    Private Shared Function TryCreateParametricCurvesAcross(ByVal faceOrSurface As Object, ByVal direction As EspritConstants.espParametricCuttingDirection, ByVal stepPercent As Double, ByRef returnCurves As List(Of EspritGeometryBase.IComCurve), Optional ByVal startPercent As Double? = Nothing, Optional ByVal endPercent As Double? = Nothing, Optional ByVal evenSteps As Boolean = False) As Boolean

        ' A zero step would make the For loop below never end, and a negative step would skip it
        ' entirely.
        If stepPercent <= 0 Then Throw New ArgumentException("Value must be greater than zero.", "stepPercent")
        ' A missing or too-small start becomes 1E-05, so a start of 0 or -5 samples from 0.00001.
        If startPercent Is Nothing OrElse startPercent.Value < FeatureRecognitionUtilities.UVTolerance Then
            startPercent = FeatureRecognitionUtilities.UVTolerance
        End If
        ' A missing or too-large end becomes 99.99999, so an end of 100 or 150 samples up to
        ' 99.99999.
        If endPercent Is Nothing OrElse endPercent.Value > FeatureRecognitionUtilities.UVEndPercent Then
            endPercent = FeatureRecognitionUtilities.UVEndPercent
        End If
        ' This check runs after clamping. A start of 100 with no end fails (100 >= 99.99999), and
        ' so does a start equal to the end.
        If startPercent >= endPercent Then Throw New ArgumentException("startPercent must be less than endPercent")
        If evenSteps Then
            Dim stepCount As Integer = 0
            stepPercent = MathUtilities.EvenStepOver(startPercent.Value, endPercent.Value, stepPercent, stepCount)
        End If
        ' A new list is assigned whenever validation passes, so the ByRef argument is not left
        ' Nothing even when False is returned.
        returnCurves = New List(Of EspritGeometryBase.IComCurve)
        ' VB reads the bounds and step once at loop entry, and sampling stops at the last
        ' accumulated value not above endPercent. With the default range and a step of 25, the
        ' samples are 0.00001, 25.00001, 50.00001 and 75.00001. The next value, 100.00001, passes
        ' 99.99999, so the far edge is not sampled with that step.
        For step0 As Double = startPercent.Value To endPercent.Value Step stepPercent
            Dim currentCurves As IEnumerable(Of EspritGeometryBase.IComCurve) = Nothing
            ' TryCreateParametricCurvesAt has already dropped the zero-length curves. A percentage
            ' that fails is skipped and the loop goes on to the next one.
            If TryCreateParametricCurvesAt(faceOrSurface, direction, step0, currentCurves) Then returnCurves.AddRange(currentCurves)
        Next
        ' True only if at least one non-zero-length curve came from any sampled percentage.
        Return returnCurves.Any
    End Function
    ''' <summary>
    ''' Create curves across the given solid face at step percentages in one direction.
    ''' </summary>
    ''' <param name="solidFace">A (Of Esprit.)ISolidFace that represents the surface.</param>
    ''' <param name="direction">The direction to obtain curves in percentage terms.  No processing is done for <see cref="EspritConstants.espParametricCuttingDirection.espParametricDirectionNone"/>.</param>
    ''' <param name="stepPercent">The step to use for the <paramref name="direction"/>.</param>
    ''' <param name="returnCurves">The collected parametric non-zero length curves.</param>
    ''' <param name="startPercent">A starting percentage less than <paramref name="endPercent"/> or <see cref="Nothing"/> less than or equal to zero to use a percentage approximately equal to zero.</param>
    ''' <param name="endPercent">The ending percentage greater than <paramref name="startPercent"/> or <see cref="Nothing"/> or values greater than 100 to use a percentage approximately equal to 100.</param>
    ''' <param name="evenSteps">True to recalculate <paramref name="stepPercent"/> so that the steps divide the range between <c>startPercent</c> and <c>endPercent</c> evenly instead of accumulating increments that may fall short of <c>endPercent</c>.</param>
    ''' <returns>True if curves were resolved.</returns>
    ''' <remarks>The returned curves all need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject method.</remarks>
    Public Shared Function TryCreateParametricCurves(ByVal solidFace As EspritSolids.ISolidFace, ByVal direction As EspritConstants.espParametricCuttingDirection, ByVal stepPercent As Double, ByRef returnCurves As List(Of EspritGeometryBase.IComCurve), Optional ByVal startPercent As Double? = Nothing, Optional ByVal endPercent As Double? = Nothing, Optional ByVal evenSteps As Boolean = False) As Boolean
        Return TryCreateParametricCurvesAcross(solidFace, direction, stepPercent, returnCurves, startPercent, endPercent, evenSteps)
    End Function
    ''' <summary>
    ''' Create curves across the given surface at step percentages in one direction.
    ''' </summary>
    ''' <param name="surface">A (Of Esprit.)IGraphicObject that represents the surface.</param>
    ''' <param name="direction">The direction to obtain curves in percentage terms.  No processing is done for <see cref="EspritConstants.espParametricCuttingDirection.espParametricDirectionNone"/>.</param>
    ''' <param name="stepPercent">The step to use for the <paramref name="direction"/>.</param>
    ''' <param name="returnCurves">The collected parametric non-zero length curves.</param>
    ''' <param name="startPercent">A starting percentage less than <paramref name="endPercent"/> or <see cref="Nothing"/> less than or equal to zero to use a percentage approximately equal to zero.</param>
    ''' <param name="endPercent">The ending percentage greater than <paramref name="startPercent"/> or <see cref="Nothing"/> or values greater than 100 to use a percentage approximately equal to 100.</param>
    ''' <param name="evenSteps">True to recalculate <paramref name="stepPercent"/> so that the steps divide the range between <c>startPercent</c> and <c>endPercent</c> evenly instead of accumulating increments that may fall short of <c>endPercent</c>.</param>
    ''' <returns>True if curves were resolved.</returns>
    ''' <remarks>The returned curves all need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject method.</remarks>
    Public Shared Function TryCreateParametricCurves(ByVal surface As Esprit.IGraphicObject, ByVal direction As EspritConstants.espParametricCuttingDirection, ByVal stepPercent As Double, ByRef returnCurves As List(Of EspritGeometryBase.IComCurve), Optional ByVal startPercent As Double? = Nothing, Optional ByVal endPercent As Double? = Nothing, Optional ByVal evenSteps As Boolean = False) As Boolean
        Return TryCreateParametricCurvesAcross(surface, direction, stepPercent, returnCurves, startPercent, endPercent, evenSteps)
    End Function
    ''' <summary>
    ''' Create a mesh of parametric curves around the given solid face using one step for both directions.
    ''' </summary>
    ''' <param name="solidFace">A (Of Esprit.)ISolidFace that represents the surface.</param>
    ''' <param name="stepPercent">The step to use for the uv-coordinate.</param>
    ''' <param name="returnCurves">The resulting two element array of lists that describe the curve mesh.</param>
    ''' <returns>True if and only if both <c>returnCurves</c> list elements contain items</returns>
    ''' <remarks>The returned curves need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject methods for every curve in both elements.</remarks>
    Public Shared Function TryCreateParametricCurveMesh(ByVal solidFace As EspritSolids.ISolidFace, ByVal stepPercent As Double, ByRef returnCurves As List(Of EspritGeometryBase.IComCurve)()) As Boolean
        If stepPercent <= 0 Then Throw New ArgumentException("Value must be greater than zero.", "stepPercent")
        Dim u, v As List(Of EspritGeometryBase.IComCurve)
        u = Nothing : v = Nothing
        ' Because of AndAlso, direction 2 is sampled only when direction 1 produced curves. Both
        ' directions use the default 1E-05..99.99999 range without even steps. When False is
        ' returned, returnCurves is left as passed in.
        If TryCreateParametricCurvesAcross(solidFace, EspritConstants.espParametricCuttingDirection.espParametricDirection1, stepPercent, u) AndAlso TryCreateParametricCurvesAcross(solidFace, EspritConstants.espParametricCuttingDirection.espParametricDirection2, stepPercent, v) Then
            returnCurves = {u, v}
            ' The helper assigns both lists before it returns True, so this is True whenever this
            ' branch is reached. Element 0 holds direction 1 and element 1 holds direction 2.
            Return returnCurves(0) IsNot Nothing AndAlso returnCurves(1) IsNot Nothing
        End If
        If u IsNot Nothing Then u.ForEach(Sub(item) item.DeleteObject())
        Return False
    End Function
    ''' <summary>
    ''' Create a mesh of parametric curves around the given solid face.
    ''' </summary>
    ''' <param name="solidFace">A (Of Esprit.)ISolidFace that represents the surface.</param>
    ''' <param name="stepPercentU">The step to use in the first direction.</param>
    ''' <param name="stepPercentV">The step to use in the second direction.</param>
    ''' <param name="returnCurves">The resulting two element array of lists that describe the curve mesh.</param>
    ''' <returns>True if and only if both <c>returnCurves</c> list elements contain items</returns>
    ''' <remarks>The returned curves need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject methods for every curve in both elements.</remarks>
    Public Shared Function TryCreateParametricCurveMesh(ByVal solidFace As EspritSolids.ISolidFace, ByVal stepPercentU As Double, ByVal stepPercentV As Double, ByRef returnCurves As List(Of EspritGeometryBase.IComCurve)()) As Boolean
        ' Both steps are validated before either direction is sampled, so a bad V step creates no
        ' U curves.
        If stepPercentU <= 0 Then Throw New ArgumentException("Value must be greater than zero.", "stepPercentU")
        If stepPercentV <= 0 Then Throw New ArgumentException("Value must be greater than zero.", "stepPercentV")
        Dim u, v As List(Of EspritGeometryBase.IComCurve)
        u = Nothing : v = Nothing
        ' Direction 2 is sampled only when direction 1 produced curves, each with its own step.
        If TryCreateParametricCurvesAcross(solidFace, EspritConstants.espParametricCuttingDirection.espParametricDirection1, stepPercentU, u) AndAlso TryCreateParametricCurvesAcross(solidFace, EspritConstants.espParametricCuttingDirection.espParametricDirection2, stepPercentV, v) Then
            returnCurves = {u, v}
            Return returnCurves(0) IsNot Nothing AndAlso returnCurves(1) IsNot Nothing
        End If
        If u IsNot Nothing Then u.ForEach(Sub(item) item.DeleteObject())
        Return False
    End Function
    ''' <summary>
    ''' Create a mesh of parametric curves around the given surface using one step for both directions.
    ''' </summary>
    ''' <param name="surface">A (Of Esprit.)IGraphicObject that represents the surface.</param>
    ''' <param name="stepPercent">The step to use for the uv-coordinate.</param>
    ''' <param name="returnCurves">The resulting two element array of lists that describe the curve mesh.</param>
    ''' <returns>True if and only if both <c>returnCurves</c> list elements contain items</returns>
    ''' <remarks>The returned curves need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject methods for every curve in both elements.</remarks>
    Public Shared Function TryCreateParametricCurveMesh(ByVal surface As Esprit.IGraphicObject, ByVal stepPercent As Double, ByRef returnCurves As List(Of EspritGeometryBase.IComCurve)()) As Boolean
        If stepPercent <= 0 Then Throw New ArgumentException("Value must be greater than zero.", "stepPercent")
        Dim u, v As List(Of EspritGeometryBase.IComCurve)
        u = Nothing : v = Nothing
        ' Direction 2 is sampled only when direction 1 produced curves; returnCurves is left as
        ' passed in when False is returned.
        If TryCreateParametricCurvesAcross(surface, EspritConstants.espParametricCuttingDirection.espParametricDirection1, stepPercent, u) AndAlso TryCreateParametricCurvesAcross(surface, EspritConstants.espParametricCuttingDirection.espParametricDirection2, stepPercent, v) Then
            returnCurves = {u, v}
            Return returnCurves(0) IsNot Nothing AndAlso returnCurves(1) IsNot Nothing
        End If
        If u IsNot Nothing Then u.ForEach(Sub(item) item.DeleteObject())
        Return False
    End Function
    ''' <summary>
    ''' Create a mesh of parametric curves around the given surface.
    ''' </summary>
    ''' <param name="surface">A (Of Esprit.)IGraphicObject that represents the surface.</param>
    ''' <param name="stepPercentU">The step to use in the first direction.</param>
    ''' <param name="stepPercentV">The step to use in the second direction.</param>
    ''' <param name="returnCurves">The resulting two element array of lists that describe the curve mesh.</param>
    ''' <returns>True if and only if both <c>returnCurves</c> list elements contain items</returns>
    ''' <remarks>The returned curves need to be disposed by calling their (Of EspritGeometryBase.)IComCurve.DeleteObject methods for every curve in both elements.</remarks>
    Public Shared Function TryCreateParametricCurveMesh(ByVal surface As Esprit.IGraphicObject, ByVal stepPercentU As Double, ByVal stepPercentV As Double, ByRef returnCurves As List(Of EspritGeometryBase.IComCurve)()) As Boolean
        ' Both steps are validated before either direction is sampled, so a bad V step creates no
        ' U curves.
        If stepPercentU <= 0 Then Throw New ArgumentException("Value must be greater than zero.", "stepPercentU")
        If stepPercentV <= 0 Then Throw New ArgumentException("Value must be greater than zero.", "stepPercentV")
        Dim u, v As List(Of EspritGeometryBase.IComCurve)
        u = Nothing : v = Nothing
        If TryCreateParametricCurvesAcross(surface, EspritConstants.espParametricCuttingDirection.espParametricDirection1, stepPercentU, u) AndAlso TryCreateParametricCurvesAcross(surface, EspritConstants.espParametricCuttingDirection.espParametricDirection2, stepPercentV, v) Then
            returnCurves = {u, v}
            Return returnCurves(0) IsNot Nothing AndAlso returnCurves(1) IsNot Nothing
        End If
        If u IsNot Nothing Then u.ForEach(Sub(item) item.DeleteObject())
        Return False
    End Function
    ''' <summary>
    ''' Wraps <seealso cref="Esprit.FeatureRecognition.CreateTurningProfile"/> and checks for errors.
    ''' </summary>
    ''' <param name="solid">The solid to create the turning profile from.</param>
    ''' <param name="returnFeatureChains">The resulting feature chains.</param>
    ''' <returns>True if the <paramref name="returnFeatureChains"/> is assigned with a list containing any items.</returns>
    Public Function TryCreateTurningProfile(ByVal solid As Esprit.Solid, ByRef returnFeatureChains As List(Of Esprit.FeatureChain)) As Boolean
        ' The tolerances come from the current document configuration. The same tolerance value is
        ' passed for both tolerance arguments below.
        Dim configuration As Esprit.Configuration = EspritManager.Configuration
        Dim tan As Double = configuration.ApproximationTangencyDeviation
        Dim toL As Double = configuration.ApproximationTolerance
        ' The solid is passed through a selection set, which the Finally block removes by name
        ' whether the call succeeds or throws.
        Dim selSet As Esprit.SelectionSet = SelectionSetUtilities.GetSelectionSet
        selSet.Add(solid)
        Try
            ' This requests an OD profile on the XYZ plane. ToList forces the cast inside the Try,
            ' so an item that is not a FeatureChain is caught here and gives False.
            returnFeatureChains = EspritManager.FeatureRecognition.CreateTurningProfile(selSet, PlaneUtilities.GetXYZPlane, EspritConstants.espTurningProfileType.espTurningProfileOD, EspritConstants.espGraphicObjectReturnType.espFeatureChains, EspritConstants.espTurningProfileLocationType.espTurningProfileOnBasis, toL, toL, tan).Cast(Of Esprit.FeatureChain)().ToList
            Return returnFeatureChains.Any
        Catch ex As Exception
            ' On an exception, returnFeatureChains keeps the value the caller passed in.
            Return False
        Finally
            EspritManager.Document.SelectionSets.Remove(selSet.Name)
        End Try
    End Function

    ''' <summary>
    ''' Wraps <seealso cref="Esprit.FeatureRecognition.TryGetMinimumDistance"/> and checks for errors.
    ''' </summary>
    ''' <param name="entity1">The first entity in consideration.</param>
    ''' <param name="entity2">The second entity in consideration.</param>
    ''' <param name="returnData">The minimum distance data for both entities.</param>
    ''' <returns>True if the <paramref name="returnData"/> is assigned using settings <seealso cref="EspritSolids.MinimumDistanceData"/> passed from performing <c>FeatureRecognition.TryGetMinimumDistance(Document)</c> comparison on <paramref name="entity1"/> and <paramref name="entity2"/>.</returns>
    Public Shared Function TryGetMinimumDistanceData(ByVal entity1 As Object, ByVal entity2 As Object, ByRef returnData As EspritSolids.MinimumDistanceData) As Boolean
        ' A missing entity returns False before returnData is touched.
        If entity1 Is Nothing OrElse entity2 Is Nothing Then Return False
        ' returnData is replaced before the call, so the caller receives this new object even when
        ' False is returned.
        returnData = New EspritSolids.MinimumDistanceDataClass
        returnData.Item1.Entity = entity1
        returnData.Item2.Entity = entity2
        Try
            ' An exception falls through to End Function, which returns the default value False.
            Return EspritManager.FeatureRecognition.TryGetMinimumDistance(returnData)
        Catch ex As Exception
        End Try
    End Function

End Class
