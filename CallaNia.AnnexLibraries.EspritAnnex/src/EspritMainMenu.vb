' Gives shared, lazily cached access to the host application's nine top-level menus. Each
' read-only property looks up its menu in ApplicationManager.Menus by one of the index constants
' the first time it is read. It stores the result in a shared field and returns that same object
' on every later read.
Imports EspritMenus

Public Class EspritMainMenu

#Region " Member Variables "

    ''' <summary>
    ''' These are the caches behind the properties, and Nothing means not yet fetched. Because they
    ''' are Shared and only assigned when Nothing, a fetched menu is reused process-wide and is
    ''' never fetched again. A menu replaced in the host after first access is therefore not seen
    ''' here.
    ''' </summary>
    Private Shared _FileMenu, _EditMenu, _ViewMenu, _CreateMenu, _MachiningMenu, _AnalysisMenu, _ToolsMenu, _WindowMenu, _HelpMenu As Menu

#End Region

#Region " Menu Constants "

    ''' <summary>
    ''' These are the index values passed to ApplicationManager.Menus, running 1 to 9 in the order
    ''' of the properties below. They are public, so callers can also look menus up directly.
    ''' </summary>
    Public Shared ReadOnly File As Integer = 1
    Public Shared ReadOnly Edit As Integer = 2
    Public Shared ReadOnly View As Integer = 3
    Public Shared ReadOnly Create As Integer = 4
    Public Shared ReadOnly Machining As Integer = 5
    Public Shared ReadOnly Analysis As Integer = 6
    Public Shared ReadOnly Tools As Integer = 7
    Public Shared ReadOnly Window As Integer = 8
    Public Shared ReadOnly Help As Integer = 9

#End Region

#Region " Public Properties "

    Public Shared ReadOnly Property FileMenu As Menu
        Get
            ' The lookup runs only while the cache is Nothing, so if the lookup itself yields
            ' Nothing, the next read tries again. The other eight properties follow this same
            ' pattern.
            If _FileMenu Is Nothing Then
                _FileMenu = ApplicationManager.Menus(File)
            End If
            Return _FileMenu
        End Get
    End Property

    Public Shared ReadOnly Property EditMenu As Menu
        Get
            If _EditMenu Is Nothing Then
                _EditMenu = ApplicationManager.Menus(Edit)
            End If
            Return _EditMenu
        End Get
    End Property

    Public Shared ReadOnly Property ViewMenu As Menu
        Get
            If _ViewMenu Is Nothing Then
                _ViewMenu = ApplicationManager.Menus(View)
            End If
            Return _ViewMenu
        End Get
    End Property

    Public Shared ReadOnly Property CreateMenu As Menu
        Get
            If _CreateMenu Is Nothing Then
                _CreateMenu = ApplicationManager.Menus(Create)
            End If
            Return _CreateMenu
        End Get
    End Property

    Public Shared ReadOnly Property MachiningMenu As Menu
        Get
            If _MachiningMenu Is Nothing Then
                _MachiningMenu = ApplicationManager.Menus(Machining)
            End If
            Return _MachiningMenu
        End Get
    End Property

    Public Shared ReadOnly Property AnalysisMenu As Menu
        Get
            If _AnalysisMenu Is Nothing Then
                _AnalysisMenu = ApplicationManager.Menus(Analysis)
            End If
            Return _AnalysisMenu
        End Get
    End Property

    Public Shared ReadOnly Property ToolsMenu As Menu
        Get
            If _ToolsMenu Is Nothing Then
                _ToolsMenu = ApplicationManager.Menus(Tools)
            End If
            Return _ToolsMenu
        End Get
    End Property

    Public Shared ReadOnly Property WindowMenu As Menu
        Get
            If _WindowMenu Is Nothing Then
                _WindowMenu = ApplicationManager.Menus(Window)
            End If
            Return _WindowMenu
        End Get
    End Property

    Public Shared ReadOnly Property HelpMenu As Menu
        Get
            If _HelpMenu Is Nothing Then
                _HelpMenu = ApplicationManager.Menus(Help)
            End If
            Return _HelpMenu
        End Get
    End Property

#End Region


End Class
