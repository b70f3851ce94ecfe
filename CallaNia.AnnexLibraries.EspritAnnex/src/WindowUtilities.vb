''' <summary>
''' Controls Esprit graphics windows: fitting, refreshing, minimizing, unshading and counting them,
''' zooming to areas, and turning a view to standard directions relative to the document's active
''' plane. The named views go through RotateViewUVW, which rotates a clone of the active plane about
''' its U, V and W axes and hands it to the private SetView. SetView makes the target window the
''' document's active window just long enough to activate the plane there, then restores the
''' previous one. Overloads without a window act on EspritManager's active window, and the All
''' methods loop over EspritManager.Windows.
''' </summary>
Public Class WindowUtilities
''' <summary>
''' Name of the plane the public SetView fetches; it is never removed, so repeated calls reuse and
''' update the same plane.
''' </summary>
Private Const tempViewPlaneName As String = "TemporaryViewPlane"
   ''' <summary>
   ''' Tilt about U for the isometric view, atan(√2) ≈ 0.9553 rad ≈ 54.74°, the angle between a
   ''' cube's diagonal and one axis; combined with −45° about W it gives the usual isometric look.
   ''' </summary>
   Private Shared ReadOnly isometricUAngle As Double = Math.Atan(Math.Sqrt(2))
   Private Shared ReadOnly minus45Degress As Double = MathAnnex.TrigonometryUtilities.D2R(-45)

    ''' <summary>
    ''' Returns roll, pitch and yaw in radians, in the order Window.Rotate takes them, from the Z
    ''' column of V and W and the first row of U as for a Z-Y-X rotation. The identity matrix gives
    ''' (0, 0, 0), and U = (0, 1, 0) gives yaw π/2. Roll and yaw fall in (−π, π].
    ''' </summary>
    Public Shared Function FindRollPitchYaw(ByVal matrix As EspritGeometryBase.IComMatrix) As Double()
        Const rpyElements = 3
        Dim rollPitchYaw(rpyElements - 1) As Double
        With matrix
            rollPitchYaw(0) = Math.Atan2(.V.Z, .W.Z)
            ' The square root is never negative, so pitch stays within ±π/2; when V.Z and W.Z are
            ' both 0, roll is atan2(0, 0) = 0 and pitch carries the whole tilt.
            rollPitchYaw(1) = Math.Atan2(-.U.Z, Math.Sqrt(.V.Z * .V.Z + .W.Z * .W.Z))
            rollPitchYaw(2) = Math.Atan2(.U.Y, .U.X)
        End With
        Return rollPitchYaw
    End Function

    ''' <summary>
    ''' Moves only the view center of the document's active window and leaves its scale alone; the
    ''' center is computed in active-view coordinates.
    ''' </summary>
    Public Shared Sub CenterView(ByVal graphicObject As Esprit.IGraphicObject)
        Dim window = graphicObject.Document.Windows.ActiveWindow
        window.ViewCenter = GraphicObjectUtilities.GetBoundingBoxCenterInActiveView(graphicObject)
    End Sub

    Public Shared Sub FitActiveWindow()
        Dim activeWindow = EspritManager.GetActiveWindow()
        activeWindow.Fit()
        activeWindow.Refresh()
    End Sub

    Public Shared Sub FitAll()
        For Each window As Esprit.Window In EspritManager.Windows
            window.Fit()
            window.Refresh()
        Next
    End Sub

   ''' <summary>
   ''' Zooms the active window to the object's bounding box, then multiplies the view scale by
   ''' viewScale, so the default 0.95 turns a zoomed scale of 2.0 into 1.9.
   ''' </summary>
   Public Shared Sub FitView(ByVal graphicObject As Esprit.IGraphicObject,
                             Optional ByVal viewScale As Double = 0.95)
      Dim twoCorners = GraphicObjectUtilities.GetBoundingBoxCornersInActiveView(graphicObject)
      ZoomArea(graphicObject.Document.Windows.ActiveWindow, twoCorners(0), twoCorners(1), viewScale)
   End Sub

   ''' <summary>
   ''' Builds the transpose of the plane's axes: the x components of U, V and W form the first row,
   ''' so the plane's own U vector ends up as the first column.
   ''' </summary>
   Private Shared Function GetViewMatrix(ByVal fromPlane As Esprit.Plane) As EspritGeometry.ComMatrix
      Dim returnMatrix As New EspritGeometry.ComMatrix
      With fromPlane
         returnMatrix.U.SetXyz(.Ux, .Vx, .Wx)
         returnMatrix.V.SetXyz(.Uy, .Vy, .Wy)
         returnMatrix.W.SetXyz(.Uz, .Vz, .Wz)
      End With
      Return returnMatrix
   End Function

   ''' <summary>
   ''' Looks straight along the active plane without rotating it; the other named views first rotate
   ''' a copy of that plane.
   ''' </summary>
   Public Shared Sub LocalTopView(Optional ByVal fitWindow As Boolean = True)
      SetViewToActivePlane(EspritManager.GetActiveWindow(), fitWindow)
   End Sub

   Public Shared Sub LocalTopView(ByVal window As Esprit.Window, Optional ByVal fitWindow As Boolean = True)
      SetViewToActivePlane(window, fitWindow)
   End Sub

   ''' <summary>
   ''' The presets never turn about V. Front, left, right and back tilt π/2 about U and differ only
   ''' in the turn about W (0, −π/2, π/2, π). Bottom turns π about both U and W.
   ''' </summary>
   Public Shared Sub LocalIsometricView(Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(EspritManager.GetActiveWindow(), isometricUAngle, 0, minus45Degress, fitWindow)
   End Sub

   Public Shared Sub LocalIsometricView(ByVal window As Esprit.Window, Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(window, isometricUAngle, 0, minus45Degress, fitWindow)
   End Sub

   Public Shared Sub LocalFrontView(Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(EspritManager.GetActiveWindow(), Math.PI / 2, 0, 0, fitWindow)
   End Sub

   Public Shared Sub LocalFrontView(ByVal window As Esprit.Window, Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(window, Math.PI / 2, 0, 0, fitWindow)
   End Sub

   Public Shared Sub LocalLeftView(Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(EspritManager.GetActiveWindow(), Math.PI / 2, 0, -Math.PI / 2, fitWindow)
   End Sub

   Public Shared Sub LocalLeftView(ByVal window As Esprit.Window, Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(window, Math.PI / 2, 0, -Math.PI / 2, fitWindow)
   End Sub

   Public Shared Sub LocalRightView(Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(EspritManager.GetActiveWindow(), Math.PI / 2, 0, Math.PI / 2, fitWindow)
   End Sub

   Public Shared Sub LocalRightView(ByVal window As Esprit.Window, Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(window, Math.PI / 2, 0, Math.PI / 2, fitWindow)
   End Sub

   Public Shared Sub LocalBackView(Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(EspritManager.GetActiveWindow(), Math.PI / 2, 0, Math.PI, fitWindow)
   End Sub

   Public Shared Sub LocalBackView(ByVal window As Esprit.Window, Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(window, Math.PI / 2, 0, Math.PI, fitWindow)
   End Sub

   Public Shared Sub LocalBottomView(Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(EspritManager.GetActiveWindow(), Math.PI, 0, Math.PI, fitWindow)
   End Sub

   Public Shared Sub LocalBottomView(ByVal window As Esprit.Window, Optional ByVal fitWindow As Boolean = True)
      RotateViewUVW(window, Math.PI, 0, Math.PI, fitWindow)
   End Sub

   Public Shared Sub MinimizeAll()
      For Each window As Esprit.Window In EspritManager.Windows
         window.WindowState = EspritConstants.espWindowState.espWindowStateMinimized
      Next
   End Sub

   Public Shared Sub RefreshAll()
      For Each window As Esprit.Window In EspritManager.Windows
         window.Refresh()
      Next
   End Sub

   ''' <summary>
   ''' Converts the target matrix into the three angles Window.Rotate takes; the refresh runs
   ''' whether or not the window is fitted.
   ''' </summary>
   Private Shared Sub RotateView(ByVal window As Esprit.Window, ByVal toMartix As EspritGeometry.ComMatrix,
                          ByVal fitWindow As Boolean)
      Dim rollPitchYaw = FindRollPitchYaw(toMartix)
      window.Rotate(rollPitchYaw(0), rollPitchYaw(1), rollPitchYaw(2))
      If fitWindow Then
         window.Fit()
      End If
      window.Refresh()
   End Sub

   ''' <summary>
   ''' Works on a clone so the document's active plane stays as it was, and SetView is told to
   ''' remove the clone after activating it, so no extra plane is left behind.
   ''' </summary>
   Public Shared Sub RotateViewUVW(ByVal window As Esprit.Window,
                                   ByVal angleU As Double,
                                   ByVal angleV As Double,
                                   ByVal angleW As Double,
                                   Optional ByVal fitWindow As Boolean = True)

      Dim modifiedPlane = PlaneUtilities.ClonePlane(window.Document.ActivePlane)
      modifiedPlane.RotateUVW(angleU, angleV, angleW)
      SetView(window, modifiedPlane, fitWindow, True)
      window.Refresh()
   End Sub

   Private Shared Sub SetViewToActivePlane(ByVal window As Esprit.IWindow,
                                           ByVal Optional fitWindow As Boolean = True)
      ' The plane is activated while the target window is the document's active window, and the
      ' previous active window is put back afterwards, so the caller's active window does not
      ' change.
      Dim originalWindow = window.Document.Windows.ActiveWindow
      window.Document.Windows.ActiveWindow = window
      window.Document.ActivePlane.Activate()
      window.Document.Windows.ActiveWindow = originalWindow
      If fitWindow Then
         window.Fit()
      End If
      window.Refresh()
   End Sub

    Private Shared Sub SetView(ByVal window As Esprit.IWindow,
                               ByVal plane As Esprit.IPlane,
                               ByVal Optional fitWindow As Boolean = True,
                               ByVal Optional removePlane As Boolean = False)
        ' Uses the same active-window swap as SetViewToActivePlane, and the plane is marked as not
        ' a work plane before activation. Removal by name comes only after the window has taken
        ' the plane's view.
        With plane
            Dim originalWindow = .Document.Windows.ActiveWindow
            .Document.Windows.ActiveWindow = window
            .IsWork = False
            .Activate()
            .Document.Windows.ActiveWindow = originalWindow
            If removePlane Then
                .Document.Planes.Remove(.Name)
            End If
        End With
        If fitWindow Then
            window.Fit()
        End If
    End Sub

    Public Shared Sub SetView(ByVal window As Esprit.IWindow,
                              ByVal center As EspritGeometryBase.IComPoint,
                              ByVal matrix As EspritGeometryBase.IComMatrix,
                              ByVal viewScale As Double)
        ' The temporary plane gets center as its origin and the inverse of matrix as its vectors.
        ' Passing False for fitWindow keeps a Fit from overriding the center and scale set next.
        ' Passing False for removePlane keeps the plane for the next call.
        Dim viewPlane = PlaneUtilities.GetPlane(tempViewPlaneName, False)
        PlaneUtilities.SetOriginAndVectors(viewPlane, center, matrix.Inverse)
        SetView(window, viewPlane, False, False)
        window.ViewCenter = center
        window.ViewScale = viewScale
        window.Refresh()
    End Sub

   ''' <summary>
   ''' Sets the view matrix directly instead of going through a plane; the refresh runs even without
   ''' fitting.
   ''' </summary>
   Private Shared Sub SetViewMatrix(ByVal window As Esprit.Window, ByVal toMartix As EspritGeometry.ComMatrix,
                             Optional ByVal fitWindow As Boolean = True)
      With window
         .ViewMatrix = toMartix
         If fitWindow Then
            .Fit()
         End If
         .Refresh()
      End With
   End Sub

   ''' <summary>
   ''' Adds or removes windows at the end until Count equals newCount. Going from 2 to 4 adds
   ''' windows 3 and 4 with empty captions. Going from 5 to 3 removes index 5 and then 4, working
   ''' downwards so each index is still valid when it is removed. An equal count does nothing.
   ''' </summary>
   Public Shared Sub SetWindowsCount(ByVal newCount As Integer)
      With EspritManager.Windows
         Dim currentCount = .Count
         Select Case newCount
            Case Is > currentCount
               For index = currentCount + 1 To newCount
                  .Add(String.Empty)
               Next
            Case Is < currentCount
               For index = currentCount To newCount + 1 Step -1
                  .Remove(index)
               Next
         End Select
      End With
   End Sub

    ''' <summary>
    ''' The ByRef argument is the loop variable, so it is cleared on a False result; it then
    ''' holds Nothing, not the last window enumerated.
    ''' </summary>
    Public Shared Function TryGetWindow(ByVal caption As String,
                                        ByRef returnWindow As Esprit.Window) As Boolean
        ' The first window whose caption equals caption wins, and on True the ByRef argument
        ' already holds it, since it is the loop variable.
        For Each returnWindow In EspritManager.Windows
            If returnWindow.Caption = caption Then
                Return True
            End If
        Next
        returnWindow = Nothing
        Return False
    End Function

   ''' <summary>
   ''' Only maximized windows change to normal; minimized windows stay minimized.
   ''' </summary>
   Public Shared Sub UnMaximizeAll()
      For Each newWindow As Esprit.Window In EspritManager.Windows
         With newWindow
            If .WindowState = EspritConstants.espWindowState.espWindowStateMaximized Then
               .WindowState = EspritConstants.espWindowState.espWindowStateNormal
            End If
         End With
      Next
   End Sub

   Public Shared Function Unshade() As Boolean
      Return Unshade(EspritManager.GetActiveWindow)
   End Function

   ''' <summary>
   ''' Steps down one level of shading: shaded becomes wireframe and rendered becomes HLR. Returns
   ''' True only when a mode was changed; any other mode is left as it is and gives False.
   ''' </summary>
   Public Shared Function Unshade(ByVal graphicsWindow As Esprit.Window) As Boolean
      With graphicsWindow
         Select Case .ViewMode
            Case EspritConstants.espViewModeType.espViewModeShaded
               .ViewMode = EspritConstants.espViewModeType.espViewModeWire
               Return True
            Case EspritConstants.espViewModeType.espViewModeRenderer
               .ViewMode = EspritConstants.espViewModeType.espViewModeHLR
               Return True
            Case Else
               Return False
         End Select
      End With
   End Function

   ''' <summary>
   ''' Every window is processed with no early exit; the result is True if at least one changed, and
   ''' False when there are no windows.
   ''' </summary>
   Public Shared Function UnshadeAll() As Boolean
      Dim returnValue As Boolean
      For Each window As Esprit.Window In EspritManager.Windows
         If Unshade(window) Then
            returnValue = True
         End If
      Next
      Return returnValue
   End Function

   Public Shared Function WindowExists(ByVal hWnd As Integer,
                                       ByRef returnWindow As Esprit.Window) As Boolean
      ' Copies the COM collection into a List so Find can be used; Find returns the first window
      ' with that HWND, or Nothing.
      Dim windowList = (From newWindow As Esprit.Window In EspritManager.Windows Select newWindow).ToList
      returnWindow = windowList.Find(Function(item) item.HWND = hWnd)
      Return (returnWindow IsNot Nothing)
   End Function

    Public Shared Sub ZoomArea(ByVal corner1 As EspritGeometryBase.IComPoint,
                               ByVal corner2 As EspritGeometryBase.IComPoint)
        ZoomArea(EspritManager.GetActiveWindow(), corner1, corner2)
    End Sub

    Public Shared Sub ZoomArea(ByVal window As Esprit.Window,
                               ByVal corner1 As EspritGeometryBase.IComPoint,
                               ByVal corner2 As EspritGeometryBase.IComPoint)
        ' Window.ZoomArea takes virtual points, so both COM points are converted first.
        Dim twoCorners() = {ComConversionUtilities.ConvertToVirtualPoint(corner1), ComConversionUtilities.ConvertToVirtualPoint(corner2)}
        window.ZoomArea(twoCorners(0), twoCorners(1))
    End Sub


    Public Shared Sub ZoomArea(ByVal corner1 As EspritGeometryBase.IComPoint,
                               ByVal corner2 As EspritGeometryBase.IComPoint,
                               ByVal rescaleFactor As Double)
        ZoomArea(EspritManager.GetActiveWindow(), corner1, corner2, rescaleFactor)
    End Sub


    Public Shared Sub ZoomArea(ByVal window As Esprit.Window,
                               ByVal corner1 As EspritGeometryBase.IComPoint,
                               ByVal corner2 As EspritGeometryBase.IComPoint,
                               ByVal rescaleFactor As Double)
        ' The zoom runs first, so the factor scales the zoomed result: a scale of 3.0 with factor
        ' 0.95 ends at 2.85.
        ZoomArea(window, corner1, corner2)
        With window
            .ViewScale = .ViewScale * rescaleFactor
        End With
    End Sub

End Class
