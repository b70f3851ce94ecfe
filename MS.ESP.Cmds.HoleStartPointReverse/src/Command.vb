' Adds a command that, for a picked point-hole feature (FeaturePtop), builds a reversed copy: its
' points sit at the far end of the hole depth and its plane faces the other way. OnCommand runs in
' a loop. Each pass picks a feature, adds it to the document group, builds the new points, gives
' the copy a flipped plane and attaches a matching work coordinate, then clears the group. The
' loop ends only through an exception: one with an empty message ends silently, and any other is
' shown in a message box. The Set and Is overrides give the base ICommand its texts, bitmaps and
' enable flags.
Option Explicit On

Imports System.IO
Imports System.Reflection

Imports MS.ESP.Templates

Imports ESPRITCONST = EspritConstants
Imports ESPRITPROP = EspritProperties

Imports MS.ESP.Utils.ESPRITUtilities
Imports MS.VB.Utils.MathUtilities

Public Class Command
	Inherits ICommand

   Public Sub New(ByRef Connect As IConnect, ByVal UserID As Integer)
     MyBase.New(Connect, UserID)
   End Sub

   Protected Overrides Sub SetHelpString()
     _HelpString = My.Resources.TXT_HOLESTARTPOINTREVERSE_HELPSTRING
   End Sub

   ''' <summary>
   ''' The bitmap is looked up next to the running assembly, so the .bmp files must be deployed in
   ''' the same folder as the DLL.
   ''' </summary>
   Protected Overrides Sub SetLargeBitmapFileName()
     _LargeBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
     _LargeBitmapFileName = Path.Combine(_LargeBitmapFileName, "HoleStartPointReverse_32.bmp")
   End Sub

   Protected Overrides Sub SetName()
     _Name = My.Resources.TXT_HOLESTARTPOINTREVERSE_NAME
   End Sub

   Protected Overrides Sub SetScreenTip()
     _ScreenTip = My.Resources.TXT_HOLESTARTPOINTREVERSE_SCREENTIP
   End Sub

   Protected Overrides Sub SetSmallBitmapFileName()
     _SmallBitmapFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
     _SmallBitmapFileName = Path.Combine(_SmallBitmapFileName, "HoleStartPointReverse_16.bmp")
   End Sub

   ''' <summary>
   ''' These overrides only set the base-class flags that decide when the command is available: it
   ''' is disabled without a document and during simulation, and enabled for both lathe and mill
   ''' machining.
   ''' </summary>
   Protected Overrides Sub IsDisableWithoutDocument()
     _IsDisableWithoutDocument = True
   End Sub

   Protected Overrides Sub IsEnabledOnLatheMachining()
     _IsEnabledOnLatheMachining = True
   End Sub

   Protected Overrides Sub IsEnabledOnMillMachining()
     _IsEnabledOnMillMachining = True
   End Sub

   Protected Overrides Sub IsDisabledOnSimulation()
     _IsDisabledOnSimulation = True
   End Sub

   ''' <summary>
   ''' Each pass handles one feature, and the loop repeats until a selection fails.
   ''' </summary>
   Protected Overrides Sub OnCommand()
     Dim localBasePTop As ESPRIT.FeaturePtop
     Dim localNewPTop As ESPRIT.FeaturePtop

     Try
       Do
         GetPTopBySelection(PTop:=localBasePTop)
         ' An exception with an empty message is how cancelling or a failed pick ends the loop
         ' without showing a message box.
         If localBasePTop Is Nothing Then Throw New Exception("")

         GroupUtilities.Add(_Document, localBasePTop, True)
         AddNewPtop(BasePtop:=localBasePTop, NewPTop:=localNewPTop)
         SetNewPlane(BasePTop:=localBasePTop, NewPTop:=localNewPTop)
         SetNewWorkCoordinate(NewPTop:=localNewPTop)
         GroupUtilities.Clear(_Document)
       Loop

     Catch ex As Exception
       ' Only real errors, such as a failure inside AddNewPtop, carry a message, and they are
       ' reported as information.
       If Not ex.Message = "" Then
         System.Windows.Forms.MessageBox.Show(ex.Message, My.Resources.TXT_HOLESTARTPOINTREVERSE_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
       End If
     End Try
   End Sub

   ''' <summary>
   ''' A preselected feature is used first; otherwise the user is prompted. Any failure, including a
   ''' cast error or a pick whose TypeName is "Unknown", is turned into an empty-message exception
   ''' so that OnCommand stops quietly.
   ''' </summary>
   Private Sub GetPTopBySelection(ByRef PTop As ESPRIT.FeaturePtop)
     Try
       _GetPreSelectedPTop(PTop:=PTop)
       If Not PTop Is Nothing Then Return

       PTop = DirectCast(_Document.GetAnyElement(
         My.Resources.TXT_HOLESTARTPOINTREVERSE_PTOPSELECTION,
         ESPRITCONST.espGraphicObjectType.espFEATUREPTOP), ESPRIT.FeaturePtop)

       If PTop.TypeName = "Unknown" Then Throw New Exception()
     Catch ex As Exception
       Throw New Exception("")
     End Try
   End Sub

   ''' <summary>
   ''' A feature is returned only when the document group holds exactly one object and that object
   ''' is a FeaturePtop. In every other case PTop stays Nothing, and errors are swallowed, so the
   ''' caller falls back to prompting.
   ''' </summary>
   Private Sub _GetPreSelectedPTop(ByRef PTop As ESPRIT.FeaturePtop)
     Dim localPTopGraphicObject As ESPRIT.GraphicObject

     PTop = Nothing
     Try
       With _Document.Group
         If .Count <> 1 Then Return

         localPTopGraphicObject = .Item(1)
         If Not localPTopGraphicObject.GraphicObjectType = ESPRITCONST.espGraphicObjectType.espFEATUREPTOP Then Return

         PTop = DirectCast(localPTopGraphicObject, ESPRIT.FeaturePtop)
       End With
     Catch ex As Exception
     End Try
   End Sub

   ''' <summary>
   ''' Each base point is moved by Depth along the negative W axis of the base plane. For example,
   ''' point (10, 5, 0) with W = (0, 0, 1) and Depth 20 gives (10, 5, -20).
   ''' </summary>
   Private Sub AddNewPtop(ByRef BasePtop As ESPRIT.FeaturePtop, ByRef NewPTop As ESPRIT.FeaturePtop)
     Dim localBasePTops() As ESPRIT.Point
     Dim localNewPTops() As ESPRIT.Point
     Dim localBasePlane As ESPRIT.Plane
     Dim localMax As Integer
     Dim Index As Integer

     Try
       localMax = BasePtop.Count - 1
       ReDim localBasePTops(0 To localMax)
       ReDim localNewPTops(0 To localMax)
       localBasePlane = BasePtop.Plane

       For Index = 0 To localMax
         ' Feature items are 1-based and the arrays are 0-based, so Index + 1 is used.
         localBasePTops(Index) = DirectCast(BasePtop.Item(Index + 1), ESPRIT.Point)

         With localBasePlane
           localNewPTops(Index) = _Document.GetPoint(
             X:=localBasePTops(Index).X + BasePtop.Depth * .Wx * -1,
             Y:=localBasePTops(Index).Y + BasePtop.Depth * .Wy * -1,
             Z:=localBasePTops(Index).Z + BasePtop.Depth * .Wz * -1)
         End With

         ' The first point creates the new feature and every later point is appended to it. With a
         ' base feature of zero points, localMax is -1, the loop is skipped, NewPTop stays Nothing
         ' and the property copy below throws.
         If Index = 0 Then NewPTop = _Document.FeaturePtops.Add(localNewPTops(Index)) Else _
                            NewPTop.Add(localNewPTops(Index))
       Next

       With NewPTop
         .Diameter = BasePtop.Diameter
         .Depth = BasePtop.Depth
         .Through = BasePtop.Through
         .Name = BasePtop.Name & "_Reversed"
         .LineType = BasePtop.LineType
         .LineWeight = BasePtop.LineWeight
       End With

       ' Custom properties and color are applied after the geometry and the basic attributes are
       ' copied.
       CopyCadFeatureProperties(BasePtop, NewPTop)
       FeaturePTopUtilities.SetDefaultColor(_Application, NewPTop)
     Catch ex As Exception
       Throw ex
     End Try
   End Sub

   ''' <summary>
   ''' Copies the "CAD Feature" custom property when the source has one; if it is absent, Item
   ''' throws, the error is swallowed and nothing is copied.
   ''' </summary>
   Private Sub CopyCadFeatureProperties(ByVal sourceFeature As ESPRIT.IFeature, ByVal destinationFeature As ESPRIT.IFeature)
     Dim sourceCustomProperties As ESPRITPROP.CustomProperties
     Dim sourceCustomProperty As ESPRITPROP.CustomProperty
     Dim destinationCustomProperties As ESPRITPROP.CustomProperties
     Dim destinationCustomProperty As ESPRITPROP.CustomProperty

     sourceCustomProperties = DirectCast(sourceFeature.CustomProperties, ESPRITPROP.CustomProperties)
     sourceCustomProperty = Nothing
     Try
       sourceCustomProperty = DirectCast(sourceCustomProperties.Item("CAD Feature"), ESPRITPROP.CustomProperty)
     Catch ex As Exception
     End Try

     If sourceCustomProperty Is Nothing Then Exit Sub

     '---Custom Property Hinzufügen
     With CType(destinationFeature.CustomProperties, ESPRITPROP.CustomProperties)
       ' The destination property is created first, because CopyTo needs an existing target.
       destinationCustomProperty = .Add("CAD Feature", "CAD Feature", ESPRITCONST.espPropertyType.espPropertyTypeText, System.Reflection.Missing.Value)
     End With

     With CType(sourceCustomProperty, ESPRITPROP.ICopy)
       .CopyTo(destinationCustomProperty)
     End With
   End Sub

   ''' <summary>
   ''' The copy needs a plane whose normal is the base normal negated. An existing plane with that
   ''' normal is reused; otherwise a new plane is created with its origin at the copy's first point.
   ''' </summary>
   Private Sub SetNewPlane(ByRef BasePTop As ESPRIT.FeaturePtop, ByRef NewPTop As ESPRIT.FeaturePtop)
     Dim localPlane As ESPRIT.Plane
     Dim localPlanePoint As ESPRIT.Point
     Dim localPlaneExists As ESPRIT.Plane = Nothing

     Dim normVector() As Double = New Double(0 To 2) {}

     Try
       localPlane = BasePTop.Plane

       With localPlane
         normVector(0) = .Wx * -1
         normVector(1) = .Wy * -1
         normVector(2) = .Wz * -1
       End With

       ' PlaneUtilities.Find leaves localPlaneExists as Nothing when no plane matches, which leads
       ' into the creation branch.
       PlaneUtilities.Find(_Document, normVector(0), normVector(1), normVector(2), localPlaneExists)

       If localPlaneExists Is Nothing Then
         localPlanePoint = DirectCast(NewPTop.Item(1), ESPRIT.Point)
         PlaneUtilities.Add(_Document, "", localPlaneExists)

         With localPlaneExists

           .X = localPlanePoint.X
           .Y = localPlanePoint.Y
           .Z = localPlanePoint.Z

           ' U is kept and both V and W are negated. Since U × (−V) = −(U × V) = −W, the new frame
           ' stays right-handed.
           .Ux = localPlane.Ux
           .Uy = localPlane.Uy
           .Uz = localPlane.Uz

           .Vx = localPlane.Vx * -1
           .Vy = localPlane.Vy * -1
           .Vz = localPlane.Vz * -1

           .Wx = localPlane.Wx * -1
           .Wy = localPlane.Wy * -1
           .Wz = localPlane.Wz * -1

           .IsView = False
         End With
       End If

       NewPTop.Plane = localPlaneExists
     Catch ex As Exception
       Throw ex
     Finally
       Array.Clear(array:=normVector, index:=0, length:=normVector.Length)
     End Try
   End Sub

   ''' <summary>
   ''' Assigns the first work coordinate whose plane matches the new plane's U, V and W axes within
   ''' 1e-6. If none matches, the feature's work coordinate is left unchanged.
   ''' </summary>
   Private Sub SetNewWorkCoordinate(ByRef NewPTop As ESPRIT.FeaturePtop)
     Dim localPlane As ESPRIT.Plane
     Dim localWorkcoordinates() As ESPRIT.WorkCoordinate
     Dim localWorkcoordinateEspritPlane() As ESPRIT.ESPPLANE

     Dim submax As Integer
     Dim subIndex As Integer

     Try
       localPlane = NewPTop.Plane
       With _Document.WorkCoordinates

       ' With no work coordinates, submax is -1 and the loop does not run.
       submax = .Count - 1
       ReDim localWorkcoordinates(0 To submax)
       ReDim localWorkcoordinateEspritPlane(0 To submax)

       For subIndex = 0 To submax
         localWorkcoordinates(subIndex) = .Item(subIndex + 1)

         With localWorkcoordinateEspritPlane(subIndex)
           '---Workcoordinateplane zuweisen
           localWorkcoordinateEspritPlane(subIndex) = localWorkcoordinates(subIndex).Plane

           '---Überprüfen bis Plane übereinstimmt
           With localWorkcoordinateEspritPlane(subIndex)
             ' Any one component outside the tolerance skips to the next work coordinate, so only
             ' a full match on all nine values reaches the assignment.
             If Not CommonMath.IsEqual(.Ux, localPlane.Ux, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Uy, localPlane.Uy, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Uz, localPlane.Uz, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Vx, localPlane.Vx, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Vy, localPlane.Vy, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Vz, localPlane.Vz, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Wx, localPlane.Wx, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Wy, localPlane.Wy, 0.000001) Then Continue For
             If Not CommonMath.IsEqual(.Wz, localPlane.Wz, 0.000001) Then Continue For
           End With

           NewPTop.WorkCoordinate = localWorkcoordinates(subIndex)
           Exit For
         End With
       Next
       End With
     Catch ex As Exception
       Throw ex
     End Try
   End Sub

 End Class
