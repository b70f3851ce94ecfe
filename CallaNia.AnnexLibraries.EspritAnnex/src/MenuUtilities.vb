Imports EspritConstants
Imports EspritMenus
Imports System.Runtime.InteropServices
''' <summary>
''' Shared helpers over ESPRIT menu collections. Menu item indexes are 1-based here: every loop runs
''' from 1 to Count, and Item(Count) is the last item.
''' </summary>
Public Class MenuUtilities

#Region "Add new menus"

    ''' <summary>
    ''' Adds a new menu item.
    ''' </summary>
    ''' <param name="menu">The menu to modify.</param>
    ''' <param name="name">The name of the menu item.</param>
    ''' <param name="command">The command number.</param>
    ''' <returns>The new menu item.</returns>
    Public Shared Function AddMenuItem(ByVal menu As IMenu, ByVal name As String, ByVal command As Integer) As IMenuItem
        Return menu.Add(espMenuItemType.espMenuItem, name, command)
    End Function

    ''' <summary>
    ''' Adds a new menu item.
    ''' </summary>
    ''' <param name="menu">The menu to modify.</param>
    ''' <param name="name">The name of the menu item.</param>
    ''' <param name="command">The command number.</param>
    ''' <param name="index">The index to insert the menu at.</param>
    ''' <returns>The new menu item.</returns>
    Public Shared Function AddMenuItem(ByVal menu As IMenu, ByVal name As String, ByVal command As Integer, ByVal index As Integer) As IMenuItem
        Return menu.Add(espMenuItemType.espMenuItem, name, command, index)
    End Function

    ''' <summary>
    ''' Adds a new menu item.
    ''' </summary>
    ''' <param name="menu">The menu to modify.</param>
    ''' <param name="name">The name of the menu item.</param>
    ''' <param name="command">The command number.</param>
    ''' <param name="index">The index to insert the menu at. Null to insert at the end of the menu.</param>
    ''' <returns>The new menu item.</returns>
    Public Shared Function AddMenuItem(ByVal menu As IMenu, ByVal name As String, ByVal command As Integer, ByVal index As Integer?) As IMenuItem
        If index.HasValue Then
            Return menu.Add(espMenuItemType.espMenuItem, name, command, index.Value)
        Else
            Return menu.Add(espMenuItemType.espMenuItem, name, command)
        End If
    End Function

    ''' <summary>
    ''' Adds a pop-up menu.
    ''' </summary>
    ''' <param name="menu">The menu to modify.</param>
    ''' <param name="name">The name of the pop-up menu.</param>
    ''' <returns>The new pop-up menu.</returns>
    Public Shared Function AddPopUpMenu(ByVal menu As IMenu, ByVal name As String) As IMenuItem
        Return menu.Add(espMenuItemType.espPopUpMenu, name)
    End Function

    ''' <summary>
    ''' Adds a pop-up menu.
    ''' </summary>
    ''' <param name="menu">The menu to modify.</param>
    ''' <param name="name">The name of the pop-up menu.</param>
    ''' <param name="index">The index to insert the menu at.</param>
    ''' <returns>The new pop-up menu.</returns>
    Public Shared Function AddPopUpMenu(ByVal menu As IMenu, ByVal name As String, ByVal index As Integer) As IMenuItem
        Return menu.Add(espMenuItemType.espPopUpMenu, name, , index)
    End Function

    ''' <summary>
    ''' Adds a pop-up menu.
    ''' </summary>
    ''' <param name="menu">The menu to modify.</param>
    ''' <param name="name">The name of the pop-up menu.</param>
    ''' <param name="index">The index to insert the menu at. Null to insert at the end of the menu.</param>
    ''' <returns>The new pop-up menu.</returns>
    Public Shared Function AddPopUpMenu(ByVal menu As IMenu, ByVal name As String, ByVal index As Integer?) As IMenuItem
        If index.HasValue Then
            Return menu.Add(espMenuItemType.espPopUpMenu, name, , index.Value)
        Else
            Return menu.Add(espMenuItemType.espPopUpMenu, name)
        End If
    End Function

    ''' <summary>
    ''' Self-explanatory
    ''' </summary>
    Public Shared Sub AddSeparatorOnEnd(ByVal menu As IMenu)
        With menu
            ' A separator is added only when the last item is not already one, so repeated calls
            ' leave a single trailing separator.
            If .Count = 0 OrElse .Item(.Count).Type <> espMenuItemType.espSeparator Then
                .Add(espMenuItemType.espSeparator)
            End If
        End With
    End Sub

#End Region

