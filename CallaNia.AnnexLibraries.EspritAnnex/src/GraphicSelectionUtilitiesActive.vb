''' <summary>
''' These are shared helpers that prompt the user to pick one element in the active document.
''' COM exceptions from the pick are swallowed, so a failed pick gives False with the ByRef
''' result left Nothing. Only the generic helpers rethrow InvalidCastException, when the picked
''' element does not match the requested type.
''' </summary>
Public Class GraphicSelectionUtilitiesActive

#Region " Operations: Select standard element types "
    ''' <summary>
    ''' Array of graphic object types representing all Esprit annotaiton
    '''   object types.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly AnnotationGraphicObjectTypes() As EspritConstants.espGraphicObjectType =
        {
            EspritConstants.espGraphicObjectType.espAnnotationText,
            EspritConstants.espGraphicObjectType.espAnnotationDimension,
            EspritConstants.espGraphicObjectType.espAnnotationHatch,
            EspritConstants.espGraphicObjectType.espAnnotationLeaderText
        }
    ''' <summary>
    ''' Gets a single arc.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnArc">
    ''' Arc that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid arc is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetArc(ByVal prompt As String, ByRef returnArc As Esprit.Arc) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnArc = Nothing

        ' Attempt to get the element. GetElement only throws exceptions
        ' if the second parameter is used to specify that no choice is 
        ' acceptable.
        Try
            ' Missing.Value marks the three optional COM arguments as omitted. A COMException
            ' is swallowed, so the caller only sees False and returnArc stays Nothing.
            returnArc = DocumentManagerBase.ActiveDocument.GetArc(prompt,
                                                                     System.Reflection.Missing.Value,
                                                                     System.Reflection.Missing.Value,
                                                                     System.Reflection.Missing.Value)
        Catch exception As System.Runtime.InteropServices.COMException
        End Try

        ' Return the success status of the method.
        Return (returnArc IsNot Nothing)

    End Function
    ''' <summary>
    ''' Gets a single Circle.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnCircle">
    ''' Circle that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid Circle is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetCircle(ByVal prompt As String, ByRef returnCircle As Esprit.Circle) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnCircle = Nothing

        ' Attempt to get the element. GetElement only throws exceptions
        ' if the second parameter is used to specify that no choice is 
        ' acceptable.
        Try
            ' GetCircle is called with only one omitted argument after the prompt, unlike
            ' GetArc and GetLine. A COMException gives False and leaves returnCircle Nothing.
            returnCircle = DocumentManagerBase.ActiveDocument.GetCircle(prompt,
                                                                    System.Reflection.Missing.Value)
        Catch exception As System.Runtime.InteropServices.COMException
        End Try

        ' Return the success status of the method.
        Return (returnCircle IsNot Nothing)

    End Function
    ''' <summary>
    ''' Gets a single Line.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnLine">
    ''' Line that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid Line is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetLine(ByVal prompt As String, ByRef returnLine As Esprit.Line) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnLine = Nothing

        ' Attempt to get the element. GetElement only throws exceptions
        ' if the second parameter is used to specify that no choice is 
        ' acceptable.
        Try
            ' This takes three omitted arguments, like GetArc. Any COMException from the pick
            ' is swallowed here.
            returnLine = DocumentManagerBase.ActiveDocument.GetLine(prompt,
                                                                      System.Reflection.Missing.Value,
                                                                      System.Reflection.Missing.Value,
                                                                      System.Reflection.Missing.Value)
        Catch exception As System.Runtime.InteropServices.COMException
        End Try

        ' Return the success status of the method.
        Return (returnLine IsNot Nothing)

    End Function
    ''' <summary>
    ''' Gets a single Point.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnPoint">
    ''' Point that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid Point is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetPoint(ByVal prompt As String, ByRef returnPoint As Esprit.Point) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnPoint = Nothing

        ' Attempt to get the element. GetElement only throws exceptions
        ' if the second parameter is used to specify that no choice is 
        ' acceptable.
        Try
            ' GetPoint is called with two omitted arguments after the prompt. The coordinate
            ' overload of GetPoint in the conversion class is a different call.
            returnPoint = DocumentManagerBase.ActiveDocument.GetPoint(prompt,
                                                                      System.Reflection.Missing.Value,
                                                                      System.Reflection.Missing.Value)
        Catch exception As System.Runtime.InteropServices.COMException
        End Try

        ' Return the success status of the method.
        Return (returnPoint IsNot Nothing)

    End Function
    ''' <summary>
    ''' Gets a single Segment.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnSegment">
    ''' Segment that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid Segment is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetSegment(ByVal prompt As String, ByRef returnSegment As Esprit.Segment) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnSegment = Nothing

        ' Attempt to get the element. GetElement only throws exceptions
        ' if the second parameter is used to specify that no choice is 
        ' acceptable.
        Try
            ' This takes one omitted argument after the prompt, like GetCircle.
            returnSegment = DocumentManagerBase.ActiveDocument.GetSegment(prompt,
                                                                          System.Reflection.Missing.Value)
        Catch exception As System.Runtime.InteropServices.COMException
        End Try

        ' Return the success status of the method.
        Return (returnSegment IsNot Nothing)

    End Function
    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnGraphicObject">
    ''' Graphic Object that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetGraphicObject(ByVal prompt As String, ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnGraphicObject = Nothing

        ' Attempt to get the element. GetAnyElement only throws exceptions
        ' if the second parameter is used to specify that no choice is 
        ' acceptable.
        Try
            ' With the second argument omitted, no type restriction is passed, so the pick may
            ' be any element. The typed helpers below pass a mask instead.
            returnGraphicObject = DocumentManagerBase.ActiveDocument.GetAnyElement(prompt, System.Reflection.Missing.Value)
        Catch exception As System.Runtime.InteropServices.COMException
        End Try

        ' Return the success status of the method.
        Return (returnGraphicObject IsNot Nothing)

    End Function

    ''' <summary>
    ''' Gets a specific type of graphic object.
    ''' </summary>
    ''' <typeparam name="T">
    ''' Type of graphic object.
    ''' </typeparam>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnObject">
    ''' Graphic object that is selected.
    ''' </param>
    ''' <param name="typeMask">
    ''' Type of graphic object to select.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if the selected graphic object successfully converts
    '''   to the specified type.
    ''' </returns>
    ''' <remarks>
    ''' This method requires both functional and compiler strictness will
    '''   be turned OFF.
    ''' </remarks>
    Private Shared Function TryGetGraphicObject(Of T As Esprit.IGraphicObject)(ByVal prompt As String,
                                  ByRef returnObject As T,
                                  ByVal typeMask As EspritConstants.espGraphicObjectType) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnObject = Nothing

        ' A COMException is swallowed so that a failed pick gives False. An
        ' InvalidCastException is rethrown, so a picked element of the wrong type reaches the
        ' caller instead of being reported as no selection.
        Try
            ' Acquire the graphic object.
            Dim graphicObject As Esprit.IGraphicObject
            ' typeMask limits which kinds the user can pick. The result is still cast with
            ' DirectCast because GetAnyElement returns the general interface.
            graphicObject = DocumentManagerBase.ActiveDocument.GetAnyElement(prompt, typeMask)

            ' Return the specific object.
            returnObject = DirectCast(graphicObject, T)
        Catch exception As System.Runtime.InteropServices.COMException
        Catch exception As System.InvalidCastException
            ' The exception is rethrown with its original stack, and returnObject stays
            ' Nothing.
            Throw
        End Try

        ' Return the success status of the method.
        Return (returnObject IsNot Nothing)

    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnCurve">
    ''' Curve that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetCurve(ByVal prompt As String, ByRef returnCurve As Esprit.Curve) As Boolean
        ' A single enum argument binds to the private non-ParamArray overload, because VB
        ' prefers a candidate that needs no ParamArray expansion. All the single-type wrappers
        ' below resolve the same way.
        Return TryGetGraphicObject(prompt, returnCurve, EspritConstants.espGraphicObjectType.espCurve)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnDimension">
    ''' Dimension that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetDimension(ByVal prompt As String, ByRef returnDimension As Esprit.Dimension) As Boolean
        ' The espAnnotationDimension mask must yield objects that cast to Esprit.Dimension, or
        ' DirectCast throws InvalidCastException to the caller.
        Return TryGetGraphicObject(prompt, returnDimension, EspritConstants.espGraphicObjectType.espAnnotationDimension)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnDraftConicFeature">
    ''' Draft Conic Feature that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetDraftConicFeature(ByVal prompt As String, ByRef returnDraftConicFeature As Esprit.DraftConicFeature) As Boolean
        ' The mask and the target type must name the same kind. A mismatch surfaces as an
        ' exception, not as False.
        Return TryGetGraphicObject(prompt, returnDraftConicFeature, EspritConstants.espGraphicObjectType.espDraftConicFeature)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnFeatureChain">
    ''' Feature Chain that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetFeatureChain(ByVal prompt As String, ByRef returnFeatureChain As Esprit.FeatureChain) As Boolean
        ' Only feature chains are selectable here. The picked chain is cast to
        ' Esprit.FeatureChain.
        Return TryGetGraphicObject(prompt, returnFeatureChain, EspritConstants.espGraphicObjectType.espFeatureChain)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnFeaturePtop">
    ''' Feature Ptop that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetFeaturePtop(ByVal prompt As String, ByRef returnFeaturePtop As Esprit.FeaturePtop) As Boolean
        ' Only feature Ptops are selectable, and the result is cast to Esprit.FeaturePtop.
        Return TryGetGraphicObject(prompt, returnFeaturePtop, EspritConstants.espGraphicObjectType.espFeaturePtop)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnFeatureSet">
    ''' Feature Set that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetFeatureSet(ByVal prompt As String, ByRef returnFeatureSet As Esprit.FeatureSet) As Boolean
        ' Only feature sets are selectable, and the result is cast to Esprit.FeatureSet.
        Return TryGetGraphicObject(prompt, returnFeatureSet, EspritConstants.espGraphicObjectType.espFeatureSet)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnGroupFeature">
    ''' GroupFeature Subset that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetGroupFeature(ByVal prompt As String, ByRef returnGroupFeature As Esprit.IGraphicObject) As Boolean
        ' The result type is IGraphicObject, so the cast always succeeds for a picked element.
        ' Only the mask restricts the choice.
        Return TryGetGraphicObject(prompt, returnGroupFeature, EspritConstants.espGraphicObjectType.espGroupFeature)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnHatch">
    ''' Hatch line that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetHatch(ByVal prompt As String, ByRef returnHatch As Esprit.Hatch) As Boolean
        ' Hatches use the espAnnotationHatch mask, one of the four kinds in
        ' AnnotationGraphicObjectTypes.
        Return TryGetGraphicObject(prompt, returnHatch, EspritConstants.espGraphicObjectType.espAnnotationHatch)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnLeader">
    ''' Leader that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetLeader(ByVal prompt As String, ByRef returnLeader As Esprit.Leader) As Boolean
        ' Leaders are picked through the espAnnotationLeaderText mask and cast to
        ' Esprit.Leader.
        Return TryGetGraphicObject(prompt, returnLeader, EspritConstants.espGraphicObjectType.espAnnotationLeaderText)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnNotes">
    ''' Text Notes that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetNotes(ByVal prompt As String, ByRef returnNotes As Esprit.Notes) As Boolean
        ' Text notes use the espAnnotationText mask and are cast to Esprit.Notes.
        Return TryGetGraphicObject(prompt, returnNotes, EspritConstants.espGraphicObjectType.espAnnotationText)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnOperation">
    ''' Part Operation that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetOperation(ByVal prompt As String, ByRef returnOperation As Esprit.PartOperation) As Boolean
        ' Operations are picked through the espToolPath mask, and the result must cast to
        ' Esprit.PartOperation.
        Return TryGetGraphicObject(prompt, returnOperation, EspritConstants.espGraphicObjectType.espToolPath)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnRuledFeature">
    ''' Ruled Feature that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetRuledFeature(ByVal prompt As String, ByRef returnRuledFeature As Esprit.RuledFeature) As Boolean
        ' Only ruled features are selectable, and the result is cast to Esprit.RuledFeature.
        Return TryGetGraphicObject(prompt, returnRuledFeature, EspritConstants.espGraphicObjectType.espRuledFeature)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnSolid">
    ''' Solid that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetSolid(ByVal prompt As String, ByRef returnSolid As Esprit.Solid) As Boolean
        ' Solids use the espESPSolid mask and are cast to Esprit.Solid.
        Return TryGetGraphicObject(prompt, returnSolid, EspritConstants.espGraphicObjectType.espESPSolid)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnStlModel">
    ''' STL Model that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetStlModel(ByVal prompt As String, ByRef returnStlModel As Esprit.STL_Model) As Boolean
        ' STL models use the espSTLModel mask and are cast to Esprit.STL_Model.
        Return TryGetGraphicObject(prompt, returnStlModel, EspritConstants.espGraphicObjectType.espSTLModel)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnSurface">
    ''' Surface that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetSurface(ByVal prompt As String, ByRef returnSurface As Esprit.IGraphicObject) As Boolean
        ' The result type is IGraphicObject, so only the espSurface mask restricts what is
        ' returned.
        Return TryGetGraphicObject(prompt, returnSurface, EspritConstants.espGraphicObjectType.espSurface)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnSurfaceCurve">
    ''' Surface Curve that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetSurfaceCurve(ByVal prompt As String, ByRef returnSurfaceCurve As Esprit.IGraphicObject) As Boolean
        ' The result type is IGraphicObject, so only the espSurfaceCurve mask restricts what
        ' is returned.
        Return TryGetGraphicObject(prompt, returnSurfaceCurve, EspritConstants.espGraphicObjectType.espSurfaceCurve)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnWorkCoordinate">
    ''' Work Coordinate that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetWorkCoordinate(ByVal prompt As String, ByRef returnWorkCoordinate As Esprit.WorkCoordinate) As Boolean
        ' Work coordinates use the espWorkCoordinate mask and are cast to
        ' Esprit.WorkCoordinate.
        Return TryGetGraphicObject(prompt, returnWorkCoordinate, EspritConstants.espGraphicObjectType.espWorkCoordinate)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <typeparam name="T">
    ''' Type of graphic object.
    ''' </typeparam>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnObject">
    ''' Graphic object that is selected.
    ''' </param>
    ''' <param name="typeMask">
    ''' List of types of graphic object to select.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if the selected graphic object successfully converts
    '''   to the specified type.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetGraphicObject(Of T As Esprit.IGraphicObject)(ByVal prompt As String, ByRef returnObject As T,
                                  ByVal ParamArray typeMask() As EspritConstants.espGraphicObjectType) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnObject = Nothing

        ' An empty typeMask, including a call that passes no mask arguments, lifts the
        ' restriction so any element can be picked. Otherwise the whole array goes to
        ' GetAnyElement as the list of allowed kinds.
        Try

            ' Declare the graphic object.
            Dim graphicObject As Esprit.IGraphicObject = Nothing
            ' Criteria provided?
            If typeMask.Length > 0 Then
                ' Yes. Restrict to criteria.
                graphicObject = DocumentManagerBase.ActiveDocument.GetAnyElement(prompt,
                                                                                 typeMask)
            Else
                ' No criteria provided. Allow selection to occur.
                graphicObject = DocumentManagerBase.ActiveDocument.GetAnyElement(prompt,
                                                                                    System.Reflection.Missing.Value)
            End If

            ' Return the specific object. Throws exception on cast error.
            returnObject = DirectCast(graphicObject, T)

        Catch exception As System.Runtime.InteropServices.COMException
        Catch exception As System.InvalidCastException
            ' The exception is rethrown unchanged, so a type mismatch is never reported as an
            ' empty selection.
            Throw

        End Try

        ' Return the success status of the method.
        Return (returnObject IsNot Nothing)

    End Function

#End Region

#Region " Operations: Select element types for annotations "

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnAnnotation">
    ''' Annotation that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetAnnotation(ByVal prompt As String, ByRef returnAnnotation As Esprit.Annotation) As Boolean
        ' The shared array is passed whole in normal ParamArray form, so the four annotation
        ' kinds listed there are what the user can pick. The picked object must also cast to
        ' Esprit.Annotation.
        Return TryGetGraphicObject(prompt, returnAnnotation, AnnotationGraphicObjectTypes)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnFeature">
    ''' Feature that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetFeature(ByVal prompt As String, ByRef returnFeature As Esprit.IFeature) As Boolean
        ' Six feature kinds are allowed, and the picked object must cast to Esprit.IFeature or
        ' InvalidCastException is thrown.
        Return TryGetGraphicObject(prompt, returnFeature, EspritConstants.espGraphicObjectType.espDraftConicFeature,
                                   EspritConstants.espGraphicObjectType.espFeatureChain, EspritConstants.espGraphicObjectType.espFeaturePtop,
                                   EspritConstants.espGraphicObjectType.espFeatureSet, EspritConstants.espGraphicObjectType.espGroupFeature,
                                   EspritConstants.espGraphicObjectType.espRuledFeature)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnFeature">
    ''' Feature that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetFeature(ByVal prompt As String, ByRef returnFeature As Esprit.IGraphicObject) As Boolean
        ' This uses the same six kinds, but the IGraphicObject result means the cast always
        ' succeeds for a picked element. The overload is chosen by the type of the caller's
        ' variable.
        Return TryGetGraphicObject(prompt, returnFeature, EspritConstants.espGraphicObjectType.espDraftConicFeature,
                                   EspritConstants.espGraphicObjectType.espFeatureChain, EspritConstants.espGraphicObjectType.espFeaturePtop,
                                   EspritConstants.espGraphicObjectType.espFeatureSet, EspritConstants.espGraphicObjectType.espGroupFeature,
                                   EspritConstants.espGraphicObjectType.espRuledFeature)
    End Function

    ''' <summary>
    ''' Gets a single graphic object.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnAnnotation">
    ''' Annotation that is selected.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetTextBasedGraphicObject(ByVal prompt As String, ByRef returnAnnotation As Esprit.Annotation) As Boolean
        ' Only text and dimension annotations can be picked; hatches and leaders are excluded.
        Return TryGetGraphicObject(prompt, returnAnnotation, EspritConstants.espGraphicObjectType.espAnnotationText,
                                   EspritConstants.espGraphicObjectType.espAnnotationDimension)
    End Function

#End Region

#Region " Operations: Select by item index "

    ''' <summary>
    ''' Gets a specific type of graphic object as well as the item index.
    ''' </summary>
    ''' <typeparam name="T">
    ''' Type of graphic object.
    ''' </typeparam>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnObject">
    ''' Graphic object that is selected.
    ''' </param>
    ''' <param name="returnItemIndex">
    ''' Index of the graphic object in the collection that was selected.
    ''' </param>
    ''' <param name="typeMask">
    ''' Type of graphic object to select.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if the selected graphic object successfully converts
    '''   to the specified type.
    ''' </returns>
    ''' <remarks>
    ''' This method requires both functional and compiler strictness will
    '''   be turned OFF.
    ''' </remarks>
    Private Shared Function TryGetGraphicObjectItem(Of T As Esprit.IGraphicObject)(ByVal prompt As String,
                                  ByRef returnObject As T,
                                  ByRef returnItemIndex As Integer,
                                  ByVal typeMask As EspritConstants.espGraphicObjectType) As Boolean

        ' Nothing the reference (required for TryCast to succeed.)
        returnObject = Nothing

        ' Exceptions are handled as in TryGetGraphicObject(Of T). returnItemIndex is not reset
        ' here, so after a failed pick it holds whatever the caller passed in or the call
        ' left.
        Try
            ' Acquire the graphic object.
            Dim graphicObject As Esprit.IGraphicObject
            ' returnItemIndex is passed ByRef, so the index of the picked item comes back
            ' through it alongside the object.
            graphicObject = DocumentManagerBase.ActiveDocument.GetAnyElementItem(prompt, returnItemIndex, typeMask)

            ' Return the specific object.
            returnObject = DirectCast(graphicObject, T)
        Catch exception As System.Runtime.InteropServices.COMException
        Catch exception As System.InvalidCastException
            ' The exception is rethrown with its original stack; returnObject stays Nothing.
            Throw
        End Try

        ' Return the success status of the method.
        Return (returnObject IsNot Nothing)

    End Function

    ''' <summary>
    ''' Gets a single graphic object and its index.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnFeatureChain">
    ''' Feature Chain that is selected.
    ''' </param>
    ''' <param name="returnItemIndex">
    ''' Index of the graphic object.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetFeatureChainItem(ByVal prompt As String, ByRef returnFeatureChain As Esprit.FeatureChain,
                                                  ByRef returnItemIndex As Integer) As Boolean
        ' The caller's index variable is passed straight through, and only feature chains are
        ' selectable.
        Return TryGetGraphicObjectItem(prompt, returnFeatureChain, returnItemIndex,
                                       EspritConstants.espGraphicObjectType.espFeatureChain)
    End Function

    ''' <summary>
    ''' Gets a single graphic object and its index.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnFeaturePtop">
    ''' Feature Ptop that is selected.
    ''' </param>
    ''' <param name="returnItemIndex">
    ''' Index of the graphic object.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetFeaturePtopItem(ByVal prompt As String, ByRef returnFeaturePtop As Esprit.FeaturePtop,
                                                 ByRef returnItemIndex As Integer) As Boolean
        ' The caller's index variable is passed straight through, and only feature Ptops are
        ' selectable.
        Return TryGetGraphicObjectItem(prompt, returnFeaturePtop, returnItemIndex,
                                       EspritConstants.espGraphicObjectType.espFeaturePtop)
    End Function

    ''' <summary>
    ''' Gets a single graphic object and its index.
    ''' </summary>
    ''' <param name="prompt">
    ''' Prompt that will be displayed to the user.
    ''' </param>
    ''' <param name="returnOperation">
    ''' Toolpath that is selected.
    ''' </param>
    ''' <param name="returnItemIndex">
    ''' Index of the part operation.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if a valid graphic object is returned.
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function TryGetToolPathItem(ByVal prompt As String, ByRef returnOperation As Esprit.PartOperation,
                                              ByRef returnItemIndex As Integer) As Boolean
        ' Operations are picked through the espToolPath mask. The index variable receives the
        ' position of the picked part operation.
        Return TryGetGraphicObjectItem(prompt, returnOperation, returnItemIndex,
                                       EspritConstants.espGraphicObjectType.espToolPath)
    End Function

#End Region

End Class
