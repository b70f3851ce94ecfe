#Region "Imports"

Imports ESPRIT.TechPageGUI
Imports CallaNia.AnnexLibraries.UtilityAnnex.StdOleUtilities
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports stdole
Imports EspritTechnology
Imports System.Linq
Imports EspritConstants
Imports CallaNia.AnnexLibraries.UtilityAnnex

#End Region

''' <summary>
''' Shared helpers for building technology pages: groups and subgroups, typed controls tied to CL
''' codes, enum choices, point digitizing, icon registration, and finding or removing controls. The
''' class declares no fields. Each method works on the objects passed in, except RegisterIcon, which
''' calls into EspritManager.
''' </summary>
Public Class TechPageUtilities

#Region "Methods Provided In Connector"

#Region "Converter Methods"


#End Region

#Region "Add Group Methods"

    ''' <summary>
    ''' Add Group to tech info
    ''' </summary>
    ''' <param name="techPage"></param>
    ''' <param name="name"></param>
    ''' 
    ''' <returns></returns>
    Public Shared Function AddGroup(techPage As TechInfo, name As String) As Group
        ' The name doubles as ResourceId here; the overload with a text argument keeps the two
        ' separate. Assigning to the function name sets the return value, which is returned at End
        ' Function.
        AddGroup = New Group With {.Name = name, .ResourceId = name}
        techPage.Groups.Add(AddGroup)
    End Function

    ''' <summary>
    ''' Add Group to tech info
    ''' </summary>
    ''' <param name="techPage"></param>
    ''' <param name="name"></param>
    ''' <param name="insertIndex"></param>
    ''' <returns></returns>
    Public Shared Function AddGroup(techPage As TechInfo, name As String, insertIndex As Integer) As Group
        ' The group is built before the index is adjusted, so the index only decides where it
        ' goes, not what it holds.
        AddGroup = New Group With {.Name = name, .ResourceId = name}
        With techPage.Groups
            ' A negative index counts back from the end. With 5 groups, -1 becomes 4, so the new
            ' group goes in front of the current last one. Only one wrap is applied, so -7 with 5
            ' groups is still -2 when it reaches Insert.
            If (insertIndex < 0) Then
                insertIndex += .Count
            End If
            ' Any index at or beyond Count appends instead of inserting. With 5 groups, 5 and 99
            ' both put the new group last.
            If (insertIndex < .Count) Then
                .Insert(insertIndex, AddGroup)
            Else
                .Add(AddGroup)
            End If
        End With
    End Function

    ''' <summary>
    ''' Add Group to tech info
    ''' </summary>
    ''' <param name="techPage"></param>
    ''' <param name="name"></param>
    ''' <param name="text"></param>
    ''' <returns></returns>
    Public Shared Function AddGroup(techPage As TechInfo, name As String, text As String) As Group
        ' ResourceId takes text, so the group's name and its resource text can differ. A string
        ' third argument selects this overload; an Integer third argument selects the insert
        ' overload.
        AddGroup = New Group With {.Name = name, .ResourceId = text}
        techPage.Groups.Add(AddGroup)
    End Function

    ''' <summary>
    ''' Add Group to tech info
    ''' </summary>
    ''' <param name="techPage"></param>
    ''' <param name="name"></param>
    ''' <param name="text"></param>
    ''' <param name="insertIndex"></param>
    ''' <returns></returns>
    Public Shared Function AddGroup(techPage As TechInfo, name As String, text As String, insertIndex As Integer) As Group
        AddGroup = New Group With {.Name = name, .ResourceId = text}
        With techPage.Groups
            ' This uses the same negative and past-end index handling as the name-only insert
            ' overload.
            If (insertIndex < 0) Then
                insertIndex += .Count
            End If
            ' An adjusted index below Count inserts at that position and shifts later groups down
            ' by one.
            If (insertIndex < .Count) Then
                .Insert(insertIndex, AddGroup)
            Else
                .Add(AddGroup)
            End If
        End With
    End Function

#End Region

#Region "Add SubGroup Methods"

    ''' <summary>
    ''' Add SubGroup to group
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <returns></returns>
    Public Shared Function AddSubGroup(group As Group, name As String) As SubGroup
        ' The name doubles as ResourceId, as in the name-only AddGroup.
        AddSubGroup = New SubGroup With {.Name = name, .ResourceId = name}
        group.SubGroups.Add(AddSubGroup)
    End Function

    ''' <summary>
    ''' Add SubGroup to group
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="insertIndex"></param>
    ''' <returns></returns>
    Public Shared Function AddSubGroup(group As Group, name As String, insertIndex As Integer) As SubGroup
        AddSubGroup = New SubGroup With {.Name = name, .ResourceId = name}
        With group.SubGroups
            ' Negative indexes wrap once from the end of SubGroups: with 3 subgroups, -1 becomes
            ' 2.
            If (insertIndex < 0) Then
                insertIndex += .Count
            End If
            ' An index at or past Count appends, so 3 or more with 3 subgroups puts the subgroup
            ' last.
            If (insertIndex < .Count) Then
                .Insert(insertIndex, AddSubGroup)
            Else
                .Add(AddSubGroup)
            End If
        End With
    End Function

    ''' <summary>
    ''' Add SubGroup to group
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="text"></param>
    ''' <returns></returns>
    Public Shared Function AddSubGroup(group As Group, name As String, text As String) As SubGroup
        ' ResourceId takes text, so the subgroup's name and its resource text can differ.
        AddSubGroup = New SubGroup With {.Name = name, .ResourceId = text}
        group.SubGroups.Add(AddSubGroup)
    End Function

    ''' <summary>
    ''' Add SubGroup to group
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="text"></param>
    ''' <param name="insertIndex"></param>
    ''' <returns></returns>
    Public Shared Function AddSubGroup(group As Group, name As String, text As String, insertIndex As Integer) As SubGroup
        AddSubGroup = New SubGroup With {.Name = name, .ResourceId = text}
        With group.SubGroups
            ' This uses the same single wrap and past-end append as the other insert overloads.
            If (insertIndex < 0) Then
                insertIndex += .Count
            End If
            If (insertIndex < .Count) Then
                .Insert(insertIndex, AddSubGroup)
            Else
                .Add(AddSubGroup)
            End If
        End With
    End Function

#End Region

#Region "Add Parameter Methods"

    'Parameters are a unique situation: a GUI item can have multiple parameters
    'when it has multiple parameters we say it is a "unique BLE item"

    'Parameter Shorthand
    'When up to 2 parameters are provided when adding the the GUI item
    'Otherwise when adding the new GUI item there will be no parameters within and they need to be added manually
    'This is amoung seperate steps, requiring developers to add them in a shorthand method

    ''' <summary>
    ''' Adds a parameter to an existing GuiItem. New parameter is returned.
    ''' </summary>
    ''' <param name="guiItem">The GuiItem to add the parameter to.</param>
    ''' <param name="clCode">The CLCode of the parameter.</param>
    ''' <param name="name">The name of the parameter.</param>
    ''' <returns>The new Parameter.</returns>
    Public Shared Function AddParameter(guiItem As GuiItem, clCode As Integer, name As String) As Parameter
        ' This appends, so the parameter order on an item is the order of the AddParameter calls.
        ' Nothing here checks for an existing parameter with the same code or name.
        AddParameter = New Parameter With {.CLCode = clCode, .Name = name}
        guiItem.Parameters.Add(AddParameter)
    End Function


    ''' <summary>
    ''' This overload is marked obsolete as an error so that a call with no item strings fails at
    ''' compile time. Without it, the call would bind to the ParamArray overload, receive an empty
    ''' array and quietly clear the enum.
    ''' </summary>
    <Obsolete("At least one item (As String) must be specified.", True)>
    Public Shared Sub AddEnumItems(customEnum As CustomEnum)
    End Sub

    'UNIQUE STYLE - Parameter layout uses ADDENUMITEMS Name, customEnum assumed first argument. Startvalue = 0
    Public Shared Sub AddEnumItems(customEnum As CustomEnum, ParamArray items() As String)
        ' Clearing first makes every call a replacement, not an append. Calling twice leaves only
        ' the second set of items.
        customEnum.Clear()
        ' Values are the zero-based positions of the strings, so "Off" and "On" become 0 and 1.
        ' Duplicate strings are not merged; each gets its own value.
        Dim iteration As Integer = 0
        For Each item As String In items
            customEnum.Add(New CustomEnumItem(item, iteration, Nothing))
            iteration += 1
        Next
    End Sub

    'UNIQUE STYLE - Parameter layout uses ADDENUMITEMS Name, customEnum, startvalue and items
    <Obsolete("At least one item (As String) must be specified.", True)>
    Public Shared Sub AddEnumItems(customEnum As CustomEnum, startValue As Integer)
    End Sub

    ''' <summary>
    ''' The (customEnum, startValue) overload above is an obsolete error for the same reason: a lone
    ''' integer would otherwise reach this ParamArray with no strings and empty the enum. Here the
    ''' values count up from startValue, so startValue 10 with "A", "B", "C" gives 10, 11 and 12.
    ''' </summary>
    Public Shared Sub AddEnumItems(customEnum As CustomEnum, startValue As Integer, ParamArray items() As String)

        customEnum.Clear()
        Dim iteration As Integer = startValue
        For Each item As String In items
            customEnum.Add(New CustomEnumItem(item, iteration, Nothing))
            iteration += 1
        Next

    End Sub

    ''' <summary>
    ''' Add a custom enum items with user defined values to the custom enum.
    ''' </summary>
    ''' <param name="customEnum">The CustomEnum.</param>
    ''' <param name="items">The items to be added to the customEnum.</param> 
    Public Shared Sub AddEnumItems(customEnum As CustomEnum, items As IDictionary(Of Integer, String))
        ' Converting to a List is what sends this call to the IEnumerable overload. Passing the
        ' dictionary itself would bind back to this overload, because IDictionary is the closer
        ' match, and it would call itself without end. Items follow the dictionary's enumeration
        ' order, and each key becomes the stored value.
        AddEnumItems(customEnum, items.ToList)
    End Sub

    Public Shared Sub AddEnumItems(customEnum As CustomEnum, items As IEnumerable(Of KeyValuePair(Of Integer, String)))
        ' Clearing here too means the dictionary and pair overloads also replace the enum's
        ' contents. An empty sequence leaves the enum empty. Keys are stored unchanged, so gaps
        ' such as 1, 5 and 20 are kept, and nothing here rejects two pairs that share a key.
        customEnum.Clear()
        For Each item As KeyValuePair(Of Integer, String) In items
            customEnum.Add(New CustomEnumItem(item.Value, item.Key, Nothing))
        Next
    End Sub

    ''' <summary>
    ''' This is the shared builder behind every Add method. It creates T with its parameterless
    ''' constructor, names it, appends it to the given collection and gives it one parameter
    ''' carrying the item's own name and CL code. Callers that need more parameters add them
    ''' afterwards, so this primary parameter always sits first.
    ''' </summary>
    Private Shared Function AddGuiItem(Of T As {GuiItem, New})(ByVal guiItems As GuiItems,
                                                                ByVal name As String,
                                                                ByVal CLCode As Integer) As T


        'creates the new GUI item
        Dim s As New T

        'sets its name
        s.Name = name

        'adds it to the items list
        Dim z = s
        ' The item goes on the end of the collection. The Add methods take no position, so
        ' controls are stored in the order the calls are made.
        guiItems.Add(z)

        'adds the parameter with CLCODE
        AddParameter(z, CLCode, name)

        Return z

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Array</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Private Shared Function GetGuiItem(Of T As {GuiItem, New})(ByVal name As String, ByVal clCode As Integer) As T

        'creates the new GUI item
        Dim s As New T

        'sets its name
        s.Name = name

        'adds the parameter with CLCODE
        AddParameter(s, clCode, name)

        Return s

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Array and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddArray(group As Group, name As String, clCode As Integer) As TechParameterArray

        ' An array control has one parameter; the code and the name both go to it.
        Return AddGuiItem(Of TechParameterArray)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Array and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddArray(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterArray

        Return AddGuiItem(Of TechParameterArray)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Color Picker and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddColorPicker(group As Group, name As String, clCode As Integer) As TechParameterColorPicker
        Return AddGuiItem(Of TechParameterColorPicker)(group.GuiItems, name, clCode)
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Color Picker and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddColorPicker(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterColorPicker

        Return AddGuiItem(Of TechParameterColorPicker)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter DB Control and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddDBControl(group As Group, name As String, clCode As Integer) As TechParameterDBControl

        Return AddGuiItem(Of TechParameterDBControl)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter DB Control and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddDBControl(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterDBControl

        Return AddGuiItem(Of TechParameterDBControl)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' Add an EDM Cut Settings Grid parameter to a group.
    ''' </summary>
    ''' <param name="group">The group to add the EDMCutSettingsGrid parameter to.</param> 
    ''' <param name="name">The unique name of the GUI item.</param>
    ''' <param name="clCode">The technology parameter index.</param> 
    Public Shared Function AddEDMCutSettingsGrid(group As Group, name As String, clCode As Integer) As TechParameterEDMCutSettingsGrid
        ' This is a one-parameter control built by the shared helper; the subgroup overload
        ' differs only in the target collection.
        Return AddGuiItem(Of TechParameterEDMCutSettingsGrid)(group.GuiItems, name, clCode)
    End Function

    ''' <summary>
    ''' Add an EDM Cut Settings Grid parameter to a subgroup.
    ''' </summary>
    ''' <param name="subGroup">The subgroup to add the EDMCutSettingsGrid parameter to.</param> 
    ''' <param name="name">The unique name of the GUI item.</param>
    ''' <param name="clCode">The technology parameter index.</param> 
    Public Shared Function AddEDMCutSettingsGrid(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterEDMCutSettingsGrid
        Return AddGuiItem(Of TechParameterEDMCutSettingsGrid)(subGroup.GuiItems, name, clCode)
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Enum and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnum(group As Group, name As String, clCode As Integer) As TechParameterEnum

        ' The enum choices are not filled here; use AddEnumItems on the control's enum afterwards.
        Return AddGuiItem(Of TechParameterEnum)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Enum and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnum(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterEnum

        Return AddGuiItem(Of TechParameterEnum)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' This is a two-parameter build. AddGuiItem adds the enum code, then the real code follows, so
    ''' clCode is the first parameter and clCode2 the second. Keep that order if anything reads the
    ''' parameters by position.
    ''' </summary>
    Private Shared Function AddEnumReal(guiItems As GuiItems,
                                            name As String,
                                            clCode As Integer,
                                            name2 As String,
                                            clCode2 As Integer) As TechParameterEnumReal

        Dim Pcode = AddGuiItem(Of TechParameterEnumReal)(guiItems, name, clCode)

        'Add in real
        AddParameter(Pcode, clCode2, name2)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumReal and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumReal(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumReal

        Return AddEnumReal(group.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumReal and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumReal(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumReal

        Return AddEnumReal(subGroup.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' This is the same two-step build as AddEnumReal, for the digitize variant. The Point, PointX,
    ''' PointY and PointZ helpers all start here and add the digitize settings afterwards.
    ''' </summary>
    Private Shared Function AddEnumRealDigitize(guiItems As GuiItems,
                                                    name As String,
                                                    clCode As Integer,
                                                    name2 As String,
                                                    clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = AddGuiItem(Of TechParameterEnumRealDigitize)(guiItems, name, clCode)

        'Add in real
        AddParameter(Pcode, clCode2, name2)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitize(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Return AddEnumRealDigitize(group.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitize(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Return AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePoint(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterEnumRealDigitize

        ' The parameters are complete, inside AddEnumRealDigitize, before digitizing is configured
        ' on the control.
        Dim Pcode = AddEnumRealDigitize(group.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePoint(Pcode, calculationStyle)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePoint(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterEnumRealDigitize

        Dim Pcode = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePoint(Pcode, calculationStyle)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePointX(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = AddEnumRealDigitize(group.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePointX(Pcode)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePointX(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePointX(Pcode)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePointY(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = AddEnumRealDigitize(group.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePointY(Pcode)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePointY(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePointY(Pcode)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePointZ(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = AddEnumRealDigitize(group.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePointZ(Pcode)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter EnumRealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddEnumRealDigitizePointZ(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize


        Dim Pcode = AddEnumRealDigitize(subGroup.GuiItems, name, clCode, name2, clCode2)

        'digitization
        SetDigitizePointZ(Pcode)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter File Browser and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddFileBrowse(group As Group, name As String, clCode As Integer) As TechParameterFileBrowse

        Return AddGuiItem(Of TechParameterFileBrowse)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter File Browser and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddFileBrowse(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterFileBrowse

        Return AddGuiItem(Of TechParameterFileBrowse)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter File List and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddFileList(group As Group, name As String, clCode As Integer) As TechParameterFileList

        Return AddGuiItem(Of TechParameterFileList)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter File List and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddFileList(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterFileList

        Return AddGuiItem(Of TechParameterFileList)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Font Picker and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddFontPicker(group As Group, name As String, clCode As Integer) As TechParameterFontPicker

        Return AddGuiItem(Of TechParameterFontPicker)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Font Picker and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddFontPicker(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterFontPicker

        Return AddGuiItem(Of TechParameterFontPicker)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Multi-Select and returns it.</para>
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectMultiSelect(group As Group, name As String, clCode As Integer,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
        ' Called with no digitize types, the ParamArray is an empty array, not Nothing. The
        ' Nothing check only matters when Nothing is passed explicitly.
        Dim go = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(group.GuiItems, name, clCode)
        ' AddRange appends, so any types the control already lists stay in place.
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        Return go
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Multi-Select and returns it.</para>
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <param name="hideCaption"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectMultiSelect(group As Group, name As String, clCode As Integer, hideCaption As Boolean,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
        ' This is the caption-aware form of the same build: types are appended first, then the
        ' caption flag is applied.
        Dim go = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(group.GuiItems, name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        ' HideCaption is set only in the overloads that take it. The others leave the control's
        ' own default.
        go.HideCaption = hideCaption
        Return go
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Multi-Select and returns it.</para>
    ''' </summary>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectMultiSelect(subGroup As SubGroup, name As String, clCode As Integer,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
        ' This is the subgroup version of the multi-select build, with the same empty-array and
        ' Nothing handling.
        Dim go = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(subGroup.GuiItems, name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        Return go
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Multi-Select and returns it.</para>
    ''' </summary>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <param name="hideCaption"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectMultiSelect(subGroup As SubGroup, name As String, clCode As Integer, hideCaption As Boolean,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
        Dim go = AddGuiItem(Of TechParameterGraphicObjectMultiSelect)(subGroup.GuiItems, name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        go.HideCaption = hideCaption
        Return go
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Single-Select and returns it.</para>
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectSingleSelect(group As Group, name As String, clCode As Integer,
                                                        ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
        ' This is the single-select build; digitize types are handled exactly as in the
        ' multi-select methods.
        Dim go = AddGuiItem(Of TechParameterGraphicObjectSingleSelect)(group.GuiItems, name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        Return go
    End Function


    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Single-Select and returns it.</para>
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <param name="hideCaption"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectSingleSelect(group As Group, name As String, clCode As Integer, hideCaption As Boolean,
                                                        ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
        ' Types are appended before the caption flag; the order of these two steps does not affect
        ' each other here.
        Dim go = AddGuiItem(Of TechParameterGraphicObjectSingleSelect)(group.GuiItems, name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        go.HideCaption = hideCaption
        Return go
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Single-Select and returns it.</para>
    ''' </summary>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectSingleSelect(subGroup As SubGroup, name As String, clCode As Integer,
                                                        ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
        Dim go = AddGuiItem(Of TechParameterGraphicObjectSingleSelect)(subGroup.GuiItems, name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        Return go
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Graphic Object Single-Select and returns it.</para>
    ''' </summary>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <param name="hideCaption"></param>
    ''' <returns></returns>
    Public Shared Function AddGraphicObjectSingleSelect(subGroup As SubGroup, name As String, clCode As Integer, hideCaption As Boolean,
                                                        ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
        Dim go = AddGuiItem(Of TechParameterGraphicObjectSingleSelect)(subGroup.GuiItems, name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        go.HideCaption = hideCaption
        Return go
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Integer and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddInteger(group As Group, name As String, clCode As Integer) As TechParameterInteger

        ' This is a one-parameter integer control built by the shared helper.
        Return AddGuiItem(Of TechParameterInteger)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Integer and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddInteger(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterInteger

        Return AddGuiItem(Of TechParameterInteger)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' Adds a multi line text control to a tech page group.
    ''' </summary>
    ''' <param name="group">The group this control will be added to.</param> 
    ''' <param name="name">The name of the control (NOTE, cannont contain a "-" dash).</param> 
    ''' <param name="clCode">The CLCode that will be associated with the control.</param> 
    ''' <param name="hideCaption">Allows the GUI caption to be hidden</param>
    Public Shared Function AddMultiLineText(group As Group, name As String, clCode As Integer, hideCaption As Boolean) As TechParameterMultiLineText
        ' This overload sets only the caption. Height, line count and the scroll bar keep the
        ' control's own defaults, not 63, 100 and True.
        AddMultiLineText = AddGuiItem(Of TechParameterMultiLineText)(group.GuiItems, name, clCode)
        AddMultiLineText.HideCaption = hideCaption
    End Function

    ''' <summary>
    ''' Adds a multi line text control to a tech page group.
    ''' </summary>
    ''' <param name="group">The group this control will be added to.</param> 
    ''' <param name="name">The name of the control (NOTE, cannont contain a "-" dash).</param> 
    ''' <param name="clCode">The CLCode that will be associated with the control.</param> 
    ''' <param name="height">The height of the control in pixels.</param> 
    ''' <param name="maxLines">The maximum number of lines to be displayed.</param> 
    ''' <param name="verticalScrollBar">Show the vertical scroll bar.</param> 
    ''' <param name="hideCaption">Allows the GUI caption to be hidden</param>
    Public Shared Function AddMultiLineText(group As Group, name As String, clCode As Integer, Optional height As Integer = 63, Optional maxLines As Integer = 100, Optional verticalScrollBar As Boolean = True, Optional hideCaption As Boolean = True) As TechParameterMultiLineText
        ' With every optional omitted, the caption is hidden, because hideCaption defaults to True
        ' here.
        AddMultiLineText = AddGuiItem(Of TechParameterMultiLineText)(group.GuiItems, name, clCode)
        AddMultiLineText.HideCaption = hideCaption

        With AddMultiLineText
            ' Zero or negative sizes fall back to the defaults: height 0 or -5 gives 63, and
            ' maxLines 0 gives 100. Positive values pass through unchanged.
            .Height = If(height > 0, height, 63)
            .MaxLines = If(maxLines > 0, maxLines, 100)
            .vScrollBar = verticalScrollBar
        End With
    End Function

    ''' <summary>
    ''' Adds a multi line text control to a tech page subgroup.
    ''' </summary>
    ''' <param name="subGroup">The subgroup this control will be added to.</param> 
    ''' <param name="name">The name of the control (NOTE, cannont contain a "-" dash).</param> 
    ''' <param name="clCode">The CLCode that will be associated with the control.</param> 
    ''' <param name="hideCaption">Allows the GUI caption to be hidden</param>
    Public Shared Function AddMultiLineText(subGroup As SubGroup, name As String, clCode As Integer, hideCaption As Boolean) As TechParameterMultiLineText
        ' As with the group form, only the caption is set; size, lines and scroll bar are left as
        ' the control starts.
        AddMultiLineText = AddGuiItem(Of TechParameterMultiLineText)(subGroup.GuiItems, name, clCode)
        AddMultiLineText.HideCaption = hideCaption
    End Function

    ''' <summary>
    ''' Adds a multi line text control to a tech page subgroup.
    ''' </summary>
    ''' <param name="subGroup">The subgroup this control will be added to.</param> 
    ''' <param name="name">The name of the control (NOTE, cannont contain a "-" dash).</param> 
    ''' <param name="clCode">The CLCode that will be associated with the control.</param> 
    ''' <param name="height">The height of the control in pixels.</param> 
    ''' <param name="maxLines">The maximum number of lines to be displayed.</param> 
    ''' <param name="verticalScrollBar">Show the vertical scroll bar.</param> 
    ''' <param name="hideCaption">Allows the GUI caption to be hidden</param>
    Public Shared Function AddMultiLineText(subGroup As SubGroup, name As String, clCode As Integer, Optional height As Integer = 63, Optional maxLines As Integer = 100, Optional verticalScrollBar As Boolean = True, Optional hideCaption As Boolean = True) As TechParameterMultiLineText
        ' This is the subgroup form with the same fallbacks: non-positive height gives 63 and
        ' non-positive maxLines gives 100.
        AddMultiLineText = AddGuiItem(Of TechParameterMultiLineText)(subGroup.GuiItems, name, clCode)
        AddMultiLineText.HideCaption = hideCaption

        With AddMultiLineText
            .Height = If(height > 0, height, 63)
            .MaxLines = If(maxLines > 0, maxLines, 100)
            .vScrollBar = verticalScrollBar
        End With
    End Function

    ''' <summary>
    ''' Percent controls are two-parameter items as well: the main code first, then the second code
    ''' added after it.
    ''' </summary>
    Private Shared Function AddPercent(guiItems As GuiItems,
                                           name As String,
                                           clCode As Integer,
                                           name2 As String,
                                           clCode2 As Integer) As TechParameterPercent

        Dim Pcode = AddGuiItem(Of TechParameterPercent)(guiItems, name, clCode)

        'Add in real
        AddParameter(Pcode, clCode2, name2)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Percent and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddPercent(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterPercent

        Return AddPercent(group.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Percent and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddPercent(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterPercent

        Return AddPercent(subGroup.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Real and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddReal(group As Group, name As String, clCode As Integer) As TechParameterReal

        ' This is a one-parameter real control; use AddReal2 or AddReal3 for two or three codes.
        Return AddGuiItem(Of TechParameterReal)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Real and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddReal(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterReal

        Return AddGuiItem(Of TechParameterReal)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' This uses the same two-parameter order as Percent and EnumReal: clCode first, then clCode2.
    ''' </summary>
    Private Shared Function AddReal2(guiItems As GuiItems,
                                         name As String,
                                         clCode As Integer,
                                         name2 As String,
                                         clCode2 As Integer) As TechParameterReal2

        Dim Pcode = AddGuiItem(Of TechParameterReal2)(guiItems, name, clCode)

        'Add in real less junk on the end
        AddParameter(Pcode, clCode2, name2)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Real2 and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddReal2(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterReal2

        Return AddReal2(group.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Real2 and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddReal2(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterReal2

        Return AddReal2(subGroup.GuiItems, name, clCode, name2, clCode2)

    End Function

    ''' <summary>
    ''' The three parameters go in a fixed order: clCode, then clCode2, then clCode3.
    ''' </summary>
    Private Shared Function AddReal3(guiItems As GuiItems,
                                         name As String,
                                         clCode As Integer,
                                         name2 As String,
                                         clCode2 As Integer,
                                         name3 As String,
                                         clCode3 As Integer) As TechParameterReal3

        Dim Pcode = AddGuiItem(Of TechParameterReal3)(guiItems, name, clCode)

        'Add in real 2 parameter
        AddParameter(Pcode, clCode2, name2)

        'Add in real 3 parameter
        AddParameter(Pcode, clCode3, name3)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Real3 and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddReal3(group As Group, name As String, clCode As Integer, name2 As String, clCode2 As Integer, name3 As String, clCode3 As Integer) As TechParameterReal3

        Return AddReal3(group.GuiItems, name, clCode, name2, clCode2, name3, clCode3)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Real3 and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddReal3(subGroup As SubGroup, name As String, clCode As Integer, name2 As String, clCode2 As Integer, name3 As String, clCode3 As Integer) As TechParameterReal3


        Return AddReal3(subGroup.GuiItems, name, clCode, name2, clCode2, name3, clCode3)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitize(group As Group, name As String, clCode As Integer) As TechParameterRealDigitize

        Return AddGuiItem(Of TechParameterRealDigitize)(group.GuiItems, name, clCode)

    End Function
    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitize(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize

        Return AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePoint(group As Group, name As String, clCode As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterRealDigitize

        ' This is a single-parameter digitize control; point digitizing is set on it right after
        ' it is added.
        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(group.GuiItems, name, clCode)

        'digitization
        SetDigitizePoint(Pcode, calculationStyle)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePoint(subGroup As SubGroup, name As String, clCode As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterRealDigitize

        ' This is the subgroup form; the control is already in the collection when digitizing is
        ' configured.
        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)

        'digitization
        SetDigitizePoint(Pcode, calculationStyle)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePointX(group As Group, name As String, clCode As Integer) As TechParameterRealDigitize

        ' This is the X-coordinate digitize control, one parameter with point digitizing on X.
        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(group.GuiItems, name, clCode)

        'digitization
        SetDigitizePointX(Pcode)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePointX(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize

        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)

        'digitization
        SetDigitizePointX(Pcode)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePointY(group As Group, name As String, clCode As Integer) As TechParameterRealDigitize

        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(group.GuiItems, name, clCode)

        'digitization
        SetDigitizePointY(Pcode)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePointY(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize

        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)

        'digitization
        SetDigitizePointY(Pcode)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePointZ(group As Group, name As String, clCode As Integer) As TechParameterRealDigitize
        ' This is the Z-coordinate digitize control; the same pattern as X and Y applies.
        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(group.GuiItems, name, clCode)

        'digitization
        SetDigitizePointZ(Pcode)

        Return Pcode
    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter RealDigitize and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddRealDigitizePointZ(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterRealDigitize
        Dim Pcode = AddGuiItem(Of TechParameterRealDigitize)(subGroup.GuiItems, name, clCode)

        'digitization
        SetDigitizePointZ(Pcode)

        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Text and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddText(group As Group, name As String, clCode As Integer) As TechParameterText

        ' This is a one-parameter text control built by the shared helper.
        Return AddGuiItem(Of TechParameterText)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Text and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddText(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterText

        Return AddGuiItem(Of TechParameterText)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Tool Control and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddToolControl(group As Group, name As String, clCode As Integer) As TechParameterToolControl

        Return AddGuiItem(Of TechParameterToolControl)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Tool Control and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddToolControl(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterToolControl

        Return AddGuiItem(Of TechParameterToolControl)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Tool Picture and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddToolPicture(group As Group, name As String, clCode As Integer) As TechParameterToolPicture

        Return AddGuiItem(Of TechParameterToolPicture)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter Tool Picture and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddToolPicture(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterToolPicture

        Return AddGuiItem(Of TechParameterToolPicture)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter WorkPlanes and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddWorkPlanes(group As Group, name As String, clCode As Integer) As TechParameterWorkPlanes

        Return AddGuiItem(Of TechParameterWorkPlanes)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter WorkPlanes and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddWorkPlanes(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterWorkPlanes

        Return AddGuiItem(Of TechParameterWorkPlanes)(subGroup.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' The X parameter comes from AddGuiItem, so nameX doubles as the control's own name. Y is
    ''' always added; Z only when both of its values are usable.
    ''' </summary>
    Private Shared Function AddXYZSelect(guiItems As GuiItems,
                                         nameX As String, clCodeX As Integer,
                                         nameY As String, clCodeY As Integer,
                                         Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.GivenCoordinate,
                                         Optional nameZ As String = Nothing, Optional clCodeZ As Integer = 0) As TechParameterXYZSelect

        Dim pcode As TechParameterXYZSelect = AddGuiItem(Of TechParameterXYZSelect)(guiItems, nameX, clCodeX)

        AddParameter(pcode, clCodeY, nameY)
        ' The calculation style is set before the Z decision, so it applies whether or not Z is
        ' enabled.
        pcode.CalculationStyle = calculationStyle

        ' Z is added only when the name is not blank and the CL code is above zero. A blank name
        ' or code 0 switches Z off instead of adding an empty parameter. Code 0 with a blank name
        ' are the defaults the two-coordinate overloads pass.
        If Not String.IsNullOrWhiteSpace(nameZ) AndAlso clCodeZ > 0 Then
            AddParameter(pcode, clCodeZ, nameZ)
        Else
            ' With Z off, the control holds exactly two parameters, X and Y.
            pcode.EnableZ = False
        End If

        Return pcode

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter XYZ Select and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="nameX"></param>
    ''' <param name="nameY"></param>
    ''' <param name="clCodeX"></param>
    ''' <param name="clCodeY"></param>
    ''' <returns></returns>
    Public Shared Function AddXYZSelect(group As Group, nameX As String, clCodeX As Integer, nameY As String, clCodeY As Integer, Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.GivenCoordinate) As TechParameterXYZSelect

        ' No Z values are passed, so the defaults (Nothing, 0) reach the private builder and the
        ' control is created with EnableZ set to False.
        Return AddXYZSelect(group.GuiItems, nameX, clCodeX, nameY, clCodeY, calculationStyle)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter XYZ Select and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="nameX"></param>
    ''' <param name="nameY"></param>
    ''' <param name="nameZ"></param>
    ''' <param name="clCodeX"></param>
    ''' <param name="clCodeY"></param>
    ''' <param name="clCodeZ"></param>
    ''' <returns></returns>
    Public Shared Function AddXYZSelect(group As Group, nameX As String, clCodeX As Integer, nameY As String, clCodeY As Integer, nameZ As String, clCodeZ As Integer, Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.GivenCoordinate) As TechParameterXYZSelect

        ' Z is passed after calculationStyle because the private builder declares its Z arguments
        ' last, as optionals.
        Return AddXYZSelect(group.GuiItems, nameX, clCodeX, nameY, clCodeY, calculationStyle, nameZ, clCodeZ)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter XYZ Select and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="nameX"></param>
    ''' <param name="nameY"></param>
    ''' <param name="clCodeX"></param>
    ''' <param name="clCodeY"></param>
    ''' <returns></returns>
    Public Shared Function AddXYZSelect(subGroup As SubGroup, nameX As String, clCodeX As Integer, nameY As String, clCodeY As Integer, Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.GivenCoordinate) As TechParameterXYZSelect

        ' This is the subgroup form of the two-coordinate call, so Z is likewise disabled.
        Return AddXYZSelect(subGroup.GuiItems, nameX, clCodeX, nameY, clCodeY, calculationStyle)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter XYZ Select and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="nameX"></param>
    ''' <param name="nameY"></param>
    ''' <param name="nameZ"></param>
    ''' <param name="clCodeX"></param>
    ''' <param name="clCodeY"></param>
    ''' <param name="clCodeZ"></param>
    ''' <returns></returns>
    Public Shared Function AddXYZSelect(subGroup As SubGroup, nameX As String, clCodeX As Integer, nameY As String, clCodeY As Integer, nameZ As String, clCodeZ As Integer, Optional calculationStyle As TechParameterXYZSelect.ValueCalculationStyle = TechParameterXYZSelect.ValueCalculationStyle.GivenCoordinate) As TechParameterXYZSelect

        ' This is the subgroup form with Z. Z is still dropped if nameZ is blank or clCodeZ is not
        ' above zero.
        Return AddXYZSelect(subGroup.GuiItems, nameX, clCodeX, nameY, clCodeY, calculationStyle, nameZ, clCodeZ)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter ZFromPlane and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="group"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddZFromPlane(group As Group, name As String, clCode As Integer) As TechParameterZFromPlane

        ' This is a one-parameter ZFromPlane control built by the shared helper.
        Return AddGuiItem(Of TechParameterZFromPlane)(group.GuiItems, name, clCode)

    End Function

    ''' <summary>
    ''' <para>Adds a new GUI Parameter ZFromPlane and returns it.</para>
    ''' <para>Use SNIPPETS OverviewGUIItems Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is an ADD type command and a GUI item will be added to the BLE with this name</remarks>
    ''' <param name="subGroup"></param>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function AddZFromPlane(subGroup As SubGroup, name As String, clCode As Integer) As TechParameterZFromPlane

        Return AddGuiItem(Of TechParameterZFromPlane)(subGroup.GuiItems, name, clCode)

    End Function

#End Region

#Region "Get Parameter Methods"

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Array. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetArray(name As String, clCode As Integer) As TechParameterArray

        ' This returns a new object from GetGuiItem; no page or collection is searched.
        Return GetGuiItem(Of TechParameterArray)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Color Picker. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetColorPicker(name As String, clCode As Integer) As TechParameterColorPicker

        Return GetGuiItem(Of TechParameterColorPicker)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter DB Control. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetDBControl(name As String, clCode As Integer) As TechParameterDBControl

        Return GetGuiItem(Of TechParameterDBControl)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing EDM Cut Settings Grid parameter. Existing parameter is returned.</para>
    ''' </summary>
    ''' <param name="name">The unique name of the GUI item.</param>
    ''' <param name="clCode">The technology parameter index.</param> 
    Public Shared Function GetEDMCutSettingsGrid(name As String, clCode As Integer) As TechParameterEDMCutSettingsGrid
        Return GetGuiItem(Of TechParameterEDMCutSettingsGrid)(name, clCode)
    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Enum. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetEnum(name As String, clCode As Integer) As TechParameterEnum

        Return GetGuiItem(Of TechParameterEnum)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter EnumReal. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetEnumReal(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumReal

        ' The second parameter is added to the new object after the first, in the same order as
        ' AddEnumReal.
        Dim Pcode = GetGuiItem(Of TechParameterEnumReal)(name, clCode)
        AddParameter(Pcode, clCode2, name2)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter EnumRealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetEnumRealDigitize(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = GetGuiItem(Of TechParameterEnumRealDigitize)(name, clCode)
        AddParameter(Pcode, clCode2, name2)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter EnumRealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetEnumRealDigitizePoint(name As String, clCode As Integer, name2 As String, clCode2 As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterEnumRealDigitize

        ' Both parameters are added through GetEnumRealDigitize before the point settings,
        ' matching the order of the Add counterpart.
        Dim Pcode = GetEnumRealDigitize(name, clCode, name2, clCode2)
        SetDigitizePoint(Pcode, calculationStyle)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter EnumRealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetEnumRealDigitizePointX(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = GetEnumRealDigitize(name, clCode, name2, clCode2)
        SetDigitizePointX(Pcode)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter EnumRealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetEnumRealDigitizePointY(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = GetEnumRealDigitize(name, clCode, name2, clCode2)
        SetDigitizePointY(Pcode)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter EnumRealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetEnumRealDigitizePointZ(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterEnumRealDigitize

        Dim Pcode = GetEnumRealDigitize(name, clCode, name2, clCode2)
        SetDigitizePointZ(Pcode)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter File Browser. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetFileBrowse(name As String, clCode As Integer) As TechParameterFileBrowse

        Return GetGuiItem(Of TechParameterFileBrowse)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter File List. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetFileList(name As String, clCode As Integer) As TechParameterFileList

        Return GetGuiItem(Of TechParameterFileList)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Font Picker. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetFontPicker(name As String, clCode As Integer) As TechParameterFontPicker

        Return GetGuiItem(Of TechParameterFontPicker)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Graphic Object Multi-Select. Existing parameter is returned.</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetGraphicObjectMultiSelect(name As String, clCode As Integer,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
        ' The types are appended to the new object's list, so with none passed it keeps whatever
        ' list the type starts with.
        Dim go = GetGuiItem(Of TechParameterGraphicObjectMultiSelect)(name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        Return go
    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Graphic Object Multi-Select. Existing parameter is returned.</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <param name="hideCaption"></param>
    ''' <returns></returns>
    Public Shared Function GetGraphicObjectMultiSelect(name As String, clCode As Integer, hideCaption As Boolean,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectMultiSelect
        ' The caption flag is applied after the types, on the same new object.
        Dim go = GetGuiItem(Of TechParameterGraphicObjectMultiSelect)(name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        go.HideCaption = hideCaption
        Return go
    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Graphic Object Single-Select. Existing parameter is returned.</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetGraphicObjectSingleSelect(name As String, clCode As Integer,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
        ' This is the single-select Get; the same appending rule applies.
        Dim go = GetGuiItem(Of TechParameterGraphicObjectSingleSelect)(name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        Return go
    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Graphic Object Single-Select. Existing parameter is returned.</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <param name="hideCaption"></param>
    ''' <returns></returns>
    Public Shared Function GetGraphicObjectSingleSelect(name As String, clCode As Integer, hideCaption As Boolean,
                                                       ParamArray digitizeTypes() As TechInfo.DigitizeType) As TechParameterGraphicObjectSingleSelect
        Dim go = GetGuiItem(Of TechParameterGraphicObjectSingleSelect)(name, clCode)
        If digitizeTypes IsNot Nothing Then
            go.DigitizeTypes.AddRange(digitizeTypes)
        End If
        go.HideCaption = hideCaption
        Return go
    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Integer. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetInteger(name As String, clCode As Integer) As TechParameterInteger

        Return GetGuiItem(Of TechParameterInteger)(name, clCode)

    End Function

    ''' <summary>
    ''' Returns an existing GUI Parameter Multi-Line Text. Existing parameter is returned.
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name">The name of the control (NOTE, cannont contain a "-" dash).</param> 
    ''' <param name="clCode">The CLCode that will be associated with the control.</param> 
    ''' <param name="hideCaption">Allows the GUI caption to be hidden</param>
    Public Shared Function GetMultiLineText(name As String, clCode As Integer, hideCaption As Boolean) As TechParameterMultiLineText
        ' The caption flag is applied to the new object from GetGuiItem; its other settings stay
        ' at the control's defaults.
        GetMultiLineText = GetGuiItem(Of TechParameterMultiLineText)(name, clCode)
        GetMultiLineText.HideCaption = hideCaption
    End Function

    ''' <summary>
    ''' Returns an existing GUI Parameter Multi-Line Text. Existing parameter is returned.
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name">The name of the control (NOTE, cannont contain a "-" dash).</param> 
    ''' <param name="clCode">The CLCode that will be associated with the control.</param> 
    ''' <param name="height">The height of the control in pixels.</param> 
    ''' <param name="maxLines">The maximum number of lines to be displayed.</param> 
    ''' <param name="verticalScrollBar">Show the vertical scroll bar.</param> 
    ''' <param name="hideCaption">Allows the GUI caption to be hidden</param>
    ''' <returns></returns>
    Public Shared Function GetMultiLineText(name As String, clCode As Integer, Optional height As Integer = 63, Optional maxLines As Integer = 100, Optional verticalScrollBar As Boolean = True, Optional hideCaption As Boolean = True) As TechParameterMultiLineText
        ' The same fallbacks as the Add overloads apply: height -1 gives 63 and maxLines 0 gives
        ' 100.
        GetMultiLineText = GetGuiItem(Of TechParameterMultiLineText)(name, clCode)
        GetMultiLineText.HideCaption = hideCaption

        With GetMultiLineText
            .Height = If(height > 0, height, 63)
            .MaxLines = If(maxLines > 0, maxLines, 100)
            .vScrollBar = verticalScrollBar
        End With
    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Percent. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetPercent(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterPercent

        ' The Percent Get builds its two parameters in the same order as AddPercent.
        Dim Pcode = GetGuiItem(Of TechParameterPercent)(name, clCode)
        AddParameter(Pcode, clCode2, name2)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Real. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetReal(name As String, clCode As Integer) As TechParameterReal

        Return GetGuiItem(Of TechParameterReal)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Real2. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetReal2(name As String, clCode As Integer, name2 As String, clCode2 As Integer) As TechParameterReal2

        ' The Real2 Get builds its two parameters in the same order as AddReal2.
        Dim Pcode = GetGuiItem(Of TechParameterReal2)(name, clCode)
        AddParameter(Pcode, clCode2, name2)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Real3. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetReal3(name As String, clCode As Integer, name2 As String, clCode2 As Integer, name3 As String, clCode3 As Integer) As TechParameterReal3

        ' The second and third parameters follow the first in the same order as AddReal3.
        Dim Pcode = GetGuiItem(Of TechParameterReal3)(name, clCode)
        AddParameter(Pcode, clCode2, name2)

        'create extra parameter
        AddParameter(Pcode, clCode3, name3)
        Return Pcode

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter RealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetRealDigitize(name As String, clCode As Integer) As TechParameterRealDigitize

        Return GetGuiItem(Of TechParameterRealDigitize)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter RealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetRealDigitizePoint(name As String, clCode As Integer, calculationStyle As TechParameterRealDigitize.CalculationType) As TechParameterRealDigitize

        ' Digitizing is configured on a new object that is not attached to any collection.
        Dim Pcode = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)

        'digitization
        SetDigitizePoint(Pcode, calculationStyle)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter RealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetRealDigitizePointX(name As String, clCode As Integer) As TechParameterRealDigitize

        Dim Pcode = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)

        'digitization
        SetDigitizePointX(Pcode)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter RealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetRealDigitizePointY(name As String, clCode As Integer) As TechParameterRealDigitize

        Dim Pcode = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)

        'digitization
        SetDigitizePointY(Pcode)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter RealDigitize. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetRealDigitizePointZ(name As String, clCode As Integer) As TechParameterRealDigitize

        Dim Pcode = GetGuiItem(Of TechParameterRealDigitize)(name, clCode)

        'digitization
        SetDigitizePointZ(Pcode)

        Return Pcode


    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Text. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetText(name As String, clCode As Integer) As TechParameterText

        Return GetGuiItem(Of TechParameterText)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter TOol Control. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetToolControl(name As String, clCode As Integer) As TechParameterToolControl

        Return GetGuiItem(Of TechParameterToolControl)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Tool Picture. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetToolPicture(name As String, clCode As Integer) As TechParameterToolPicture

        Return GetGuiItem(Of TechParameterToolPicture)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter Work Planes. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetWorkPlanes(name As String, clCode As Integer) As TechParameterWorkPlanes

        Return GetGuiItem(Of TechParameterWorkPlanes)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter XYZ Select. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetXYZSelect(name As String, clCode As Integer) As TechParameterXYZSelect

        ' Only the one parameter from GetGuiItem is added here. No Y or Z parameter is created,
        ' and the calculation style and EnableZ are left as the control starts.
        Return GetGuiItem(Of TechParameterXYZSelect)(name, clCode)

    End Function

    ''' <summary>
    ''' <para>Returns an existing GUI Parameter ZFromPlane. Existing parameter is returned.</para>
    ''' <para>Use SNIPPETS OverviewGUIItemsGet Template Snippets</para>
    ''' </summary>
    ''' <remarks>This is a GET type command meaning a GUI item with that name already exists</remarks>
    ''' <param name="name"></param>
    ''' <param name="clCode"></param>
    ''' <returns></returns>
    Public Shared Function GetZFromPlane(name As String, clCode As Integer) As TechParameterZFromPlane

        Return GetGuiItem(Of TechParameterZFromPlane)(name, clCode)

    End Function

#End Region

    ''' <summary>
    ''' Load technology icon to that visible to ESPRIT.
    ''' </summary>
    ''' <param name="technologyType"></param>
    ''' <param name="technologySubType"></param>
    ''' <param name="bitmap">The bitmap that holds the icon element</param>
    Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, bitmap As Drawing.Bitmap)

        'Expects 16x16 default

        Dim hIcon As IntPtr = bitmap.GetHicon()
        Try
            Dim picture As IPictureDisp = ToIPictureDisp(Drawing.Icon.FromHandle(hIcon))

            ' The size is fixed at 16 here regardless of the bitmap's real dimensions. Use the
            ' overload that takes a size for larger images.
            EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, 16, picture)
        Finally
            DestroyIcon(hIcon)
        End Try

    End Sub

    <DllImport("user32.dll")>
    Private Shared Function DestroyIcon(hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Load technology icon to that visible to ESPRIT.
    ''' </summary>
    ''' <param name="technologyType"></param>
    ''' <param name="technologySubType"></param>
    ''' <param name="icon">The icon element</param>
    Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, icon As Drawing.Icon)

        'Expects 16x16 default

        Dim picture As IPictureDisp = ToIPictureDisp(icon)

        ' This icon overload also fixes the size at 16.
        EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, 16, picture)

    End Sub

    ''' <summary>
    ''' Load technology icon to that visible to ESPRIT.
    ''' </summary>
    ''' <param name="technologyType"></param>
    ''' <param name="technologySubType"></param>
    ''' <param name="bitmap">The bitmap that holds the icon element</param> 
    ''' <param name="size">Size parameter value usually expected between 16, 32, 48, 64, 128 x bit resolution</param>
    Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, bitmap As Drawing.Bitmap, size As Integer)

        ' GetHicon builds a Windows icon handle from the bitmap and Icon.FromHandle wraps it, so
        ' the picture is passed on as an icon, not a raw bitmap.
        Dim hIcon As IntPtr = bitmap.GetHicon()
        Try
            Dim picture As IPictureDisp = ToIPictureDisp(Drawing.Icon.FromHandle(hIcon))

            ' The size is passed through unchecked; the summary lists the values usually expected.
            EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, size, picture)
        Finally
            DestroyIcon(hIcon)
        End Try

    End Sub

    ''' <summary>
    ''' Load technology icon to that visible to ESPRIT.
    ''' </summary>
    ''' <param name="technologyType"></param>
    ''' <param name="technologySubType"></param>
    ''' <param name="icon">The icon element</param> 
    ''' <param name="size">Size parameter value usually expected between 16, 32, 48, 64, 128 x bit resolution</param>
    Public Shared Sub RegisterIcon(technologyType As espTechnologyType, technologySubType As Integer, icon As Drawing.Icon, size As Integer)

        ' This icon overload passes the size through unchanged, as the bitmap overload does.
        Dim picture As IPictureDisp = ToIPictureDisp(icon)

        EspritManager.TechnologyUtility.RegisterIcon(technologyType, technologySubType, size, picture)

    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the coordinate defined by the given CalculationStyle.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    ''' <param name="calculationStyle">The initial location calculation style of the digitized point.</param>
    Public Shared Sub SetDigitizePoint(realDigitize As TechParameterEnumRealDigitize, calculationStyle As TechParameterRealDigitize.CalculationType)

        ' The style is set first, then Point and ExistingPoint are appended to any digitize types
        ' already present.
        realDigitize.CalulationStyle = calculationStyle
        realDigitize.DigitizeTypes.AddRange(
            {TechInfo.DigitizeType.TechPageDigitizeTypePoint,
            TechInfo.DigitizeType.TechPageDigitizeTypeExistingPoint})

    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the x coordinate.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    Public Shared Sub SetDigitizePointX(realDigitize As TechParameterEnumRealDigitize)
        ' The X, Y and Z wrappers differ only in the calculation type they pass, so changing the
        ' types added in SetDigitizePoint changes all three.
        SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.X_coord_of_a_digitized_point)
    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the y coordinate.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    Public Shared Sub SetDigitizePointY(realDigitize As TechParameterEnumRealDigitize)
        ' The same wrapper pattern applies with the Y coordinate type.
        SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Y_coord_of_a_digitized_point)
    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the z coordinate.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    Public Shared Sub SetDigitizePointZ(realDigitize As TechParameterEnumRealDigitize)
        ' The same wrapper pattern applies with the Z coordinate type.
        SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Z_coord_of_a_digitized_point)
    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the coordinate defined by the given CalculationStyle.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    ''' <param name="calculationStyle">The initial location calculation style of the digitized point.</param>
    Public Shared Sub SetDigitizePoint(realDigitize As TechParameterRealDigitize, calculationStyle As TechParameterRealDigitize.CalculationType)

        ' This overload is for TechParameterRealDigitize and has the same body as the
        ' EnumRealDigitize overload above. A change to one needs the same change to the other.
        realDigitize.CalulationStyle = calculationStyle
        realDigitize.DigitizeTypes.AddRange(
            {TechInfo.DigitizeType.TechPageDigitizeTypePoint,
            TechInfo.DigitizeType.TechPageDigitizeTypeExistingPoint})

    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the x coordinate.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    Public Shared Sub SetDigitizePointX(realDigitize As TechParameterRealDigitize)
        ' This mirrors the EnumRealDigitize X wrapper for the plain RealDigitize control.
        SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.X_coord_of_a_digitized_point)
    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the y coordinate.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    Public Shared Sub SetDigitizePointY(realDigitize As TechParameterRealDigitize)
        ' This mirrors the EnumRealDigitize Y wrapper.
        SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Y_coord_of_a_digitized_point)
    End Sub

    ''' <summary>
    ''' Sets the real digitize to have a point digitization to the z coordinate.
    ''' </summary>
    ''' <param name="realDigitize">The real digitization element to set point digitization.</param> 
    Public Shared Sub SetDigitizePointZ(realDigitize As TechParameterRealDigitize)
        ' This mirrors the EnumRealDigitize Z wrapper.
        SetDigitizePoint(realDigitize, TechParameterRealDigitize.CalculationType.Z_coord_of_a_digitized_point)
    End Sub

    ''' <summary>
    ''' Adds a custom settings group with ten custom real settings to the tech info.
    ''' </summary>
    ''' <param name="techInfo"></param>
    ''' <returns></returns>
    Public Shared Function AddCustomSettings(techInfo As TechInfo) As Group

        ' This uses the two-argument AddGroup, so one resource string serves as both the group
        ' name and its ResourceId.
        Dim group = AddGroup(techInfo, My.Resources.TechPageCustomTabText)

        ' The subgroup also takes one resource string as both name and ResourceId.
        Dim customSettings = AddSubGroup(group, My.Resources.TechPageCustomTabSettingsText)
        ' The CL codes run from 631 to 640 in step with the names: CustomSettingN uses 630 + N, so
        ' CustomSetting5 is 635. Keep the pairs aligned when adding or renumbering.
        AddReal(customSettings, "CustomSetting1", 631)
        AddReal(customSettings, "CustomSetting2", 632)
        AddReal(customSettings, "CustomSetting3", 633)
        AddReal(customSettings, "CustomSetting4", 634)
        AddReal(customSettings, "CustomSetting5", 635)
        AddReal(customSettings, "CustomSetting6", 636)
        AddReal(customSettings, "CustomSetting7", 637)
        AddReal(customSettings, "CustomSetting8", 638)
        AddReal(customSettings, "CustomSetting9", 639)
        AddReal(customSettings, "CustomSetting10", 640)

        ' This returns the group, not the subgroup; callers reach the ten reals through
        ' group.SubGroups.
        Return group

    End Function

    ''' <summary>
    ''' Checks if the GuiItems collection contains a GuiItem that has already been added to the Groups.
    ''' </summary>
    ''' <param name="groups"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="returnGuiItem"></param>
    ''' <param name="returnSubGroup"></param>
    ''' <param name="returnGroup"></param>
    ''' <returns>Returns true if found.</returns>
    Public Shared Function HasCLCode(groups As Groups,
                                      CLCode As Integer,
                              Optional ByRef returnGuiItem As GuiItem = Nothing,
                              Optional ByRef returnSubGroup As SubGroup = Nothing,
                              Optional ByRef returnGroup As Group = Nothing) As Boolean

        ' The loop variable is the ByRef returnGroup, so on a hit the caller receives the group
        ' that was being searched when the match was found. Groups are searched in collection
        ' order and the first match wins.
        For Each returnGroup In groups
            If HasCLCode(returnGroup, CLCode, returnGuiItem, returnSubGroup) Then
                Return True
            End If
        Next

        ' Falling out of the loop returns the Boolean default, False.
        returnGuiItem = Nothing
        returnSubGroup = Nothing
        returnGroup = Nothing
    End Function

    ''' <summary>
    ''' Checks if the GuiItems collection contains a GuiItem that has already been added to the Group.
    ''' </summary>
    ''' <param name="group"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="returnGuiItem"></param>
    ''' <param name="returnSubGroup"></param>
    ''' <returns>Returns true if found.</returns>
    Public Shared Function HasCLCode(group As Group,
                                     CLCode As Integer,
                                 Optional ByRef returnGuiItem As GuiItem = Nothing,
                                 Optional ByRef returnSubGroup As SubGroup = Nothing) As Boolean

        ' Subgroups are searched before the group's own items. A code present in both places
        ' therefore reports the subgroup hit.
        For Each returnSubGroup In group.SubGroups
            If HasCLCode(returnSubGroup, CLCode, returnGuiItem) Then
                Return True
            End If
        Next

        ' This is cleared before the direct-item search, so a hit among the group's own items
        ' reports no subgroup.
        returnSubGroup = Nothing

        ' A match found here comes from the group's own GuiItems, outside any subgroup.
        For Each returnGuiItem In group.GuiItems
            If returnGuiItem.Parameters.Contains(CLCode) Then
                Return True
            End If
        Next

        ' When nothing is found, returnGuiItem is Nothing and the result is the implicit False.
        returnGuiItem = Nothing

    End Function

    ''' <summary>
    ''' Checks if the GuiItems collection contains a GuiItem that has already been added to the SubGroup.
    ''' </summary>
    ''' <param name="subGroup"></param>
    ''' <param name="CLCode"></param>
    ''' <param name="returnGuiItem"></param>
    ''' <returns>Returns true if found.</returns>
    Public Shared Function HasCLCode(subGroup As SubGroup,
                                     CLCode As Integer,
                                     Optional ByRef returnGuiItem As GuiItem = Nothing) As Boolean

        ' For Each writes straight into the ByRef argument, so on True the caller sees the
        ' matching item.
        For Each returnGuiItem In subGroup.GuiItems
            If returnGuiItem.Parameters.Contains(CLCode) Then
                Return True
            End If
        Next

        ' When nothing is found, the output is Nothing and the function returns its default,
        ' False.
        returnGuiItem = Nothing

    End Function

    ''' <summary>
    ''' Removes all Items from the GuiItems collection except the specified item names.
    ''' </summary>
    ''' <param name="guiItems">The GuiItems collection.</param>
    ''' <param name="keepItemNames">The names of the items to keep.</param>
    Public Shared Sub RemoveAllGuiItemsExcept(guiItems As GuiItems, keepItemNames As IEnumerable(Of String))
        ' ToList takes a snapshot first, so items are removed from guiItems while looping over the
        ' copy, not over the collection being changed. Names compare by ordinal ignore-case rules,
        ' so "Depth" in the keep list keeps an item named "DEPTH". An empty keep list removes
        ' every item.
        guiItems.Cast(Of GuiItem).ToList.ForEach(Sub(item) If Not keepItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item))
    End Sub

    ''' <summary>
    ''' Removes all Items from the GuiItems collection except the specified item names.
    ''' </summary>
    ''' <param name="guiItems">The GuiItems collection.</param>
    ''' <param name="keepItemNames">The names of the items to keep.</param>
    Public Shared Sub RemoveAllGuiItemsExcept(guiItems As GuiItems, ParamArray keepItemNames() As String)
        ' This is the ParamArray form; called with no names, it removes every item.
        guiItems.Cast(Of GuiItem).ToList.ForEach(Sub(item) If Not keepItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item))
    End Sub

    ''' <summary>
    ''' Removes specified Items from the GuiItems collection.
    ''' </summary>
    ''' <param name="guiItems">The GuiItems collection.</param>
    ''' <param name="removeItemNames">The names of the items to remove.</param>
    Public Shared Sub RemoveGuiItems(guiItems As GuiItems, removeItemNames As IEnumerable(Of String))
        ' This is the inverse of RemoveAllGuiItemsExcept, with the same snapshot and
        ' case-insensitive matching. Names with no matching item are ignored, and an empty list
        ' removes nothing.
        guiItems.Cast(Of GuiItem).ToList.ForEach(Sub(item) If removeItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item))
    End Sub

    ''' <summary>
    ''' Removes specified Items from the GuiItems collection.
    ''' </summary>
    ''' <param name="guiItems">The GuiItems collection.</param>
    ''' <param name="removeItemNames">The names of the items to remove.</param>
    Public Shared Sub RemoveGuiItems(guiItems As GuiItems, ParamArray removeItemNames() As String)
        ' This is the ParamArray form; called with no names, it removes nothing.
        guiItems.Cast(Of GuiItem).ToList.ForEach(Sub(item) If removeItemNames.Contains(item.Name, StringComparer.OrdinalIgnoreCase) Then guiItems.Remove(item))
    End Sub

    ''' <summary>
    ''' Allows the ability to change the Real Caption for a custom tabs Real Real2.
    ''' </summary>
    ''' <param name="technology">The ITechnology object.</param>
    ''' <param name="clCode1">The first parameter clCode.</param>
    ''' <param name="clCode2">The second parameter clCode.</param>
    ''' <param name="caption">The new Real Get Type Caption. When setting the Real2 Get parameter to blank, the caption is set to Nothing causing the field to not show.</param>
    Public Shared Sub SetCaptionReal2(technology As ITechnology, clCode1 As Integer, clCode2 As Integer, caption As String)

        ' The technology is indexed by the CL code as a string, so 631 is looked up as "631". The
        ' first code receives the caption. The second code's caption is always set to Nothing,
        ' whatever caption is passed.
        technology(CStr(clCode1)).Caption = caption
        technology(CStr(clCode2)).Caption = Nothing

    End Sub

    ''' <summary>
    ''' Tries to find a GuiItem in the GuiItems collection. Starts at the specified index.
    ''' </summary>
    ''' <param name="guiItems">The guiItems collection.</param>
    ''' <param name="CLCode">The CLCode of the GuiItem to find.</param>
    ''' <param name="returnIndex">The index that returns where the GuiItem was found.</param>
    ''' <param name="returnGuiItem">The found GuiItem.</param>
    ''' <returns>Returns true if a value was found.</returns>
    Public Shared Function TryGetGuiItemIndex(guiItems As GuiItems, CLCode As Integer, ByRef returnIndex As Integer, Optional ByRef returnGuiItem As GuiItem = Nothing) As Boolean
        ' returnIndex is the For counter itself, so on True it holds the zero-based position of
        ' the match. The search begins at 0, and the first match wins.
        With guiItems
            For returnIndex = 0 To .Count - 1
                ' The item is read by the zero-based counter, matching the 0 to Count - 1 range of
                ' the loop.
                returnGuiItem = .Item(returnIndex)

                ' The first match returns at once, so later items with the same code are never
                ' reached.
                If returnGuiItem.Parameters.Contains(CLCode) Then
                    Return True
                End If
            Next
        End With
        ' When nothing is found, the output is Nothing and the Boolean result falls back to False.
        returnGuiItem = Nothing
    End Function

    ''' <summary>
    ''' Tries to find a GuiItem in the GuiItems collection.
    ''' </summary>
    ''' <param name="guiItems">The guiItems collection.</param>
    ''' <param name="CLCode">The CLCode of the GuiItem to find.</param>
    ''' <param name="returnGuiItem">The found GuiItem.</param>
    ''' <returns>Returns true if a value was found.</returns>
    Public Shared Function TryGetGuiItem(guiItems As GuiItems, CLCode As Integer, ByRef returnGuiItem As GuiItem) As Boolean
        ' The first item whose parameters contain the code wins, in collection order.
        For Each returnGuiItem In guiItems
            If returnGuiItem.Parameters.Contains(CLCode) Then
                Return True
            End If
        Next
        ' When nothing is found, the output is Nothing and the Boolean result falls back to False.
        returnGuiItem = Nothing
    End Function

    ''' <summary>
    ''' Try to remove a group based on the name. Returns true if removed or otherwise false.
    ''' </summary>
    ''' <param name="groups">The Groups collection.</param>
    ''' <param name="name">The name of the group to remove.</param>
    ''' <returns>Returns true if removed or otherwise false.</returns>
    ''' <remarks>This is one of the rare times it is ok to use Try Catch from the Microsoft Coding Conventions.</remarks>
    Public Shared Function TryRemoveGroup(groups As Groups, name As String) As Boolean
        ' Any exception from the lookup or the removal turns into a False result instead of
        ' reaching the caller.
        Try
            With groups
                Dim group = .Item(name)
                ' This guards the case where the lookup returns Nothing instead of throwing.
                If group IsNot Nothing Then
                    .Remove(group)
                Else
                    Return False
                End If
            End With

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
