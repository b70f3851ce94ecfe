''' <summary>
''' Provides many functions related to allowing the user to interactively select graphical objects.
''' The information about each selected graphical object is in the form of a .Net object.  For example, selecting an arc will result in an Esprit.Arc object.
''' Each of these selection functions provide flexibility to the returnObject argument.  Set returnObject to a valid object to avoid unnecessary memory socalled ''garbage'' creation.
''' </summary>
Public Class GraphicSelectionUtilities

    ''' <summary>
    ''' Graphical objects that have the ability to display annotation/text.
    ''' </summary>
    Public Shared ReadOnly AnnotationGraphicObjectTypes As EspritConstants.espGraphicObjectType() _
        = {CType(12, EspritConstants.espGraphicObjectType),
           CType(13, EspritConstants.espGraphicObjectType),
           CType(15, EspritConstants.espGraphicObjectType),
           CType(14, EspritConstants.espGraphicObjectType)}

#Region "Geometry Graphic Objects"

    ''' <summary>
    ''' Prompts the operator to select a arc.  The returnArc reference indicates if the user selected an arc or not.  If the
    ''' user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnArc">Arc reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetArc(ByVal prompt As String,
                                          ByRef returnArc As Esprit.Arc) As Boolean
        ' Cleared first so that a failed or refused pick can never leave the caller's earlier
        ' object in the ByRef argument and make the result look like success.
        returnArc = Nothing
        Try
            ' Any COMException from the pick is swallowed and reported as False, the same as
            ' no selection; every other exception still reaches the caller.
            returnArc = EspritManager.Document.GetArc(prompt)
        Catch e As System.Runtime.InteropServices.COMException
        End Try
        ' Success means exactly that a non-Nothing object came back.
        Return returnArc IsNot Nothing
    End Function

    ''' <summary>
    ''' Prompts the operator to select a circle.  The returnCircle reference indicates if the user selected circle or not.  If the
    ''' user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnCircle">Circle reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetCircle(ByVal prompt As String,
                                          ByRef returnCircle As Esprit.Circle) As Boolean
        returnCircle = Nothing
        Try
            returnCircle = EspritManager.Document.GetCircle(prompt)
        Catch e As System.Runtime.InteropServices.COMException
        End Try
        Return returnCircle IsNot Nothing
    End Function

    ''' <summary>
    ''' Prompts the operator to select a line.  The returnLine reference indicates if the user selected line or not.  If the
    ''' user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnLine">Line reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetLine(ByVal prompt As String,
                                          ByRef returnLine As Esprit.Line) As Boolean
        returnLine = Nothing
        Try
            returnLine = EspritManager.Document.GetLine(prompt)
        Catch e As System.Runtime.InteropServices.COMException
        End Try
        Return returnLine IsNot Nothing
    End Function

    ''' <summary>
    ''' Prompts the operator to select a point.  The returnPoint reference indicates if the user selected point or not.  If the
    ''' user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnPoint">Point reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetPoint(ByVal prompt As String,
                                          ByRef returnPoint As Esprit.Point) As Boolean
        returnPoint = Nothing
        Try
            returnPoint = EspritManager.Document.GetPoint(prompt)
        Catch e As System.Runtime.InteropServices.COMException
        End Try
        Return returnPoint IsNot Nothing
    End Function

    ''' <summary>
    ''' Prompts the operator to select a segment.  The returnSegment reference indicates if the user selected segment or not.  If the
    ''' user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnSegment">Segment reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetSegment(ByVal prompt As String,
                                          ByRef returnSegment As Esprit.Segment) As Boolean
        returnSegment = Nothing
        Try
            returnSegment = EspritManager.Document.GetSegment(prompt)
        Catch e As System.Runtime.InteropServices.COMException
        End Try
        Return returnSegment IsNot Nothing
    End Function

    ''' <summary>
    ''' Prompts the operator to select any graphic object.  The returnGraphicObject reference indicates if the user selected any 
    ''' graphic object or not.  If the user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnGraphicObject">IGraphicObject reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetGraphicObject(ByVal prompt As String,
                                          ByRef returnGraphicObject As Esprit.IGraphicObject) As Boolean
        returnGraphicObject = Nothing
        Try
            ' No type code is given, so any kind of graphic object can be picked here.
            returnGraphicObject = EspritManager.Document.GetAnyElement(prompt)
        Catch e As System.Runtime.InteropServices.COMException
        End Try
        Return returnGraphicObject IsNot Nothing
    End Function

    ''' <summary>
    ''' Prompts the operator to select any graphic geometric object by specifing when calling the function.  
    ''' The returnObject reference indicates if the user selected any geometric
    ''' object.  If the user did select, the object is cast to the provided type of object before being returned.
    ''' If the user selects an arc when a forcefully generic Esprit.Geometry is called for, and Esprit.Arc is returned, which is derived
    ''' from the generic Esprit.Geometry type, and works out just fine for the purpose of the generic call.
    ''' 
    ''' If the user selects a point when a forcefully specific Esprit.Arc is called for, and Esprit.Point is returned, exception occurs
    ''' because Esprit.Point is not derived from Esprit.Arc
    ''' </summary>
    ''' <typeparam name="T">Type the selected geometric graphic object (as an IGraphicObject) is cast to before being returned.</typeparam>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnObject">Reference to the object selected by the user.</param>
    ''' <param name="typeMask">a mask for the type. the filter.</param>
    ''' <returns>True if successful</returns>
    Private Shared Function TryGetGraphicObject(Of T As Esprit.IGraphicObject)(
                        ByVal prompt As String,
                        ByRef returnObject As T,
                        ByVal typeMask As EspritConstants.espGraphicObjectType) As Boolean

            ' This private overload takes exactly one code. Inside this class, a call with a
            ' single code binds here rather than to the public ParamArray overload, because
            ' Visual Basic prefers the form that needs no ParamArray expansion. Callers
            ' outside the class see only the public one.
            returnObject = Nothing
            Try
                Dim selectedObject As Esprit.IGraphicObject
                selectedObject = EspritManager.Document.GetAnyElement(prompt, typeMask)
                ' The IGraphicObject is narrowed to T implicitly, so a picked object that is
                ' not a T throws InvalidCastException on this line and returnObject stays
                ' Nothing.
                returnObject = selectedObject
            Catch e As System.Runtime.InteropServices.COMException
            Catch ioe As InvalidCastException
                ' Rethrown with Throw so the stack trace is kept; a type mismatch reaches the
                ' caller, unlike a COM failure, which becomes False.
                Throw
            End Try
            Return returnObject IsNot Nothing

    End Function

    ''' <summary>
    ''' Prompts the operator to select a curve.  The returnCurve reference indicates if the user selected a curve.  
    ''' Returns true or false reporting if the user successfully selected a curve, and loading the provided reference of type Esprit.Curve with this selection or 
    ''' returnCurve == Nothing if the selction was unsuccesfully.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnCurve">Reference to the curve selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetCurve(ByVal prompt As String,
                                          ByRef returnCurve As Esprit.Curve) As Boolean
        ' The bare literals here and in TryGetSolid and TryGetWorkCoordinate convert to the
        ' enum implicitly. They would need CType, like the other calls, if Option Strict were
        ' turned on.
        Return TryGetGraphicObject(prompt, returnCurve, 9)
    End Function

    ''' <summary>
    ''' Prompts the operator to select a dimension.  The returnDimension reference indicates if the user selected a dimension.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnDimension">Reference to the dimension selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetDimension(ByVal prompt As String,
                                          ByRef returnDimension As Esprit.Dimension) As Boolean
        Return TryGetGraphicObject(prompt, returnDimension, CType(13, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a draft conic feature.  The returnDraftConicFeature reference indicates if the user selected a draft conic feature.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnDraftConicFeature">Reference to the draft conic feature selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetDraftConicFeature(ByVal prompt As String,
                                          ByRef returnDraftConicFeature As Esprit.DraftConicFeature) As Boolean
        Return TryGetGraphicObject(prompt, returnDraftConicFeature, CType(1001, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a feature chain.  The returnFeatureChain reference indicates if the user selected a feature chain.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnFeatureChain">Reference to the feature chain selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetFeatureChain(ByVal prompt As String,
                                          ByRef returnFeatureChain As Esprit.FeatureChain) As Boolean
        Return TryGetGraphicObject(prompt, returnFeatureChain, CType(6, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a feature ptop.  The returnFeaturePtop reference indicates if the user selected a feature ptop.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnFeaturePtop">Reference to the feature ptop selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetFeaturePtop(ByVal prompt As String,
                                          ByRef returnFeaturePtop As Esprit.FeaturePtop) As Boolean
        Return TryGetGraphicObject(prompt, returnFeaturePtop, CType(7, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a feature set.  The returnFeatureSet reference indicates if the user selected a feature set.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnFeatureSet">Reference to the feature set selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetFeatureSet(ByVal prompt As String,
                                          ByRef returnFeatureSet As Esprit.FeatureSet) As Boolean
        Return TryGetGraphicObject(prompt, returnFeatureSet, CType(11, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a group feature.  The returnGroupFeature reference indicates if the user selected a group feature.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnGroupFeature">Reference to the group feature selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetGroupFeature(ByVal prompt As String,
                                          ByRef returnGroupFeature As Esprit.IGraphicObject) As Boolean
        ' T is IGraphicObject here, as in TryGetSurface and TryGetSurfaceCurve, so the
        ' narrowing can never fail and any pick that passes the code filter counts as success.
        Return TryGetGraphicObject(prompt, returnGroupFeature, CType(1005, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a hatch.  The returnHatch reference indicates if the user selected a hatch.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnHatch">Reference to the hatch selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetHatch(ByVal prompt As String,
                                          ByRef returnHatch As Esprit.Hatch) As Boolean
        Return TryGetGraphicObject(prompt, returnHatch, CType(15, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a leader.  The returnLeader reference indicates if the user selected a leader.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnLeader">Reference to the leader selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetLeader(ByVal prompt As String,
                                          ByRef returnLeader As Esprit.Leader) As Boolean
        Return TryGetGraphicObject(prompt, returnLeader, CType(14, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select notes.  The returnNotes reference indicates if the user selected notes.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnNotes">Reference to the notes selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetNotes(ByVal prompt As String,
                                          ByRef returnNotes As Esprit.Notes) As Boolean
        Return TryGetGraphicObject(prompt, returnNotes, CType(12, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select an operation.  The returnOperation reference indicates if the user selected an operation.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnOperation">Reference to the operation selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetOperation(ByVal prompt As String,
                                          ByRef returnOperation As Esprit.PartOperation) As Boolean
        ' Operations are picked with code 8, the same code TryGetToolPathItem uses for
        ' toolpath items.
        Return TryGetGraphicObject(prompt, returnOperation, CType(8, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a ruled feature.  The returnRuledFeature reference indicates if the user selected a ruled feature.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnRuledFeature">Reference to the ruled feature selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetRuledFeature(ByVal prompt As String,
                                          ByRef returnRuledFeature As Esprit.RuledFeature) As Boolean
        Return TryGetGraphicObject(prompt, returnRuledFeature, CType(1002, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a solid.  The returnSolid reference indicates if the user selected a solid.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnSolid">Reference to the solid selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetSolid(ByVal prompt As String,
                                          ByRef returnSolid As Esprit.Solid) As Boolean
        Return TryGetGraphicObject(prompt, returnSolid, 10)
    End Function

    ''' <summary>
    ''' Prompts the operator to select an STL model.  The returnStlModel reference indicates if the user selected an STL model.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnStlModel">Reference to the STL model selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetStlModel(ByVal prompt As String,
                                          ByRef returnStlModel As Esprit.STL_Model) As Boolean
        Return TryGetGraphicObject(prompt, returnStlModel, CType(17, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a surface.  The returnSurface reference indicates if the user selected a surface.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnSurface">Reference to the surface selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetSurface(ByVal prompt As String,
                                          ByRef returnSurface As Esprit.IGraphicObject) As Boolean

        Return TryGetGraphicObject(prompt, returnSurface, CType(19, EspritConstants.espGraphicObjectType))


    End Function

    ''' <summary>
    ''' Prompts the operator to select a surface curve.  The returnSurfaceCurve reference indicates if the user selected a surface curve.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnSurfaceCurve">Reference to the surface curve selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetSurfaceCurve(ByVal prompt As String,
                                          ByRef returnSurfaceCurve As Esprit.IGraphicObject) As Boolean

            Return TryGetGraphicObject(prompt, returnSurfaceCurve, CType(20, EspritConstants.espGraphicObjectType))

    End Function

    ''' <summary>
    ''' Prompts the operator to select an oriented work coordinate.  The returnWorkCoordinate reference indicates if the user selected a oriented work coordinate.  
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnWorkCoordinate">Reference to the oriented work coordinate selected by the user.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetWorkCoordinate(ByVal prompt As String,
                                          ByRef returnWorkCoordinate As Esprit.WorkCoordinate) As Boolean

            Return TryGetGraphicObject(prompt, returnWorkCoordinate, 16)

    End Function

    ''' <summary>
    ''' Prompts the operator to select any graphic geometric object by specifing when calling the function.  
    ''' The returnObject reference indicates if the user selected any geometric
    ''' object.  If the user did select, the object is cast to the provided type of object before being returned.
    ''' If the user selects an arc when a forcefully generic Esprit.Geometry is called for, and Esprit.Arc is returned, which is derived
    ''' from the generic Esprit.Geometry type, and works out just fine for the purpose of the generic call.
    ''' 
    ''' If the user selects a point when a forcefully specific Esprit.Arc is called for, and Esprit.Point is returned, exception occurs
    ''' because Esprit.Point is not derived from Esprit.Arc
    ''' </summary>
    ''' <typeparam name="T">Type the selected geometric graphic object (as an IGraphicObject) is cast to before being returned.</typeparam>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnObject">Reference to the object selected by the user.</param>
    ''' <param name="typeMask">The types the selection is filtered to.  Nothing or no types allows any type.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetGraphicObject(Of T As Esprit.IGraphicObject)(
                        ByVal prompt As String,
                        ByRef returnObject As T,
                        ByVal ParamArray typeMask() As EspritConstants.espGraphicObjectType) As Boolean

        returnObject = Nothing
        Try
            Dim selectedObject As Esprit.IGraphicObject
            ' Nothing and an empty array both lead to an unfiltered pick. The ?. operator
            ' turns a Nothing mask into a Nothing Boolean, which If treats as False.
            If typeMask?.Any() Then
                selectedObject = EspritManager.Document.GetAnyElement(prompt, typeMask)
            Else
                selectedObject = EspritManager.Document.GetAnyElement(prompt)
            End If
            ' As in the single-code overload, a pick that is not a T throws
            ' InvalidCastException here and leaves returnObject as Nothing.
            returnObject = selectedObject
        Catch e As System.Runtime.InteropServices.COMException
        Catch ioe As InvalidCastException
            Throw
        End Try
        Return returnObject IsNot Nothing
    End Function
#End Region

#Region "Annotation Graphic Objects"

    ''' <summary>
    ''' Prompts the operator to select an annotation graphic object.  The returnAnnotation reference indicates if the user selected any 
    ''' annotation graphic object or not.  If the user does not select an object, the reference will be nothing.
    ''' 
    ''' The selection is filtered to the types in AnnotationGraphicObjectTypes.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnAnnotation">Annotation reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetAnnotation(ByVal prompt As String,
                                          ByRef returnAnnotation As Esprit.Annotation) As Boolean
        ' The shared array is passed as the ParamArray itself, so all four codes reach the
        ' prompt, and a write to one of its elements changes this filter. The same four codes
        ' are declared again in GraphicsArrayUtilities, and the two lists have to be kept in
        ' step.
        Return TryGetGraphicObject(prompt, returnAnnotation, AnnotationGraphicObjectTypes)
    End Function

