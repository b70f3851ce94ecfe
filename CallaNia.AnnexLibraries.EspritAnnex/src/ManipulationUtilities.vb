#Region "Imports"

Imports CallaNia.AnnexLibraries.MathAnnex

#End Region

''' <summary>
''' Provides a standard way for manipulating ComGeoBase objects.
''' </summary>
''' <remarks></remarks>
Public Class ManipulationUtilities

    ''' <summary>
    ''' <para>Applies matrix operation on a ComGeoBase object.</para>
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="matrix"><see cref="EspritGeometryBase.IComMatrix">Transformation Matrix</see></param>
    ''' <param name="createCopy">If set to 'True', the object will be copied before the ManipulateByMatrix operation.</param>
    ''' <returns>Returns the manipulated copy of ComGeoBase or the same ComGeoBase that gets manipulated.</returns>
    ''' <remarks></remarks>
    Public Shared Function ManipulateByMatrix(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, ByVal matrix As EspritGeometryBase.IComMatrix, Optional createCopy As Boolean = False) As T
        ' With createCopy, the operation is applied to whatever Clone returns, and that object is
        ' returned. Without it, the argument itself is changed and the same reference is returned,
        ' so anything else holding it sees the change.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(comGeoBaseObject)
        ' The matrix is applied exactly as given; nothing here checks it.
        comGeoBaseObject.ManipulateByMatrix(matrix, False)
        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' <para>Mirrors a ComGeoBase object by a given matrix.
    ''' The orientation of the ComGeoBase object will be revered after this operation.
    ''' </para>
    ''' <para><see cref="MathAnnex.TransformationMatrix.GetMirrorMatrix">Mirror Matrix</see> for more information about matrices.</para>
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="matrix"><see cref="EspritGeometryBase.IComMatrix">Transformation Matrix</see></param>
    ''' <param name="createCopy">If set to 'True', the object will be copied before the Mirror operation.</param>
    ''' <returns>Mirrored copy of ComGeoBase or the same ComGeoBase that gets manipulated.</returns>
    ''' <remarks>
    ''' <example>This example adds a mirrored arc into the Graphics Collection and changes the orientation me mirror plane is parallel to the arc.
    ''' <code>
    '''    Dim comArc = ComArc.Create(Me.m_XYPlane.Center, 10, Math.PI, Math.PI, False, Me.m_XYPlane)
    '''    'Define mirror plane using a standard 4-point arrangement.
    '''    Dim comPointA = ComPoint.Create(0, 100, 0)         'Is used as location vector in base point
    '''    Dim comPointL1 = ComPoint.Create(0, 0, 0)          'Base point
    '''    Dim comPointL2 = ComPoint.Create(200, 0, 0)        'Arbitrary direction
    '''    Dim comPointL3 = ComPoint.Create(0, 100, 0)        'Location of one element defines mirror plane
    '''
    '''     Dim mirrorMatrix = ComMatrix.GetMirrorMatrix(comPointA, comPointL1, comPointL2, comPointL3)
    '''
    '''     ManipulationUtilities.Mirror(Of ComArc)(comArc, mirrorMatrix, True).AddToDocument()
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Shared Function Mirror(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, ByVal matrix As EspritGeometryBase.IComMatrix, Optional createCopy As Boolean = False) As T
        ' The copy rule is the same as in ManipulateByMatrix: the argument is changed unless
        ' createCopy is set.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(comGeoBaseObject)
        comGeoBaseObject.Mirror(matrix, False)
        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Rotates a ComGeoBase by a given angle in radian (e.g. 90 Degrees = PI / 2 Radian) and rotation axis.
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="rotationAxis"><see cref="EspritGeometryBase.IComLine">Rotation Axis</see>.</param>
    ''' <param name="angle">Angle, must be smaller than PI (180 Degrees).</param>
    ''' <param name="createCopy">If set to 'True', the object will be copied before the Rotate operation.</param>
    ''' <returns>Rotated copy of ComGeoBase or the same ComGeoBase that gets manipulated.</returns>
    ''' <remarks>
    ''' <example>Rotates geometry with its coordinate system by a specified angle of 120 Degrees.
    ''' <code>
    ''' 	'Create a four sided transparent block
    ''' 	Dim fourSidedTransparentBlock = {ComPoint.Create(0, 0, 0),
    ''' 	 ComPoint.Create(100, 0, 0), ComPoint.Create(100, 0, 100),
    ''' 	  ComPoint.Create(0, 0, 100), ComPoint.Create(0, 0, 0)}.AddToDocument
    '''
    ''' 	'Rotate block by using 120 Degrees around the Y axis.
    ''' 	ManipulationUtilities.Rotate(Of Esprit.Solid)(fourSidedTransparentBlock, MathNet.Y_AXIS_LOCATION, 2 * (Math.PI / 3), True).AddToDocument()
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Shared Function Rotate(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, rotationAxis As EspritGeometryBase.IComLine, angle As Double, Optional createCopy As Boolean = False) As T
        ' The angle is in radians and goes to Rotate unchecked. For example, 120 degrees is 2 * PI
        ' / 3, about 2.0944.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(comGeoBaseObject)
        comGeoBaseObject.Rotate(rotationAxis, angle, False)
        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' Scales a ComGeoBase object by a given center point and factor.
    ''' <para>Parallel Radius / (Arcs, Circles)</para>
    ''' <para>Parallel Length / (Lines, Curves)</para>
    ''' <para>Parallel Coordinates / (Points)</para>
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="scaleCenter"><see cref="EspritGeometryBase.IComPoint">Scale Center</see>.</param>
    ''' <param name="factor">Scale factor, must be greater than 0. Negative values will cause errors</param>
    ''' <param name="createCopy">If set to 'True', the object will be copied before the Scale operation.</param>
    ''' <returns>Copy of ComGeoBase or the same ComGeoBase that gets manipulated.</returns>
    ''' <remarks>
    ''' <example>Scale a TNC PointList block and change its orientation by the given scale center and factor.
    ''' <code>
    ''' 	'Create new PointList with Scale Info.
    ''' 	Dim newPointList = ComPointList.Create(ComPoint.Create(10, 10), ComPoint.Create(50, 40), ComPoint.Create(100, 60), ComPoint.Create(200, 150))
    ''' 	newPointList.ScaleInfo = New ComVector With {.XYZ = {ComVector.X_AXIS_LOCATION.X, ComVector.Y_AXIS_LOCATION.Y * 12, ComVector.Z_AXIS_LOCATION.Z * 20}}
    '''
    ''' 	Dim newScalePoint As ComPoint = ComPoint.Create(10, -60, -100)
    ''' 	Dim newScaleFactor As Double = 0.2
    ''' 	Dim scaledPointList As ComPointList = ManipulationUtilities.Scale(Of ComPointList)(newPointList, newScalePoint, newScaleFactor, True)
    ''' 	scaledPointList.AddToDocument()
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Shared Function Scale(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, scaleCenter As EspritGeometryBase.IComPoint, factor As Double, Optional createCopy As Boolean = False) As T
        ' Each coordinate moves toward or away from scaleCenter by factor. Example: with center
        ' (10, -60, -100) and factor 0.2, the point (50, 40, 0) becomes (18, -40, -80). The factor
        ' is passed on without any check.
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(comGeoBaseObject)
        comGeoBaseObject.Scale(scaleCenter, factor, False)
        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' <para><see cref="EspritGeometryBase.ComGeoBase.ScaleXYZ">ComGeoBase.ScaleXYZ</see></para>
    '''  <para>Scales a ComGeoBase object by a given center point and factor.</para>
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="ScaleXYZCenter"><see cref="EspritGeometryBase.IComPoint">Scale Center</see>.</param>
    ''' <param name="factorX">Scale factor in X direction, 1 means 100% - no scaling.</param>
    ''' <param name="factorY">Scale factor in Y direction, 1 means 100% - no scaling.</param>
    ''' <param name="factorZ">Scale factor in Z direction, 1 means 100% - no scaling.</param>
    ''' <returns>Same ComGeoBase that gets manipulated.</returns>
    ''' <remarks>
    ''' Example(s):
    ''' Scale a ComLine-Object in XYZ direction
    ''' Dim lineToScale As ComLine = ComLine.Create(ComPoint.Create(0, 0), ComPoint.Create(200, 100))
    ''' ScaleXYZ(lineToScale, lineToScale.Center, 3, 1, 2)
    ''' </remarks>
    Public Shared Function ScaleXYZ(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, ScaleXYZCenter As EspritGeometryBase.IComPoint, factorX As Double, factorY As Double, factorZ As Double) As T
        ' There is no createCopy here: the argument is always changed in place and returned.
        ' Example: the line (0, 0)-(200, 100) scaled about its center (100, 50) by 3, 1, 2 ends at
        ' (400, 100) and starts at (-200, 0).
        comGeoBaseObject.ScaleXYZ(ScaleXYZCenter, factorX, factorY, factorZ)
        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' <para>Mirrors ComGeoBase object according to a given <see cref="EspritGeometryBase.IComLine">symmetry line</see>.
    '''The orientation of the ComGeoBase object will be revered after this operation.
    ''' </para>
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="symmetryLine"><see cref="EspritGeometryBase.IComLine">Symmetry Line</see>.</param>
    ''' <param name="createCopy">If set to 'True', the object will be copied before the Symmetry operation.</param>
    ''' <returns>Mirrored copy of ComGeoBase or the same ComGeoBase that gets manipulated.</returns>
    ''' <remarks>
    ''' <example>Change orientation of an arc by its mirror plane and create a symmetric arc.
    ''' <code>
    ''' 	Dim arc = ComArc.Create(ComPoint.Create(100, 100), 200, Math.PI / 2, Math.PI / 2, False, ComPlane.Create(ComPoint.Create(-100, 100), ComPoint.Create(-100, 200, 300), ComPoint.Create(-100, 100, 300)))
    '''
    ''' 	 ManipulationUtilities.Symmetry(Of ComArc)(arc, ComLine.Create(arc.center, arc.Plane.ZAxisLocation), True).AddToDocument()
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Shared Function Symmetry(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, symmetryLine As EspritGeometryBase.IComLine, Optional createCopy As Boolean = False) As T
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(comGeoBaseObject)
        ' Which Symmetry overload runs depends on whether the second argument is an IComLine or an
        ' IComPoint.
        comGeoBaseObject.SymmetryByLine(symmetryLine, False)
        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' <para>Mirrors ComGeoBase according to a given <see cref="EspritGeometryBase.IComPoint">symmetry point</see>.
    '''The orientation of the ComGeoBase object will be revered after this operation.
    ''' </para>
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="symmetryPoint"><see cref="EspritGeometryBase.IComPoint">Symmetry Point</see>.</param>
    ''' <param name="createCopy">If set to 'True', the object will be copied before the Symmetry operation.</param>
    ''' <returns>Mirrored copy of ComGeoBase or the same ComGeoBase that gets manipulated.</returns>
    ''' <remarks></remarks>
    Public Shared Function Symmetry(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, symmetryPoint As EspritGeometryBase.IComPoint, Optional createCopy As Boolean = False) As T
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(comGeoBaseObject)
        ' This reflects through a point: (10, 0, 0) reflected through the origin becomes (-10, 0,
        ' 0).
        comGeoBaseObject.SymmetryByPoint(symmetryPoint, False)
        Return comGeoBaseObject
    End Function

    ''' <summary>
    ''' <para>Translates a ComGeoBase object according to a given <see cref="EspritGeometryBase.IComVector">translation vector</see>.</para>
    ''' </summary>
    ''' <param name="comGeoBaseObject">Input Object.</param>
    ''' <param name="translationVector"><see cref="EspritGeometryBase.IComVector">Translation Vector</see>.</param>
    ''' <param name="createCopy">If set to 'True', the object will be copied before the Translate operation.</param>
    ''' <returns>Translated copy of ComGeoBase or the same ComGeoBase that gets manipulated.</returns>
    ''' <remarks>
    ''' <example>Translate a 2D Circle.
    ''' <code>
    ''' 	Dim xyPlaneCircle = ComCircle.Create(ComPoint.Create(50, 50), 200)
    '''
    ''' 	ManipulationUtilities.Translate(Of ComCircle)(xyPlaneCircle, New ComVector With {.xyz = {1000, 1000, 0}}, True).AddToDocument()
    ''' </code>
    ''' </example>
    ''' </remarks>
    Public Shared Function Translate(Of T As EspritGeometryBase.ComGeoBase)(comGeoBaseObject As T, translationVector As EspritGeometryBase.IComVector, Optional createCopy As Boolean = False) As T
        If createCopy Then comGeoBaseObject = ComGeometryUtilities.Clone(comGeoBaseObject)
        ' Every point shifts by the vector. A circle centred at (50, 50) moved by (1000, 1000, 0)
        ' ends up centred at (1050, 1050).
        comGeoBaseObject.Translate(translationVector, False)
        Return comGeoBaseObject
    End Function

End Class