#Region "Find existing menus"

    ''' <summary>
    ''' Gets a menu by name or otherwise by ID.
    ''' </summary>
    ''' <param name="menuName">The name of the menu to find</param>
    ''' <param name="menuIndex">The ID of the menu to find, if the name doesn't find it</param>
    ''' <returns>The menu.</returns>
    Public Shared Function GetMenu(ByVal menuName As String, ByVal menuIndex As Integer) As IMenu
        Dim returnMenu As IMenu = Nothing
        ' The name is tried first and the index only when the name finds nothing. MenuExists
        ' swallows lookup errors, so an unknown name falls back to the index instead of throwing.
        If Not MenuExists(menuName, returnMenu) Then
            returnMenu = EspritManager.Menus.Item(menuIndex)
        End If
        Return returnMenu
    End Function

    ''' <summary>
    '''     Returns the menus object.
    ''' </summary>
    ''' <returns>Returns menus object.</returns>
    Public Shared Function GetMenus() As Menus
        Return EspritManager.Menus
    End Function

    ''' <summary>
    '''     Check's if the specified menu exists and returns a reference to the menu.
    ''' </summary>
    ''' <param name="menuName">Name of menu to check for.</param>
    ''' <param name="returnMenu">Reference to the menu.</param>
    ''' <returns>Returns True if the submenu exists, and False if not.</returns>
    Public Shared Function MenuExists(ByVal menuName As String, Optional ByRef returnMenu As IMenu = Nothing) As Boolean
        ' Reset first, so a False result always leaves returnMenu as Nothing, even if the caller's
        ' variable held an earlier menu.
        returnMenu = Nothing
        Try
            ' A lookup that throws and a lookup that returns Nothing are treated alike: both give
            ' False.
            returnMenu = EspritManager.Menus.Item(menuName)
        Catch ex As Exception ' catch exceptio if menu is not found
        End Try

        If returnMenu Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    '''     Check's if the specified menu command exists within the specified menu
    '''     and returns a reference to the menu item if it does exists.
    ''' </summary>
    ''' <param name="menu">Menu to check within.</param>
    ''' <param name="commandNumber">Command number to search for.</param>
    ''' <param name="returnMenuItem">MenuItem if function succeeds, Nothing if not.</param>
    ''' <returns>Returns True if the menu command exists, and False if not.</returns>
    Public Shared Function MenuCommandExists(ByVal menu As IMenu, ByVal commandNumber As Integer, Optional ByRef returnMenuItem As IMenuItem = Nothing) As Boolean
        With menu
            Dim index As Integer
            ' Returns the first match in index order. While looping, returnMenuItem holds the item
            ' being checked; it is set to Nothing only when no item matches.
            For index = 1 To .Count
                returnMenuItem = .Item(index)
                If returnMenuItem.Command = commandNumber Then
                    Return True
                End If
            Next
        End With
        returnMenuItem = Nothing
        Return False
    End Function

    ''' <summary>
    '''     Check's if the specified menu command exists within the specified menu
    '''     and returns a reference to the menu item if it does exists.
    ''' </summary>
    ''' <param name="menu">Menu to check within.</param>
    ''' <param name="menuItemName">Name of menu item to search for.</param>
    ''' <param name="returnMenuItem">Reference to the menu item.</param>
    ''' <returns>Returns True if the menu command exists, and False if not.</returns>
    Public Shared Function MenuItemExists(ByVal menu As IMenu, ByVal menuItemName As String, Optional ByRef returnMenuItem As IMenuItem = Nothing) As Boolean
        returnMenuItem = Nothing
        Try
            returnMenuItem = menu.Item(menuItemName)
        Catch ex As Exception ' catch exceptio if menu is not found
        End Try
        If returnMenuItem Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' True only when the named item exists, is a pop-up and has a SubMenu. In every other case
    ''' returnSubMenu is Nothing.
    ''' </summary>
    Public Shared Function PopUpMenuItemExists(ByVal menu As IMenu, ByVal popUpMenuItemName As String, Optional ByRef returnSubMenu As IMenu = Nothing) As Boolean
        Dim returnMenuItem As IMenuItem = Nothing
        returnSubMenu = Nothing
        If Not MenuItemExists(menu, popUpMenuItemName, returnMenuItem) Then
            Return False
        End If
        If returnMenuItem.Type <> espMenuItemType.espPopUpMenu Then
            Return False
        End If
        returnSubMenu = returnMenuItem.SubMenu
        Return (returnSubMenu IsNot Nothing)
    End Function

    ''' <summary>
    ''' Returns the first pop-up whose own submenu directly holds the command. Nested pop-ups inside
    ''' that submenu are not searched. returnSubMenu is assigned only when a match is found.
    ''' </summary>
    Public Shared Function PopUpMenuItemExists(ByVal menu As IMenu, ByVal containingCommand As Integer, Optional ByRef returnSubMenu As IMenu = Nothing) As Boolean
        With menu
            For index As Integer = 1 To .Count
                Dim menuItem As IMenuItem = .Item(index)
                If menuItem.Type = espMenuItemType.espPopUpMenu Then
                    If MenuCommandExists(menuItem.SubMenu, containingCommand) Then
                        returnSubMenu = menuItem.SubMenu
                        Return True
                    End If
                End If
            Next
        End With
        Return False
    End Function

#End Region

#Region "Remove menus"

    ''' <summary>
    '''     Remove's a menu item based on it's command number from the specified menu.
    ''' </summary>
    ''' <param name="menu">Menu to remove menu item from.</param>
    ''' <param name="commandNumber">Command number of menu item to remove.</param>
    Public Shared Sub RemoveMenuItem(ByVal menu As IMenu, ByVal commandNumber As Integer)
        With menu
            ' Walks backwards so that removing an item does not shift the indexes still to be
            ' visited. Every matching item is removed, not just the first.
            For index As Integer = .Count To 1 Step -1
                If .Item(index).Command = commandNumber Then
                    .Remove(index)
                End If
            Next index
        End With
    End Sub

    ''' <summary>
    '''     Remove's a menu item based on it's name from the specified menu.
    ''' </summary>
    ''' <param name="menu">Menu to remove menu item from.</param>
    ''' <param name="menuItemName">Name of menu item to remove.</param>
    Public Shared Sub RemoveMenuItem(ByVal menu As IMenu, ByVal menuItemName As String)
        With menu
            For index As Integer = .Count To 1 Step -1
                If .Item(index).Name = menuItemName Then
                    .Remove(index)
                End If
            Next index
        End With
    End Sub

    ''' <summary>
    '''     Remove's a menu item based on it's properties from the specified menu.
    ''' </summary>
    ''' <param name="menu">Menu to remove menu item from.</param>
    ''' <param name="menuItem">Menu item to remove.</param>
    Public Shared Sub RemoveMenuItem(ByVal menu As IMenu, ByVal menuItem As MenuItem)
        ' Items with a command number of 0 or less are matched by name instead of by command.
        If menuItem.Command > 0 Then
            RemoveMenuItem(menu, menuItem.Command)
        Else
            RemoveMenuItem(menu, menuItem.Name)
        End If
    End Sub

    ''' <summary>
    '''     Removes consecutive menu item separators from the specified menu.
    ''' </summary>
    ''' <param name="menu">Menu to remove separators from.</param>
    Public Shared Sub RemoveMenuItemSeparatorsConsecutive(ByVal menu As IMenu)
        With menu
            ' Stops at 2 because each item is compared with the one before it. Removing the later
            ' separator of a pair keeps index - 1 valid. Example: separators at 4, 5 and 6; step 6
            ' removes 6, step 5 removes 5, and 4 remains.
            For index As Integer = .Count To 2 Step -1
                If .Item(index).Type = espMenuItemType.espSeparator AndAlso _
                   .Item(index - 1).Type = espMenuItemType.espSeparator Then
                    .Remove(index)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    '''     Removes menu item separators from end of the specified menu.
    ''' </summary>
    ''' <param name="menu">Menu to remove separators from.</param>
    Public Shared Sub RemoveMenuItemSeparatorsOnEnd(ByVal menu As IMenu)
        With menu
            ' Removes trailing separators one at a time until the last item is not a separator.
            ' The Count = 0 check after each removal ends the loop on a menu made only of
            ' separators.
            Do While .Count > 0
                If .Item(.Count).Type = espMenuItemType.espSeparator Then
                    .Remove(.Count)
                Else
                    Exit Do
                End If
                If .Count = 0 Then Exit Do
            Loop
        End With
    End Sub

#End Region

#Region "View/Toolbars"

    ''' <summary>
    ''' Returns the index of the item just before the separator that precedes the command 6512 item.
    ''' Example: a separator at 8 and command 6512 at 10 gives 7. Returns Nothing when there is no
    ''' such item or no separator before it.
    ''' </summary>
    Private Shared Function GetViewToolbarsMenuItemInsertIndex(viewToolbarsMenu As IMenu) As Integer?
        Dim MenuItems(1) As IMenuItem
        For i As Integer = viewToolbarsMenu.Count To 2 Step -1
            MenuItems(0) = viewToolbarsMenu.Item(i)
            If MenuItems(0).Type = espMenuItemType.espMenuItem AndAlso MenuItems(0).Command = 6512 Then 'menuItem is "Customize..."
                For subIndex As Integer = (i - 1) To 1 Step -1
                    MenuItems(1) = viewToolbarsMenu.Item(subIndex)
                    If MenuItems(1).Type = espMenuItemType.espSeparator Then
                        Return subIndex - 1
                    End If
                Next
            End If
        Next
        Return Nothing
    End Function

    Public Shared Function TryGetViewToolbarsMenu(ByRef returnViewToolbarsMenu As IMenu, Optional ByRef returnInsertIndex As Integer? = Nothing) As Boolean
        ' Looks up the View menu by its caption, with & as the access-key marker. If the caption
        ' is not found, the top-level menu at index 3 is used instead.
        Dim menuView As IMenu = GetMenu("&View", 3)
        ' The Toolbars submenu is the first pop-up under View whose items include command 100.
        If PopUpMenuItemExists(menuView, 100, returnViewToolbarsMenu) Then
            returnInsertIndex = GetViewToolbarsMenuItemInsertIndex(returnViewToolbarsMenu)
            Return True
        End If
        ' On failure the View menu itself is returned, with a Nothing index. That index can go
        ' straight to the Integer? overloads, where Nothing appends at the end.
        returnInsertIndex = Nothing
        returnViewToolbarsMenu = menuView
        Return False
    End Function

#End Region

End Class
