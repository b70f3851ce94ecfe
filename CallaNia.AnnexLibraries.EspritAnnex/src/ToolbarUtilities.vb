''' <summary>
''' General routines to create, clear, delete and check for toolbars.
''' </summary>
Public Class ToolbarUtilities
    ''' <summary>
    ''' Removes controls from the last index down, so each removal leaves the lower indices
    ''' still to visit unchanged. A control that fails to remove is logged and skipped, and the
    ''' rest are still tried.
    ''' </summary>
    Public Shared Sub ClearToolbar(ByVal toolbar As Esprit.ToolBar)
        With toolbar
            For i As Integer = .Count To 1 Step -1
                Try
                    .Remove(i)
                Catch ex As Exception
                    My.Application.Log.WriteException(ex, TraceEventType.Error, String.Format("Toolbars({0}).Remove({1})", toolbar.Name, i))
                End Try
            Next
            ' The toolbar is hidden afterwards, even when it was already empty or some
            ' removals failed.
            .Visible = False
        End With
    End Sub
    ''' <summary>
    ''' Create the given toolbar in the given Esprit toolbars collection.
    ''' </summary>
    ''' <param name="espritApplication"></param>
    ''' <param name="toolbarName">The name of the toolbar.</param>
    ''' <param name="makeVisible">If the toolbar should be set to visible.</param>
    ''' <returns>The toolbar that was created.</returns>
    ''' <remarks>If the toolbar already exists, it will recreate it.</remarks>
    Public Shared Function CreateToolbar(ByVal espritApplication As Esprit.Application, ByVal toolbarName As String, Optional ByVal makeVisible As Boolean = False) As Esprit.ToolBar
        'Get rid of the toolbar if it already exists.
        RemoveToolbar(espritApplication, toolbarName)
        ' The earlier RemoveToolbar removed every toolbar with this name, so the new one
        ' starts empty and is the only one with that name.
        Dim toolbar As Esprit.ToolBar = espritApplication.ToolBars.Add(toolbarName)
        toolbar.Visible = makeVisible
        ' This runs after Add, so the new toolbar is among those counted at each checked spot.
        SetLeftTop(espritApplication.ToolBars, toolbar)
        Return toolbar
    End Function
    ''' <summary>
    ''' Create the given toolbar in the given Esprit toolbars collection.
    ''' </summary>
    ''' <param name="toolbars">The Esprit toolbars collection that will hold the created toolbar.</param>
    ''' <param name="toolbarName">The name of the toolbar.</param>
    ''' <param name="makeVisible">If the toolbar should be set to visible.</param>
    ''' <returns>The toolbar that was created.</returns>
    ''' <remarks>If the toolbar already exists, it will recreate it.</remarks>
    Public Shared Function CreateToolbar(ByVal toolbars As Esprit.ToolBars, ByVal toolbarName As String, Optional ByVal makeVisible As Boolean = False) As Esprit.ToolBar
        'Get rid of the toolbar if it already exists.
        RemoveToolbar(toolbars, toolbarName)
        ' The earlier RemoveToolbar removed every toolbar with this name, so the new one
        ' starts empty and is the only one with that name.
        Dim toolbar As Esprit.ToolBar = toolbars.Add(toolbarName)
        toolbar.Visible = makeVisible
        SetLeftTop(toolbars, toolbar)
        Return toolbar
    End Function
    ''' <summary>
    ''' Only diagonal spots where Left equals Top are checked, in steps of 100. If more than one
    ''' toolbar sits at (100,100), the new toolbar moves to (200,200), then (300,300), and so on
    ''' until at most one toolbar shares the checked spot.
    ''' </summary>
    Private Shared Sub SetLeftTop(ByVal toolbars As Esprit.ToolBars, ByVal toolbar As Esprit.ToolBar)
        Dim left As Integer = 100

        Do
            ' The query is deferred, so each Count re-enumerates the collection with the
            ' current value of left.
            Dim result = (From item As Esprit.ToolBar In toolbars.Cast(Of Esprit.ToolBar)() Where item.Left = left AndAlso item.Top = left)

            If result.Count > 1 Then
                left += 100
                toolbar.Left = left
                toolbar.Top = left
            Else
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Get the given toolbar from the given Esprit toolbars collection.
    ''' </summary>
    ''' <param name="espritApplication"></param>
    ''' <param name="toolbarName">The name of the toolbar.</param>
    ''' <param name="toolbarNumber">If named toolbar not found, create a toolbar at position of toolbarNumber.</param>
    ''' <returns>The toolbar that was found.</returns>
    Public Shared Function GetToolbar(ByVal espritApplication As Esprit.Application, ByVal toolbarName As String, Optional ByVal toolbarNumber As Integer = 0) As Esprit.ToolBar
        Dim toolbar As Esprit.ToolBar = Nothing

        ' A toolbar found by name always wins, and toolbarNumber is then ignored.
        If ToolbarExists(espritApplication, toolbarName, toolbar) Then Return toolbar

        With espritApplication.ToolBars
            ' An in-range toolbarNumber returns the existing toolbar at that 1-based index.
            ' Zero, negative or too-large values add a new toolbar with the name.
            If toolbarNumber > 0 AndAlso toolbarNumber <= .Count Then
                Return .Item(toolbarNumber)
            Else
                ' Unlike CreateToolbar, the added toolbar is not staggered and its visibility
                ' is not set.
                Return .Add(toolbarName)
            End If
        End With
    End Function
    ''' <summary>
    ''' Get the given toolbar from the given Esprit toolbars collection.
    ''' </summary>
    ''' <param name="toolbars">The Esprit toolbars collection that will be checked.</param>
    ''' <param name="toolbarName">The name of the toolbar.</param>
    ''' <param name="toolbarNumber">If named toolbar not found, create a toolbar at position of toolbarNumber.</param>
    ''' <returns>The toolbar that was found.</returns>
    Public Shared Function GetToolbar(ByVal toolbars As Esprit.ToolBars, ByVal toolbarName As String, Optional ByVal toolbarNumber As Integer = 0) As Esprit.ToolBar
        Dim toolbar As Esprit.ToolBar = Nothing

        If ToolbarExists(toolbars, toolbarName, toolbar) Then Return toolbar

        With toolbars
            ' An in-range toolbarNumber returns the existing toolbar at that 1-based index.
            ' Zero, negative or too-large values add a new toolbar with the name.
            If toolbarNumber > 0 AndAlso toolbarNumber <= .Count Then
                Return .Item(toolbarNumber)
            Else
                ' Unlike CreateToolbar, the added toolbar is not staggered and its visibility
                ' is not set.
                Return .Add(toolbarName)
            End If
        End With
    End Function
    ''' <summary>
    ''' Get the given toolbar from the given Esprit toolbars collection. If the toolbar already exists, then it is cleared.
    ''' </summary>
    ''' <param name="espritApplication"></param>
    ''' <param name="newLocalName">The name of the toolbar.</param>
    ''' <param name="previousName">Legacy name of the toolbar which needs to be migrated</param>
    ''' <returns>True if a toolbar was found or created.</returns>
    Public Shared Function GetToolbar(ByVal espritApplication As Esprit.Application, ByVal newLocalName As String, ByVal previousName As String, ByRef returnToolbar As Esprit.ToolBar) As Boolean
        ' Outcomes: if both names exist, the legacy toolbar is removed. If only the legacy one
        ' exists, it is renamed and reused. Any reused toolbar is cleared and hidden, and
        ' otherwise a hidden one is created.
        returnToolbar = Nothing
        Dim tempToolbar As Esprit.ToolBar = Nothing

        Dim toolbarExists As Boolean = ToolbarUtilities.ToolbarExists(espritApplication, newLocalName, returnToolbar)

        'Test if previous version of name exists, and then remove this toolbar.
        If Not String.Equals(newLocalName, previousName, StringComparison.OrdinalIgnoreCase) Then
            Dim previousExists As Boolean = ToolbarUtilities.ToolbarExists(espritApplication, previousName, tempToolbar)

            If previousExists Then
                If toolbarExists Then
                    ' Removes every toolbar named previousName, not only the one that was
                    ' found.
                    RemoveToolbar(espritApplication, previousName)
                Else
                    toolbarExists = True
                    returnToolbar = tempToolbar
                    ' The legacy toolbar is reused under the new name rather than a new one
                    ' being created.
                    returnToolbar.Name = newLocalName
                End If
            End If
        End If

        If toolbarExists Then
            ' Any buttons already on the reused toolbar are removed, so the caller always
            ' fills an empty toolbar.
            ClearToolbar(returnToolbar)
        Else
            returnToolbar = CreateToolbar(espritApplication, newLocalName)
        End If

        Return returnToolbar IsNot Nothing
    End Function
    Public Shared Sub RemoveToolbar(ByVal espritApplication As Esprit.Application, ByVal toolbarName As String)
        With espritApplication.ToolBars
            ' Walks backwards so that removing duplicates does not shift the indices still to
            ' be checked.
            For i As Integer = .Count To 1 Step -1
                If .Item(i).Name = toolbarName Then
                    .Remove(i)
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Remove the given toolbar from the given Esprit toolbars collection.
    ''' </summary>
    ''' <param name="toolbars">The Esprit toolbar collection.</param>
    ''' <param name="toolbarName">The name of the toolbar to remove if it exists.</param>
    ''' <remarks>Will continue to attempt to remove the toolbar (in the case of duplicate toolbars).</remarks>
    Public Shared Sub RemoveToolbar(ByVal toolbars As Esprit.ToolBars, ByVal toolbarName As String)
        With toolbars
            ' Walks backwards so that removing duplicates does not shift the indices still to
            ' be checked.
            For i As Integer = .Count To 1 Step -1
                If .Item(i).Name = toolbarName Then
                    .Remove(i)
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Removes every button with the command, not just the first. Only button-type controls are
    ''' matched, and a control that throws is silently skipped.
    ''' </summary>
    Public Shared Sub RemoveToolbarButton(ByVal toolbar As Esprit.ToolBar, ByVal commandNumber As Integer)
        If toolbar Is Nothing Then Exit Sub

        With toolbar
            For i As Integer = .Count To 1 Step -1
                Try
                    Dim control As Esprit.ToolBarControl = .Item(i)
                    If control.Type = EspritConstants.espToolBarControl.espToolBarControlButton AndAlso _
                        control.Command = commandNumber Then
                        .Remove(i)
                    End If
                Catch ex As Exception
                End Try
            Next
        End With
    End Sub
    ''' <summary>
    ''' The name match is ordinal and case-sensitive. Controls whose Name cannot be read are
    ''' skipped.
    ''' </summary>
    Public Shared Sub RemoveToolbarButton(ByVal toolbar As Esprit.ToolBar, ByVal name As String)
        If toolbar Is Nothing Then Exit Sub

        With toolbar
            For i As Integer = .Count To 1 Step -1
                Try
                    Dim control As Esprit.ToolBarControl = .Item(i)
                    Dim controlName As String = String.Empty
                    If TryGetControlName(control, controlName) AndAlso String.Equals(controlName, name, StringComparison.Ordinal) Then
                        .Remove(i)
                    End If
                Catch ex As Exception
                End Try
            Next
        End With
    End Sub
    Public Shared Sub RemoveToolbarControl(ByVal toolbar As Esprit.ToolBar, ByVal toolbarControl As Esprit.ToolBarControl)
        If toolbarControl IsNot Nothing Then
            ' Removal is by command, so every button on the toolbar that shares this control's
            ' command goes too.
            RemoveToolbarButton(toolbar, toolbarControl.Command)
        End If
    End Sub
    ''' <summary>
    ''' ESPRIT bug encountered in ESPRIT 15 whereby an empty separator occurs at the end of the toolbar.
    ''' </summary>
    ''' <param name="toolbar"></param>
    ''' <remarks></remarks>
    Public Shared Sub RemoveToolbarSeparatorsOnEnd(ByVal toolbar As Esprit.ToolBar)
        With toolbar
            ' Count is tested first so Item is never called on an empty toolbar. Trimming
            ' stops at the last non-separator, or at a separator that cannot be removed.
            While .Count > 0 AndAlso .Item(.Count).Type = EspritConstants.espToolBarControl.espToolBarControlSeparator
                Try
                    .Remove(.Count)
                Catch ex As Exception
                    My.Application.Log.WriteException(ex, TraceEventType.Error, String.Format("Toolbars({0}).Remove({1})", toolbar.Name, .Count))
                    Exit While
                End Try
            End While
        End With
    End Sub
    ''' <summary>
    ''' Checks if the given command number exists on the given Esprit toolbar.
    ''' </summary>
    ''' <param name="toolbar">The toolbar to be checked.</param>
    ''' <param name="commandNumber">The command number to look for on the toolbar.</param>
    ''' <returns>True if the command found on the toolbar.</returns>
    ''' <remarks>Exits on the first found instance.</remarks>
    Public Shared Function ToolbarButtonExists(ByVal toolbar As Esprit.ToolBar, ByVal commandNumber As Integer, Optional ByRef returnToolbarControl As Esprit.ToolBarControl = Nothing) As Boolean
        ' Any control type matches, not only buttons. The first match in toolbar order is
        ' returned.
        With toolbar
            For i As Integer = 1 To .Count
                returnToolbarControl = .Item(i)
                If returnToolbarControl.Command = commandNumber Then Return True
            Next
        End With
        ' The loop left the last inspected control in the out parameter, so it is reset when
        ' nothing matched.
        returnToolbarControl = Nothing
        Return False
    End Function
    ''' <summary>
    ''' Checks if a toolbar holding the given command exists in the given espritApplication.
    ''' </summary>
    ''' <param name="espritApplication"></param>
    ''' <param name="containingCommand">The command number to look for.</param>
    ''' <returns>True if the given command exists on the toolbar. Only returns true once per function.</returns>
    Public Shared Function ToolbarExists(ByVal espritApplication As Esprit.Application, ByVal containingCommand As Integer, Optional ByRef returnToolbar As Esprit.ToolBar = Nothing) As Boolean
        ' Returns the first toolbar in collection order that holds the command.
        For Each toolbarItem As Esprit.ToolBar In espritApplication.ToolBars
            returnToolbar = toolbarItem
            If ToolbarButtonExists(returnToolbar, containingCommand) Then
                Return True
            End If
        Next

        ' The loop left the last inspected toolbar in the out parameter, so it is reset when
        ' nothing matched.
        returnToolbar = Nothing
        Return False
    End Function
    ''' <summary>
    ''' Checks if the given toolbar exists in the given espritApplication.
    ''' </summary>
    ''' <param name="espritApplication"></param>
    ''' <param name="toolbarName">The name of the toolbar.</param>
    ''' <returns>True if the given toolbar exists.</returns>
    Public Shared Function ToolbarExists(ByVal espritApplication As Esprit.Application, ByVal toolbarName As String, Optional ByRef returnToolbar As Esprit.ToolBar = Nothing) As Boolean
        returnToolbar = Nothing
        ' An ArgumentException from the lookup counts as not found. Any other exception
        ' reaches the caller.
        Try
            returnToolbar = espritApplication.ToolBars.Item(toolbarName)
            Return returnToolbar IsNot Nothing
        Catch ex As ArgumentException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Checks if a toolbar holding the given command exists within the given toolbars collection.
    ''' </summary>
    ''' <param name="toolbars">The Esprit toolbars which will be checked to see if the given command number exists.</param>
    ''' <param name="containingCommand">The command number to look for.</param>
    ''' <returns>True if the given command exists on the toolbar. Only returns true once per function.</returns>
    Public Shared Function ToolbarExists(ByVal toolbars As Esprit.ToolBars, ByVal containingCommand As Integer, Optional ByRef returnToolbar As Esprit.ToolBar = Nothing) As Boolean
        ' Returns the first toolbar in collection order that holds the command.
        For Each toolbarItem As Esprit.ToolBar In toolbars
            returnToolbar = toolbarItem
            If ToolbarButtonExists(returnToolbar, containingCommand) Then
                Return True
            End If
        Next

        ' The loop left the last inspected toolbar in the out parameter, so it is reset when
        ' nothing matched.
        returnToolbar = Nothing
        Return False
    End Function
    ''' <summary>
    ''' Checks if the given toolbar exists within the given toolbars collection.
    ''' </summary>
    ''' <param name="toolbars">The Esprit toolbars collection that will be checked.</param>
    ''' <param name="toolbarName">The name of the toolbar to be looked for.</param>
    ''' <returns>True if the toolbar has been created.</returns>
    Public Shared Function ToolbarExists(ByVal toolbars As Esprit.ToolBars, ByVal toolbarName As String, Optional ByRef returnToolbar As Esprit.ToolBar = Nothing) As Boolean
        returnToolbar = Nothing
        ' An ArgumentException from the lookup counts as not found. Any other exception
        ' reaches the caller.
        Try
            returnToolbar = toolbars.Item(toolbarName)
            Return returnToolbar IsNot Nothing
        Catch ex As ArgumentException
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reading Name can throw for some controls. In that case False is returned and returnName
    ''' keeps the value passed in.
    ''' </summary>
    Public Shared Function TryGetControlName(ByVal toolbarControl As Esprit.ToolBarControl, Optional ByRef returnName As String = Nothing) As Boolean
        Try
            returnName = toolbarControl.Name
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
