Imports ESPRIT.NetApi.Ribbon
Imports System.Drawing
Imports CallaNia.AnnexLibraries.UtilityAnnex

Public Class RibbonUtilities

#Region " Private Field(s) "

    ''' <summary>
    ''' Fixed keys let every add-in using this library find the same shared tab instead of creating
    ''' another.
    ''' </summary>
    Public Shared ReadOnly AccessoriesTabKey As String = "AnnexLibraries.Accessories"
    Public Shared ReadOnly AddInsTabKey As String = "AnnexLibraries.AddIns"

#End Region

#Region " Public Method(s) "

    ''' <summary>
    ''' Three results: True means activated; False means the tab is hidden and was not activated;
    ''' Nothing means the lookup or the activation threw, for example when no tab has that key.
    ''' </summary>
    Private Shared Function ActivateTab(ByVal tabKey As String) As Boolean?
        Try
            If EspritManager.Ribbon.Tabs.Item(tabKey).Visible = True Then
                EspritManager.Ribbon.Tabs.Activate(tabKey)
                Return True
            End If
            Return False
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function ActivateTab(ByVal tab As MainRibbonTab) As Boolean?
        Select Case tab
            Case MainRibbonTab.Manipulation
                ' These values use keys other than "Tab." plus the enum name. If that activation
                ' does not give True, including when it gives Nothing, the name-based key is tried
                ' next.
                If ActivateTab("Tab.Manipilation") Then Return True
            Case MainRibbonTab.Analysis
                If ActivateTab("Tab.Evaluate") Then Return True
        End Select
        Return ActivateTab("Tab." & tab.ToString)
    End Function

    Public Shared Function AddAccessoriesGroup(ByVal preferredKey As String, Optional ByVal caption As String = Nothing) As IRibbonGroup
        If String.IsNullOrWhiteSpace(caption) Then caption = preferredKey

        Dim accessoriesTab As IRibbonTab = GetAccessoriesTab()

        ' Nothing is 0 for Integer. Clashing keys get 1, 2, ... appended, for example "Tools",
        ' "Tools1", "Tools2".
        Dim counter As Integer = Nothing
        Dim key As String = preferredKey
        With accessoriesTab.Groups
            While (.Contains(key))
                counter += 1
                key = preferredKey & counter
            End While

            AddAccessoriesGroup = .Add(key, caption)

            ' The tab is created hidden and becomes visible once it holds a group.
            accessoriesTab.Visible = .Any()
        End With

    End Function

    Public Shared Function AddAddInsGroup(ByVal preferredKey As String, Optional ByVal caption As String = Nothing) As IRibbonGroup
        If String.IsNullOrWhiteSpace(caption) Then caption = preferredKey

        Dim addInsTab As IRibbonTab = GetAddInsTab()

        Dim counter As Integer = Nothing
        Dim key As String = preferredKey
        With addInsTab.Groups
            While (.Contains(key))
                counter += 1
                key = preferredKey & counter
            End While

            AddAddInsGroup = .Add(key, caption)

            addInsTab.Visible = .Any()
        End With

    End Function

    ''' <summary>
    '''     Add new button to the specified ribbon group using specified bitmap as an icon.
    ''' </summary>
    ''' <param name="key">Key to use as an identifier for the object.</param>
    ''' <param name="caption">Caption to be display on the ribbon.</param>
    ''' <param name="iconBitmap">Icon image.</param>
    ''' <param name="largeButton">Button size if True large button otherwise small button.</param>
    ''' <returns>Ribbon menu IRibbonButton object.</returns>
    Public Shared Function AddButton(ByVal ribbonItems As IRibbonItems, ByVal key As String, ByVal caption As String, ByVal iconBitmap As Bitmap, Optional ByVal largeButton As Boolean = False) As IRibbonButton
        Dim button As IRibbonButton
        Dim icon As Icon

        ' Icon.FromHandle does not take ownership of the handle made by GetHicon, so the icon
        ' used is a copy and that handle is destroyed once the copy is made.
        icon = IconFromBitmap(iconBitmap)
        button = ribbonItems.AddButton(key, caption, largeButton, icon)

        Return button
    End Function

    ''' <summary>
    '''     Add new button to the specified ribbon group using specified icon.
    ''' </summary>
    ''' <param name="key">Key to use as an identifier for the object.</param>
    ''' <param name="caption">Caption to be display on the ribbon.</param>
    ''' <param name="icon">Icon object.</param>
    ''' <param name="largeButton">Button size if True large button otherwise small button.</param>
    ''' <returns>Ribbon menu IRibbonButton object.</returns>
    Public Shared Function AddButton(ByVal ribbonItems As IRibbonItems, ByVal key As String, ByVal caption As String, ByVal icon As Icon, Optional ByVal largeButton As Boolean = False) As IRibbonButton
        Return ribbonItems.AddButton(key, caption, largeButton, icon)
    End Function

    Public Shared Function AddSplitButton(ByVal ribbonItems As IRibbonItems, ByVal key As String, ByVal buttonInfo As List(Of IRibbonButtonInfo), Optional ByVal largeButton As Boolean = False) As IRibbonSplitButton
        Return ribbonItems.AddSplitButton(key, largeButton, buttonInfo)
    End Function

    ''' <summary>
    '''     Creates new button information either to be used with <see cref="AddButton(key, caption, iconBitmap)" />
    '''     or with <see cref="AddSplitButton" />.
    ''' </summary>
    ''' <param name="key">Key to use as an identifier for the object.</param>
    ''' <param name="caption">Caption to be display on the ribbon.</param>
    ''' <param name="iconBitmap">Icon image.</param>
    Public Shared Function CreateButtonInfo(ByVal key As String, ByVal iconBitmap As Bitmap, Optional ByVal caption As String = Nothing) As RibbonButtonInfo
        Dim icon As Icon

        icon = IconFromBitmap(iconBitmap)
        Return CreateButtonInfo(key, icon, caption)
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    Private Shared Function IconFromBitmap(ByVal iconBitmap As Bitmap) As Icon
        Dim hIcon As IntPtr = iconBitmap.GetHicon
        Try
            Using handleIcon As Icon = Icon.FromHandle(hIcon)
                Return DirectCast(handleIcon.Clone(), Icon)
            End Using
        Finally
            DestroyIcon(hIcon)
        End Try
    End Function

    ''' <summary>
    '''     Creates new button information either to be used with <see cref="AddButton(key, caption, icon)" />
    '''     or with <see cref="AddSplitButton" />.
    ''' </summary>
    ''' <param name="key">Key to use as an identifier for the object.</param>
    ''' <param name="caption">Caption to be display on the ribbon.</param>
    ''' <param name="icon">Icon object.</param>
    Public Shared Function CreateButtonInfo(ByVal key As String, ByVal icon As Icon, Optional ByVal caption As String = Nothing) As RibbonButtonInfo
        ' A blank or whitespace caption falls back to the key.
        If String.IsNullOrWhiteSpace(caption) Then caption = key
        CreateButtonInfo = New RibbonButtonInfo With {
            .Caption = caption,
            .Icon = icon,
            .Key = key
        }
    End Function

    Public Shared Function GetAccessoriesTab() As IRibbonTab
        Dim ribbon As IRibbon = EspritManager.Ribbon
        ' An existing tab is reused, so repeated calls share one tab. A newly created tab starts
        ' hidden until a group is added.
        Dim accessoriesTab As IRibbonTab = ribbon.FindRibbonTab(RibbonUtilities.AccessoriesTabKey)
        If accessoriesTab Is Nothing Then
            accessoriesTab = ribbon.Tabs.Add(RibbonUtilities.AccessoriesTabKey, My.Resources.AccessoriesTabCaption)
            accessoriesTab.Visible = False
        End If
        Return accessoriesTab
    End Function

    Public Shared Function GetAddInsTab() As IRibbonTab
        Dim ribbon As IRibbon = EspritManager.Ribbon
        Dim addInsTab As IRibbonTab = ribbon.FindRibbonTab(RibbonUtilities.AddInsTabKey)
        If addInsTab Is Nothing Then
            addInsTab = ribbon.Tabs.Add(RibbonUtilities.AddInsTabKey, My.Resources.AddInsTabCaption)
            addInsTab.Visible = False
        End If
        Return addInsTab
    End Function

    Public Shared Sub RemoveGroup(ByVal ribbonGroup As IRibbonGroup, Optional ByVal hideParentIfEmpty As Boolean = True)
        ' A Nothing group is ignored.
        If ribbonGroup Is Nothing Then Return

        Dim parent As IRibbonTab = ribbonGroup.Parent
        With parent.Groups
            ' The Contains check makes a repeated removal of the same group a no-op.
            If .Contains(ribbonGroup.Key) Then .Remove(ribbonGroup.Key)
            ' Hiding the tab once its last group is removed reverses the Visible set when groups
            ' are added.
            If hideParentIfEmpty AndAlso Not .Any() Then parent.Visible = False
        End With
    End Sub

#End Region

End Class