#End Region

#Region "Feature Graphic Objects"
    ''' <summary>
    ''' Prompts the user for any manipulatable graphic feature.  A manipulatable graphic feature is a graphic object that can 
    ''' be a valid feature type.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnFeature">IFeature reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetFeature(ByVal prompt As String,
                                          ByRef returnFeature As Esprit.IFeature) As Boolean

        ' With an IFeature reference, a pick whose object does not implement IFeature throws
        ' InvalidCastException rather than returning False. The IGraphicObject overload below
        ' takes the same codes and never fails that cast. This list has 1005 where
        ' GraphicsArrayUtilities.FeatureGraphicObjectTypes has 1003.
        Return TryGetGraphicObject(prompt, returnFeature,
                           CType(1001, EspritConstants.espGraphicObjectType),
                           CType(6, EspritConstants.espGraphicObjectType),
                           CType(7, EspritConstants.espGraphicObjectType),
                           CType(11, EspritConstants.espGraphicObjectType),
                           CType(1005, EspritConstants.espGraphicObjectType),
                           CType(1002, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the user for any manipulatable graphic feature.  A manipulatable graphic feature is a graphic object that can 
    ''' be a valid feature type.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnFeature">IGraphicObject reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetFeature(ByVal prompt As String,
                                          ByRef returnFeature As Esprit.IGraphicObject) As Boolean


        ' These are the same six codes as in the IFeature overload above, and the two should
        ' change together. A caller chooses between the overloads only by the type of the
        ' variable it passes.
        Return TryGetGraphicObject(prompt, returnFeature,
                           CType(1001, EspritConstants.espGraphicObjectType),
                           CType(6, EspritConstants.espGraphicObjectType),
                           CType(7, EspritConstants.espGraphicObjectType),
                           CType(11, EspritConstants.espGraphicObjectType),
                           CType(1005, EspritConstants.espGraphicObjectType),
                           CType(1002, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the user for any manipulatable text based graphic object.  A manipulatable text based graphic object is a graphic object that can
    ''' display text or numeric values, such as notes and dimensions.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.</param>
    ''' <param name="returnAnnotation">Annotation reference created by the function if selection is good.</param>
    ''' <returns>True if successful</returns>
    Public Shared Function TryGetTextBasedGraphicObject(ByVal prompt As String,
                                          ByRef returnAnnotation As Esprit.Annotation) As Boolean

        ' Only codes 12 and 13 are allowed. This is a subset of AnnotationGraphicObjectTypes
        ' that leaves out 14 and 15, the codes TryGetLeader and TryGetHatch use.
        Return TryGetGraphicObject(prompt, returnAnnotation,
                                   CType(12, EspritConstants.espGraphicObjectType),
                                   CType(13, EspritConstants.espGraphicObjectType))

    End Function

#End Region

#Region "Graphic Object Items"
    ''' <summary>
    ''' Prompts the operator to select a graphic object.  The returnObject reference indicates if the user selected any 
    ''' graphic object of the specified graphicObjectType or not.  If the user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.  If Nothing, then a prompt is automatically provided.</param>
    ''' <param name="returnObject">Reference to the object selected by the user.</param>
    ''' <param name="returnItemIndex">The index to the graphic item selected by the user.  See Notes.</param>
    ''' <returns>True if successful</returns>
    ''' <remarks>
    ''' Graphic items are typically specific graphic objects.  The most common graphic objects with more than 1 graphic item are
    ''' FeatureChain, FeaturePtop, and ToolPath objects.  Graphic Items are the specific graphic objects that comprise the overall 
    ''' graphic object.  For example, a FeatureChain object is indexed so that every member of the chain gets an item index.
    ''' </remarks>
    Private Shared Function TryGetGraphicObjectItem(Of T As Esprit.IGraphicObject) _
                    (ByVal prompt As String,
                    ByRef returnObject As T,
                    ByRef returnItemIndex As Integer,
                    ByVal typeMask As EspritConstants.espGraphicObjectType) As Boolean
        ' returnItemIndex is not reset here, unlike returnObject, so after a failed pick it
        ' holds whatever GetAnyElementItem left in it, possibly the caller's old value. Only
        ' the Boolean result says whether it is meaningful.
        returnObject = Nothing
        Try
            Dim selectedObject As Esprit.IGraphicObject
            selectedObject = EspritManager.Document.GetAnyElementItem(prompt, returnItemIndex, typeMask)
            ' The same implicit narrowing to T as in TryGetGraphicObject applies, so a
            ' mismatch throws InvalidCastException and returnObject stays Nothing.
            returnObject = selectedObject
        Catch e As System.Runtime.InteropServices.COMException
        Catch ioe As InvalidCastException
            Throw
        End Try
        Return returnObject IsNot Nothing
    End Function

    ''' <summary>
    ''' Prompts the operator to select a feature chain graphic object.  The returnFeatureChain reference indicates if the user selected any 
    ''' feature chain graphic object or not.  If the user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.  If Nothing, then a prompt is automatically provided.</param>
    ''' <param name="returnFeatureChain">Reference to the feature chain object selected by the user.</param>
    ''' <param name="returnItemIndex">The index to the graphic item selected by the user.  See Notes.</param>
    ''' <returns>True if successful</returns>
    ''' <remarks>
    ''' Graphic items are typically specific graphic objects.  The most common graphic objects with more than 1 graphic item are
    ''' FeatureChain, FeaturePtop, and ToolPath objects.  Graphic Items are the specific graphic objects that comprise the overall 
    ''' graphic object.  For example, a FeatureChain object is indexed so that every member of the chain gets an item index.
    ''' </remarks>
    Public Shared Function TryGetFeatureChainItem(ByVal prompt As String,
                                          ByRef returnFeatureChain As Esprit.FeatureChain,
                                          ByRef returnItemIndex As Integer) As Boolean
        Return TryGetGraphicObjectItem(prompt, returnFeatureChain, returnItemIndex,
                                   CType(6, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a feature ptop graphic object.  The returnFeaturePtop reference indicates if the user selected any 
    ''' feature ptop graphic object or not.  If the user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.  If Nothing, then a prompt is automatically provided.</param>
    ''' <param name="returnFeaturePtop">Reference to the feature ptop object selected by the user.</param>
    ''' <param name="returnItemIndex">The index to the graphic item selected by the user.  See Notes.</param>
    ''' <returns>True if successful</returns>
    ''' <remarks>
    ''' Graphic items are typically specific graphic objects.  The most common graphic objects with more than 1 graphic item are
    ''' FeatureChain, FeaturePtop, and ToolPath objects.  Graphic Items are the specific graphic objects that comprise the overall 
    ''' graphic object.  For example, a FeatureChain object is indexed so that every member of the chain gets an item index.
    ''' </remarks>
    Public Shared Function TryGetFeaturePtopItem(ByVal prompt As String,
                                          ByRef returnFeaturePtop As Esprit.FeaturePtop,
                                          ByRef returnItemIndex As Integer) As Boolean
        Return TryGetGraphicObjectItem(prompt, returnFeaturePtop, returnItemIndex,
                                   CType(7, EspritConstants.espGraphicObjectType))
    End Function

    ''' <summary>
    ''' Prompts the operator to select a tool path graphic object.  The returnOperation reference indicates if the user selected any 
    ''' tool path graphic object or not.  If the user does not select an object, the reference will be nothing.
    ''' </summary>
    ''' <param name="prompt">Prompt for the user.  If Nothing, then a prompt is automatically provided.</param>
    ''' <param name="returnOperation">Toolpath reference created by the function if selection is good.</param>
    ''' <param name="returnItemIndex">The index to the graphic item selected by the user.  See Notes.</param>
    ''' <returns>True if successful</returns>
    ''' <remarks>
    ''' Graphic items are typically specific graphic objects.  The most common graphic objects with more than 1 graphic item are
    ''' FeatureChain, FeaturePtop, and ToolPath objects.  Graphic Items are the specific graphic objects that comprise the overall 
    ''' graphic object.  For example, a FeatureChain object is indexed so that every member of the chain gets an item index.
    ''' </remarks>
    Public Shared Function TryGetToolPathItem(ByVal prompt As String,
                                          ByRef returnOperation As Esprit.PartOperation,
                                          ByRef returnItemIndex As Integer) As Boolean
        ' Code 8 is the same one TryGetOperation uses, so the same objects can be picked here,
        ' with the item index added.
        Return TryGetGraphicObjectItem(prompt, returnOperation, returnItemIndex,
                                   CType(8, EspritConstants.espGraphicObjectType))
    End Function
#End Region

End Class
