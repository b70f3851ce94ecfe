' Implements an ESPRIT add-in that tags each unsuppressed milling operation with work-coordinate
' data. Each operation's case number, compound X/Y/Z positions, a flag and the add-in version are
' written as CL codes 4032 to 4037 on its technology object. CollectInfo fills a set of parallel
' arrays, one slot per unsuppressed operation in document order. After a document opens, the
' handler runs CollectInfo, keeps a snapshot of the arrays and writes codes for every slot. Before
' each command, count is reset, so the first toolpath output after it reruns CollectInfo and
' rewrites only the slots that differ from the open-time snapshot.
Imports CallaNia.AnnexLibraries
Imports System.Reflection

''' <summary>
''' COM-visible with a fixed GUID and ProgId so ESPRIT can create the add-in by name;
''' ClassInterfaceType.None exposes no generated class interface, only what the base class
''' implements.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
<System.Runtime.InteropServices.Guid("6b8fd799-0740-4638-aa80-2386fe4d870a")> _
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.ProgId("MillingWorkCoordinatesZaldaNo.Connect")> _
Public NotInheritable Class Connect
    Inherits EspritAddIn

    ''' <summary>
    ''' All working state comes from field initializers and event handlers, so the constructor only
    ''' defers to the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Esprit Add-In Properties "

    ''' <summary>
    ''' Declared WithEvents, so assigning this field is what connects the _ConnectionManager_*
    ''' handlers at the end of the class.
    ''' </summary>
    Private WithEvents _ConnectionManager As IConnectionManager

    Protected Overrides ReadOnly Property ConnectionManager() As IConnectionManager
        Get
            ' Created lazily on first read and then reused, so every read returns the same manager
            ' and its event wiring stays in place.
            If _ConnectionManager Is Nothing Then
                _ConnectionManager = New EspritAnnex.ConnectionManager
            End If
            Return _ConnectionManager
        End Get
    End Property

    Public Overrides ReadOnly Property Description() As String
        Get
            Return My.Resources.AddInDescription
        End Get
    End Property

    Public Overrides ReadOnly Property FriendlyName() As String
        Get
            Return My.Resources.AddInFriendlyName
        End Get
    End Property

    Protected Overrides ReadOnly Property LoadBehavior() As Integer
        Get
            ' Returns the always-disconnected load behaviour constant to the base class.
            Return EspritConstants.espAddInLoadBehavior.espAlwaysDisconnected
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Taken from the executing assembly's name, so renaming the assembly changes the
            ' add-in name.
            Return Assembly.GetExecutingAssembly.GetName.Name
        End Get
    End Property

    Public Overrides ReadOnly Property OutputWindowTraceLevel() As Diagnostics.TraceLevel
        Get
            Return My.Settings.OutputWindowTraceLevel
        End Get
    End Property

    Protected Overrides Property PreviousLanguage() As Global.System.Nullable(Of Integer)
        Get
            ' Any exception while reading the setting is turned into a null result rather than
            ' propagated.
            Try
                Return My.Settings.PreviousLanguage
            Catch ex As System.Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal value As Integer?)
            With My.Settings
                ' A null value is ignored and leaves the stored setting unchanged; a real value is
                ' saved to disk at once.
                If value.HasValue Then
                    .PreviousLanguage = value.Value
                    .Save()
                End If
            End With
        End Set
    End Property

    Protected Overrides Property ResourcesCulture() As System.Globalization.CultureInfo
        Get
            Return My.Resources.Culture
        End Get
        Set(ByVal value As System.Globalization.CultureInfo)
            ' Sets the culture used for later My.Resources lookups, such as the friendly name and
            ' description.
            My.Resources.Culture = value
        End Set
    End Property

    ''' <summary>
    ''' Runs during COM registration of the assembly, registering the add-in under the type's fully
    ''' qualified name with its resource strings; the final -1 is passed through as is.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As System.Type)
        AnnexLibraries.AddInRegistrationUtilities.RegisterEspritAddIn( _
            AnnexLibraries.AddInRegistrationUtilities.GetFullyQualifiedName(t), _
            My.Resources.AddInFriendlyName, _
            My.Resources.AddInDescription, _
            -1)
    End Sub

#End Region
    'Overview
    'This AddIn was created to correctly poll, store and read WorkCoordinate information and their respective positional values. The AddIn
    'tracks which WorkCoordinates are commanded by the user, and sets or resets values depending on user input. When a value is changed,
    'all WorkCoordinate values are also reset to reflect updated information. Information is stored at the initial ESPRIT opening stage of
    'and during the processing of toolpaths.

    Private WithEvents EspDoc As Esprit.Document
    ''' <summary>
    ''' Handlers for EspApp events only fire after AddInConnect assigns this field.
    ''' </summary>
    Private WithEvents EspApp As Esprit.Application
    ''' <summary>
    ''' Assigned in BeforeCommandRun, so BeforeClfileOutput is only handled once a command has run
    ''' in the current document.
    ''' </summary>
    Private WithEvents SomeOps As Esprit.Operations
    ''' <summary>
    ''' These arrays run in parallel: index i is the i-th unsuppressed operation in
    ''' Document.Operations order. CollectInfo replaces all of them on each run.
    ''' </summary>
    Private StoreCases As Integer()                 'Stores primary values to determine WorkCoordinate cases when outputting toolpaths
    Private StoreTechnology As EspritTechnology.Technology()      'Stores each individual technology object
    Private StoreOperations As Esprit.Operation()                 'Stores each individual operation object
    ''' <summary>
    ''' CollectInfo appends to this list and StoreStan without clearing them; only BeforeCommandRun
    ''' clears them.
    ''' </summary>
    Private StoreWC As New List(Of Esprit.WorkCoordinate)   'Stores a list of WorkCoordinate commanded by the user
    Private StoreStan As New List(Of Integer)               'Stores a list of generated WorkCoordinate numbers from WorkCoordinate
    Private StoreXpos As Double()                   'Stores offset x-position for WorkCoordinate
    Private StoreYpos As Double()                   'Stores offset y-position for WorkCoordinate
    Private StoreZPos As Double()                   'Stores offset z-position for WorkCoordinate
    Private StoreFlag As Integer()                  'Stores generated WorkCoordinate numbers from WorkCoordinate as consective array
    ''' <summary>
    ''' The AfterOpen_* fields are set once per document open and never updated afterwards, so
    ''' BeforeClfileOutput always compares against open-time values.
    ''' </summary>
    Private AfterOpen_StoreCases As Integer()      'Primary values stored after file is opened
    Private AfterOpen_StoreXpos As Double()        'Stores X-Position after opening file
    Private AfterOpen_StoreYpos As Double()        'Stores Y-Position after opening file
    Private AfterOpen_StoreZPos As Double()        'Stores Z-Position after opening file
    Private AfterOpen_StoreFlag As Integer()       'Stores Flag after opening file
    Private AfterOpen_OperationCount As Integer    'Holds value for the number of operations after file is opened
    ''' <summary>
    ''' Field initializers run in declaration order, so version must be set before it is split and
    ''' joined.
    ''' </summary>
    Private version As String = [Assembly].GetExecutingAssembly.GetName.Version.ToString
    Private version_num As String() = version.Split(".")
    Private version_conc As Integer = version_num(0) & version_num(1) & version_num(2) & version_num(3) '4 digit Semantic Version for ESPRIT
    ''' <summary>
    ''' CollectInfo adds to this value without clearing it, so callers must set it to 0 first or the
    ''' arrays and loops become too large.
    ''' </summary>
    Private UnsuppressedOps As Integer = 0          'States initial value for total number of unsuppressed Esprit operations
    ''' <summary>
    ''' Serves as the loop index in AfterDocumentOpen and counts BeforeClfileOutput calls; a value
    ''' of 0 means the next toolpath output recomputes everything.
    ''' </summary>
    Private count As Integer = 0                    'Operation count used to determine the current operation being analyzed

    ''' <summary>
    ''' Makes one pass to size the arrays and pick the reference work coordinates, then a pass over
    ''' the operations that fills one slot per unsuppressed operation. The slot gets a case from
    ''' comparing its plane with a captured reference plane, compound positions and a flag. The
    ''' results are copied into the Store* fields only at the end.
    ''' </summary>
    Public Sub CollectInfo() 'Collection subroutine used to poll WC information from ESPRIT

        ' isOK becomes True once a reference work plane has been captured in OpWorkPlane; later
        ' 682 operations are compared against it.
        Const OK As Boolean = True
        Dim isOK As Boolean = False
        Dim additional As Integer
        ' Declared Integer, so False converts to 0.
        Dim standard As Integer = False
        ' Starts True and becomes False once a 682 operation matches a stored work coordinate; it
        ' is never set back to True within a call.
        Dim First As Boolean = True
        Dim OpWorkPlane As Esprit.ESPPLANE
        Dim Cases As Integer()
        Dim Technology As EspritTechnology.Technology()
        Dim cuts As Integer = 0
        Dim WorkCoordinates As Esprit.WorkCoordinate
        Dim Base_StoreXpos As Double()
        Dim Move_Xandy As Double = 0
        Dim Base_Move_Xandy As Double = 0
        Dim Base_StoreYpos As Double()
        Dim Move_XandZ As Double = 0
        Dim Base_Move_XandZ As Double = 0
        Dim Base_StoreZPos As Double()
        Dim Base_Move_YandZ As Double = 0
        Dim z_aa As Double = 0
        Dim OrigionalXOffset As Double = 0
        Dim OrigionalYOffset As Double = 0
        Dim OrigionalZOffset As Double = 0
        Dim NewXOffset As Double = 0
        Dim NewYOffset As Double = 0
        Dim NewZOffset As Double = 0
        Dim std_Flag As Integer()
        Dim MillingWorkCoordinate As Integer = 0

        ' Suppressed operations get no slot, so only unsuppressed ones are counted into the shared
        ' field.
        For Each op As Esprit.Operation In Document.Operations 'Collect total number of unsuppressed operations
            If op.Suppress = OK Then
            Else
                UnsuppressedOps = UnsuppressedOps + 1
            End If
        Next op

        ' With zero unsuppressed operations the upper bound is -1, giving empty arrays. Slots the
        ' loop does not write keep the default 0 or Nothing.
        ReDim Cases(UnsuppressedOps - 1)
        ReDim Technology(UnsuppressedOps - 1)
        ReDim Base_StoreXpos(UnsuppressedOps - 1)
        ReDim Base_StoreYpos(UnsuppressedOps - 1)
        ReDim Base_StoreZPos(UnsuppressedOps - 1)
        ReDim std_Flag(UnsuppressedOps - 1)
        ' And binds tighter than Or, so a coordinate is kept when standard is 0 with additional at
        ' least 1, or standard is 54 to 59 with additional 0. For example 0/3 and 55/0 are kept,
        ' while 54/1 is not.
        For Each wc As Esprit.WorkCoordinate In Document.WorkCoordinates
            If wc.NumberStandard = 0 And wc.NumberAdditional >= 1 Or
                (wc.NumberStandard >= 54 And wc.NumberStandard <= 59) And wc.NumberAdditional = 0 Then
                StoreWC.Add(wc)
                StoreStan.Add(wc.NumberStandard)
            Else
                'Do Nothing
            End If
        Next wc
#Region "Loop through Program"
        ' cuts is the slot index; it advances only for unsuppressed operations, which keeps it
        ' aligned with the arrays sized above.
        For Each o As Esprit.Operation In Document.Operations

            WorkCoordinates = o.WorkCoordinate
            'Error checking rotation matrix: G68, WC's that end in numbers other than 681/682, these lines are placed here to check for all possibilities of a rotation to create a new family of cases
            If WorkCoordinates.NumberAdditional = 682 Then
                With WorkCoordinates.WorkPlane
                    If Math.Round(.Ux, 3) <> 0 AndAlso (Math.Round(WorkCoordinates.WorkPlane.Uy, 3) <> 0 Or Math.Round(WorkCoordinates.WorkPlane.Uz, 3) <> 0) Then
                    ElseIf Math.Round(WorkCoordinates.WorkPlane.Uy, 3) <> 0 AndAlso Math.Round(WorkCoordinates.WorkPlane.Uz, 3) <> 0 Then
                    ElseIf Math.Round(WorkCoordinates.WorkPlane.Vx, 3) <> 0 AndAlso (Math.Round(WorkCoordinates.WorkPlane.Vy, 3) <> 0 Or Math.Round(WorkCoordinates.WorkPlane.Vz, 3) <> 0) Then
                    ElseIf Math.Round(WorkCoordinates.WorkPlane.Vy, 3) <> 0 AndAlso Math.Round(WorkCoordinates.WorkPlane.Vz, 3) <> 0 Then
                    ElseIf Math.Round(WorkCoordinates.WorkPlane.Wx, 3) <> 0 AndAlso (Math.Round(WorkCoordinates.WorkPlane.Wy, 3) <> 0 Or Math.Round(WorkCoordinates.WorkPlane.Wz, 3) <> 0) Then
                    ElseIf Math.Round(WorkCoordinates.WorkPlane.Wy, 3) <> 0 AndAlso Math.Round(WorkCoordinates.WorkPlane.Wz, 3) <> 0 Then
                    Else
                        ' Axis-aligned 682 planes continue to the offset computation like any
                        ' other 682 or 9681 coordinate.
                        GoTo NoTransform
                    End If
                End With
                ' cuts is not advanced here. It only advances in the case branches below, so this
                ' flag lands in the same slot the case is written to; a suppressed operation has none.
                If o.Suppress <> OK Then std_Flag(cuts) = 0
                ' Tilted planes skip the position computation, so their position slots stay 0 and
                ' their flag is 0.
                GoTo SetAdditional
            End If
NoTransform:

            ' Only unsuppressed 682 and 9681 coordinates get positions; any other unsuppressed
            ' operation gets flag 0 in the Else branch below.
            If o.Suppress <> OK And (WorkCoordinates.NumberAdditional = 682 Or WorkCoordinates.NumberAdditional = 9681) Then
                ' Strips a 541000 base, e.g. 541003 gives 3 and 57 stays 57, so the number can be
                ' matched against stored standard or additional numbers.
                If WorkCoordinates.NumberStandard >= 541000 Then
                    MillingWorkCoordinate = WorkCoordinates.NumberStandard - 541000
                Else
                    MillingWorkCoordinate = WorkCoordinates.NumberStandard
                End If

                ' Every stored coordinate that matches rewrites this slot, so the last match in
                ' StoreWC order wins. With no match the slot keeps flag 0 and zero positions.
                For Each item As Esprit.WorkCoordinate In StoreWC
                    If MillingWorkCoordinate = item.NumberStandard Or MillingWorkCoordinate = item.NumberAdditional Then
                        ' Because And binds first, this holds for any 682 coordinate, or for
                        ' standard above 541000 with additional 682 or 9681.
                        If WorkCoordinates.NumberAdditional = 682 Or WorkCoordinates.NumberStandard > 541000 And (WorkCoordinates.NumberAdditional = 682 Or WorkCoordinates.NumberAdditional = 9681) Then
                            ' Maps the stored coordinate's offsets onto machine axes by its
                            ' plane's vectors. The first non-zero component of U picks which axis
                            ' receives XOffset and plane X, and its sign picks the sign. For
                            ' example Uy = -1 sets OrigionalYOffset = -XOffset. V and W below do
                            ' the same for YOffset and ZOffset.
                            With item.WorkPlane
                                If Math.Round(.Ux, 3) <> 0 Then
                                    If Math.Round(.Ux, 3) > 0 Then
                                        OrigionalXOffset = item.XOffset
                                        NewXOffset = item.WorkPlane.X
                                    Else
                                        OrigionalXOffset = -item.XOffset
                                        NewXOffset = -item.WorkPlane.X
                                    End If
                                ElseIf Math.Round(.Uy, 3) <> 0 Then
                                    If Math.Round(.Uy, 3) > 0 Then
                                        OrigionalYOffset = item.XOffset
                                        NewYOffset = item.WorkPlane.X
                                    Else
                                        OrigionalYOffset = -item.XOffset
                                        NewYOffset = -item.WorkPlane.X
                                    End If
                                ElseIf Math.Round(.Uz, 3) <> 0 Then
                                    If Math.Round(.Uz, 3) > 0 Then
                                        OrigionalZOffset = item.XOffset
                                        NewZOffset = item.WorkPlane.X
                                    Else
                                        OrigionalZOffset = -item.XOffset
                                        NewZOffset = -item.WorkPlane.X
                                    End If
                                End If

                                ' The V vector routes the stored Y offset and plane Y to whichever
                                ' machine axis it points along.
                                If Math.Round(.Vx, 3) <> 0 Then
                                    If Math.Round(.Vx, 3) > 0 Then
                                        OrigionalXOffset = item.YOffset
                                        NewXOffset = item.WorkPlane.Y
                                    Else
                                        OrigionalXOffset = -item.YOffset
                                        NewXOffset = -item.WorkPlane.Y
                                    End If
                                ElseIf Math.Round(.Vy, 3) <> 0 Then
                                    If Math.Round(.Vy, 3) > 0 Then
                                        OrigionalYOffset = item.YOffset
                                        NewYOffset = item.WorkPlane.Y
                                    Else
                                        OrigionalYOffset = -item.YOffset
                                        NewYOffset = -item.WorkPlane.Y
                                    End If
                                ElseIf Math.Round(.Vz, 3) <> 0 Then
                                    If Math.Round(.Vz, 3) > 0 Then
                                        OrigionalZOffset = item.YOffset

                                        NewZOffset = item.WorkPlane.Y
                                    Else
                                        OrigionalZOffset = -item.YOffset
                                        NewZOffset = -item.WorkPlane.Y
                                    End If
                                End If

                                ' The W vector routes the stored Z offset and plane Z the same
                                ' way.
                                If Math.Round(.Wx, 3) <> 0 Then
                                    If Math.Round(.Wx, 3) > 0 Then
                                        OrigionalXOffset = item.ZOffset
                                        NewXOffset = item.WorkPlane.Z
                                    Else
                                        OrigionalXOffset = -item.ZOffset
                                        NewXOffset = -item.WorkPlane.Z
                                    End If
                                ElseIf Math.Round(.Wy, 3) <> 0 Then
                                    If Math.Round(.Wy, 3) > 0 Then
                                        OrigionalYOffset = item.ZOffset
                                        NewYOffset = item.WorkPlane.Z
                                    Else
                                        OrigionalYOffset = -item.ZOffset
                                        NewYOffset = -item.WorkPlane.Z
                                    End If
                                ElseIf Math.Round(.Wz, 3) <> 0 Then
                                    If Math.Round(.Wz, 3) > 0 Then
                                        OrigionalZOffset = item.ZOffset
                                        NewZOffset = item.WorkPlane.Z
                                    Else
                                        OrigionalZOffset = -item.ZOffset
                                        NewZOffset = -item.WorkPlane.Z
                                    End If
                                End If
                            End With
                        End If

                        ' For 9681 below the 541000 range, the operation's own offsets are also
                        ' mapped through its plane before being combined with the stored
                        ' coordinate.
                        If WorkCoordinates.NumberAdditional = 9681 And WorkCoordinates.NumberStandard < 541000 Then
                            'Take standard and additional WC information and attach to existing information to create a compound coordinate

                            With WorkCoordinates.WorkPlane
                                ' Move_Xandy/Base_Move_Xandy hold the machine-X terms,
                                ' Move_XandZ/Base_Move_XandZ the Y terms, and z_aa/Base_Move_YandZ
                                ' the Z terms, as the sums further down show.
                                If Math.Round(.Ux, 3) <> 0 Then
                                    If Math.Round(.Ux, 3) > 0 Then
                                        Move_Xandy = WorkCoordinates.XOffset
                                        Base_Move_Xandy = WorkCoordinates.WorkPlane.X
                                    Else
                                        Move_Xandy = -WorkCoordinates.XOffset
                                        Base_Move_Xandy = -WorkCoordinates.WorkPlane.X
                                    End If
                                ElseIf Math.Round(.Uy, 3) <> 0 Then
                                    If Math.Round(.Uy, 3) > 0 Then
                                        Move_XandZ = WorkCoordinates.XOffset
                                        Base_Move_XandZ = WorkCoordinates.WorkPlane.X
                                    Else
                                        Move_XandZ = -WorkCoordinates.XOffset
                                        Base_Move_XandZ = -WorkCoordinates.WorkPlane.X
                                    End If
                                ElseIf Math.Round(.Uz, 3) <> 0 Then
                                    If Math.Round(.Uz, 3) > 0 Then
                                        z_aa = WorkCoordinates.XOffset
                                        Base_Move_YandZ = WorkCoordinates.WorkPlane.X
                                    Else
                                        z_aa = -WorkCoordinates.XOffset
                                        Base_Move_YandZ = -WorkCoordinates.WorkPlane.X
                                    End If
                                End If

                                ' Repeats the stored-coordinate mapping for U; when the branch
                                ' above also ran, it gives the same values.
                                With item.WorkPlane
                                    If Math.Round(.Ux, 3) <> 0 Then
                                        If Math.Round(.Ux, 3) > 0 Then
                                            OrigionalXOffset = item.XOffset
                                            NewXOffset = item.WorkPlane.X
                                        Else
                                            OrigionalXOffset = -item.XOffset
                                            NewXOffset = -item.WorkPlane.X
                                        End If
                                    ElseIf Math.Round(.Uy, 3) <> 0 Then
                                        If Math.Round(.Uy, 3) > 0 Then
                                            OrigionalYOffset = item.XOffset
                                            NewYOffset = item.WorkPlane.X
                                        Else
                                            OrigionalYOffset = -item.XOffset
                                            NewYOffset = -item.WorkPlane.X
                                        End If
                                    ElseIf Math.Round(.Uz, 3) <> 0 Then
                                        If Math.Round(.Uz, 3) > 0 Then
                                            OrigionalZOffset = item.XOffset
                                            NewZOffset = item.WorkPlane.X
                                        Else
                                            OrigionalZOffset = -item.XOffset
                                            NewZOffset = -item.WorkPlane.X
                                        End If
                                    End If
                                End With


                                ' The operation plane's V vector decides which machine axis
                                ' receives its Y offset and plane Y.
                                If Math.Round(.Vx, 3) <> 0 Then
                                    If Math.Round(.Vx, 3) > 0 Then
                                        Move_Xandy = WorkCoordinates.YOffset
                                        Base_Move_Xandy = WorkCoordinates.WorkPlane.Y
                                    Else
                                        Move_Xandy = -WorkCoordinates.YOffset
                                        Base_Move_Xandy = -WorkCoordinates.WorkPlane.Y
                                    End If
                                ElseIf Math.Round(.Vy, 3) <> 0 Then
                                    If Math.Round(.Vy, 3) > 0 Then
                                        Move_XandZ = WorkCoordinates.YOffset
                                        Base_Move_XandZ = WorkCoordinates.WorkPlane.Y
                                    Else
                                        Move_XandZ = -WorkCoordinates.YOffset
                                        Base_Move_XandZ = -WorkCoordinates.WorkPlane.Y
                                    End If
                                ElseIf Math.Round(.Vz, 3) <> 0 Then
                                    If Math.Round(.Vz, 3) > 0 Then
                                        z_aa = WorkCoordinates.YOffset
                                        Base_Move_YandZ = WorkCoordinates.WorkPlane.Y
                                    Else
                                        z_aa = -WorkCoordinates.YOffset
                                        Base_Move_YandZ = -WorkCoordinates.WorkPlane.Y
                                    End If
                                End If

                                With item.WorkPlane
                                    If Math.Round(.Vx, 3) <> 0 Then
                                        If Math.Round(.Vx, 3) > 0 Then
                                            OrigionalXOffset = item.YOffset
                                            NewXOffset = item.WorkPlane.Y
                                        Else
                                            OrigionalXOffset = -item.YOffset
                                            NewXOffset = -item.WorkPlane.Y
                                        End If
                                    ElseIf Math.Round(.Vy, 3) <> 0 Then
                                        If Math.Round(.Vy, 3) > 0 Then
                                            OrigionalYOffset = item.YOffset
                                            NewYOffset = item.WorkPlane.Y
                                        Else
                                            OrigionalYOffset = -item.YOffset
                                            NewYOffset = -item.WorkPlane.Y
                                        End If
                                    ElseIf Math.Round(.Vz, 3) <> 0 Then
                                        If Math.Round(.Vz, 3) > 0 Then
                                            OrigionalZOffset = item.YOffset
                                            NewZOffset = item.WorkPlane.Y
                                        Else
                                            OrigionalZOffset = -item.YOffset
                                            NewZOffset = -item.WorkPlane.Y
                                        End If
                                    End If
                                End With

                                ' The operation plane's W vector decides which machine axis
                                ' receives its Z offset and plane Z.
                                If Math.Round(.Wx, 3) <> 0 Then
                                    If Math.Round(.Wx, 3) > 0 Then
                                        Move_Xandy = WorkCoordinates.ZOffset
                                        Base_Move_Xandy = WorkCoordinates.WorkPlane.Z
                                    Else
                                        Move_Xandy = -WorkCoordinates.ZOffset
                                        Base_Move_Xandy = -WorkCoordinates.WorkPlane.Z
                                    End If
                                ElseIf Math.Round(.Wy, 3) <> 0 Then
                                    If Math.Round(.Wy, 3) > 0 Then
                                        Move_XandZ = WorkCoordinates.ZOffset
                                        Base_Move_XandZ = WorkCoordinates.WorkPlane.Z
                                    Else
                                        Move_XandZ = -WorkCoordinates.ZOffset
                                        Base_Move_XandZ = -WorkCoordinates.WorkPlane.Z
                                    End If
                                ElseIf Math.Round(.Wz, 3) <> 0 Then
                                    If Math.Round(.Wz, 3) > 0 Then
                                        z_aa = WorkCoordinates.ZOffset
                                        Base_Move_YandZ = WorkCoordinates.WorkPlane.Z
                                    Else
                                        z_aa = -WorkCoordinates.ZOffset
                                        Base_Move_YandZ = -WorkCoordinates.WorkPlane.Z
                                    End If
                                End If

                                With item.WorkPlane
                                    If Math.Round(.Wx, 3) <> 0 Then
                                        If Math.Round(.Wx, 3) > 0 Then
                                            OrigionalXOffset = item.ZOffset
                                            NewXOffset = item.WorkPlane.Z
                                        Else
                                            OrigionalXOffset = -item.ZOffset
                                            NewXOffset = -item.WorkPlane.Z
                                        End If
                                    ElseIf Math.Round(.Wy, 3) <> 0 Then
                                        If Math.Round(.Wy, 3) > 0 Then
                                            OrigionalYOffset = item.ZOffset
                                            NewYOffset = item.WorkPlane.Z
                                        Else
                                            OrigionalYOffset = -item.ZOffset
                                            NewYOffset = -item.WorkPlane.Z
                                        End If
                                    ElseIf Math.Round(.Wz, 3) <> 0 Then
                                        If Math.Round(.Wz, 3) > 0 Then
                                            OrigionalZOffset = item.ZOffset
                                            NewZOffset = item.WorkPlane.Z
                                        Else
                                            OrigionalZOffset = -item.ZOffset
                                            NewZOffset = -item.WorkPlane.Z
                                        End If
                                    End If
                                End With
                            End With

                        Else
                            ' In every other case the operation's offsets and plane origin are
                            ' used unrotated, as X, Y and Z.
                            Move_Xandy = WorkCoordinates.XOffset
                            Base_Move_Xandy = WorkCoordinates.WorkPlane.X
                            Move_XandZ = WorkCoordinates.YOffset
                            Base_Move_XandZ = WorkCoordinates.WorkPlane.Y
                            z_aa = WorkCoordinates.ZOffset
                            Base_Move_YandZ = WorkCoordinates.WorkPlane.Z
                        End If

                        ' Position = operation offset + operation origin - (stored offset + stored
                        ' origin), per axis. For example operation XOffset 10 and X 5, stored
                        ' XOffset 2 and X 1 with Ux = 1, give 15 - 3 = 12. These locals are
                        ' declared once per call, so an axis not assigned here keeps an earlier
                        ' operation's value.
                        Base_StoreXpos(cuts) = Move_Xandy + Base_Move_Xandy - (OrigionalXOffset + NewXOffset)
                        Base_StoreYpos(cuts) = Move_XandZ + Base_Move_XandZ - (OrigionalYOffset + NewYOffset)
                        Base_StoreZPos(cuts) = z_aa + Base_Move_YandZ - (OrigionalZOffset + NewZOffset)
                        ' Flag 1 marks this slot's X, Y and Z as values to use.
                        std_Flag(cuts) = 1

                    Else
                        'Continue
                    End If
                Next item
            Else
                ' Suppressed operations take no slot, so nothing is written.
                If o.Suppress = OK Then
                Else
                    std_Flag(cuts) = 0
                End If
            End If
SetAdditional:

            additional = WorkCoordinates.NumberAdditional
            standard = WorkCoordinates.NumberStandard

            ' Clearing First sends later 682 operations past the G69 branch into reference-plane
            ' capture. This happens when the operation's standard number is stored, or when any
            ' stored coordinate has standard 54.
            If WorkCoordinates.NumberAdditional = 682 AndAlso StoreWC.Count > 0 AndAlso
                StoreStan.Contains(WorkCoordinates.NumberStandard) Then
                First = False
            ElseIf WorkCoordinates.NumberAdditional = 682 AndAlso StoreWC.Count > 0 AndAlso
                StoreStan.Contains(54) Then
                First = False
            End If

            ' A reference plane already exists, so this plane is compared with it.
            If additional = 682 And o.Suppress <> OK And isOK = OK Then

                'Set active matrix of the current iteration
                With WorkCoordinates.WorkPlane
                    ' And binds before Or in these tests. Case 2: some vector component differs
                    ' and the origin moved. Case 1: at least one whole axis vector matches and the
                    ' origin moved. Case 0: at least one axis vector matches and the origin is
                    ' unchanged.
                    If (.Ux <> OpWorkPlane.Ux Or
                        .Uy <> OpWorkPlane.Uy Or
                        .Uz <> OpWorkPlane.Uz Or
                        .Vx <> OpWorkPlane.Vx Or
                        .Vy <> OpWorkPlane.Vy Or
                        .Vz <> OpWorkPlane.Vz Or
                        .Wx <> OpWorkPlane.Wx Or
                        .Wy <> OpWorkPlane.Wy Or
                        .Wz <> OpWorkPlane.Wz) And
                        (.X <> OpWorkPlane.X Or
                        .Y <> OpWorkPlane.Y Or
                        .Z <> OpWorkPlane.Z) Then
                        'GOOD, G68, other numbers
                        'complicated (Parent operation, no rotation, use of G53 and G54) XYZ do not equal at the beginning of the rotation
                        Cases(cuts) = 2
                        'Store the technology object
                        Technology(cuts) = o.Technology
                    ElseIf (.Ux = OpWorkPlane.Ux And
                        .Uy = OpWorkPlane.Uy And
                        .Uz = OpWorkPlane.Uz Or
                        .Vx = OpWorkPlane.Vx And
                        .Vy = OpWorkPlane.Vy And
                        .Vz = OpWorkPlane.Vz Or
                        .Wx = OpWorkPlane.Wx And
                        .Wy = OpWorkPlane.Wy And
                        .Wz = OpWorkPlane.Wz) And
                        (.X <> OpWorkPlane.X Or
                        .Y <> OpWorkPlane.Y Or
                        .Z <> OpWorkPlane.Z) Then
                        'SORTA GOOD, G68, other numbers
                        Cases(cuts) = 1
                        'Store the technology object
                        Technology(cuts) = o.Technology
                    ElseIf (.Ux = OpWorkPlane.Ux And
                    .Uy = OpWorkPlane.Uy And
                    .Uz = OpWorkPlane.Uz Or
                    .Vx = OpWorkPlane.Vx And
                    .Vy = OpWorkPlane.Vy And
                    .Vz = OpWorkPlane.Vz Or
                    .Wx = OpWorkPlane.Wx And
                    .Wy = OpWorkPlane.Wy And
                    .Wz = OpWorkPlane.Wz) And
                    (.X = OpWorkPlane.X And
                    .Y = OpWorkPlane.Y And
                    .Z = OpWorkPlane.Z) Then
                        ' This is also the value when none of the tests match, since the slot
                        ' defaults to 0.
                        Cases(cuts) = 0
                        'Store the technology object
                        Technology(cuts) = o.Technology
                    End If
                End With
                ' Every axis differing at the same origin matches neither case: it stays case 0,
                ' and its technology is stored all the same.
                Technology(cuts) = o.Technology
                ' isOK stays True, so every later 682 operation in this call is compared with the
                ' same reference plane.
                cuts = cuts + 1

#Region "G69 case"
            ElseIf additional = 682 AndAlso o.Suppress <> OK AndAlso First <> False AndAlso isOK = False Then

                ' Reached while First is True, meaning no stored coordinate matched; the plane is
                ' judged on its own against the identity orientation.
                OpWorkPlane = WorkCoordinates.WorkPlane

                'Determine if WorkPlane identifies as Explicit WCS, Applied Machining Rotation Matrix, or Implied Machining Rotation Matrix
                If OpWorkPlane.Ux = 1 Then
                    ' Only U = (1, ·, ·), Vy = 1 and Wz = 1 gives case 1; any other orientation
                    ' gives case 2.
                    Select Case OpWorkPlane.Vy
                        Case 1 'Due to the nature of the G69 case, only Case 1 (Implied Machining Normal) occurs 
                            If OpWorkPlane.Wz = 1 Then '---> Case 1
                                Cases(cuts) = 1
                            Else
                                Cases(cuts) = 2
                            End If
                        Case Else 'All Other Cases default to 2
                            Cases(cuts) = 2
                    End Select
                Else 'All Other Cases default to 2
                    Cases(cuts) = 2
                End If
                'Store the technology object
                Technology(cuts) = o.Technology
                cuts = cuts + 1
                isOK = False
                ' The plane is discarded and isOK stays False, so each such operation is
                ' classified independently.
                OpWorkPlane = Nothing
            ElseIf additional = 682 And o.Suppress <> OK And isOK = False Then
                ' Captures this plane as the reference for later 682 operations; the first one
                ' itself is case 0.
                OpWorkPlane = WorkCoordinates.WorkPlane

                Cases(cuts) = 0
                'Store the technology object
                Technology(cuts) = o.Technology
                isOK = OK
                cuts = cuts + 1
#End Region
            ElseIf o.Suppress <> OK Then
                ' Unsuppressed operations without 682 still take a slot with case 0, keeping the
                ' arrays aligned.
                Cases(cuts) = 0
                'Store the technology object
                Technology(cuts) = o.Technology
                cuts = cuts + 1
            Else
                'Continue
            End If
        Next
#End Region

        ' Only now are the shared fields replaced, so readers see either the old or the new arrays
        ' from a full pass.
        StoreCases = Cases
        StoreTechnology = Technology

        StoreXpos = Base_StoreXpos
        StoreYpos = Base_StoreYpos

        StoreZPos = Base_StoreZPos
        StoreFlag = std_Flag

    End Sub
    ''' <summary>
    ''' Relies on UnsuppressedOps and count being 0 on entry, which the field initializers and
    ''' DocumentClosed provide. CollectInfo adds to the former, and the loop below starts from the
    ''' latter.
    ''' </summary>
    Private Sub EspApp_AfterDocumentOpen(ByVal FileName As String) Handles EspApp.AfterDocumentOpen
        'After Document Open
        CollectInfo()
        ' Snapshot used by BeforeClfileOutput to detect what changed after opening.
        AfterOpen_OperationCount = UnsuppressedOps
        AfterOpen_StoreCases = StoreCases
        AfterOpen_StoreXpos = StoreXpos
        AfterOpen_StoreYpos = StoreYpos
        AfterOpen_StoreZPos = StoreZPos
        AfterOpen_StoreFlag = StoreFlag

        ' Writes the codes for every slot; count ends equal to UnsuppressedOps, so toolpath output
        ' does not recompute until BeforeCommandRun or DocumentClosed sets count to 0.
        While count < UnsuppressedOps
            Dim Position As Integer = StoreCases(count)
            ' Each slot gets CL codes 4032 to 4037 on its technology object: case, X, Y, Z, flag
            ' and version, in that order.
            Dim CasesOpdata As EspritTechnology.Parameter = StoreTechnology(count).AddClCode(4032, EspritConstants.espTechnologyCodeType.espSuppOperation, "ConsecutiveTilted")
            CasesOpdata.Value = Position
            Dim XPos As Double = StoreXpos(count)
            Dim XPosOpdata As EspritTechnology.Parameter = StoreTechnology(count).AddClCode(4033, EspritConstants.espTechnologyCodeType.espSuppOperation, "CompoundWC XPos")
            XPosOpdata.Value = XPos
            Dim YPos As Double = StoreYpos(count)
            Dim YPosOpdata As EspritTechnology.Parameter = StoreTechnology(count).AddClCode(4034, EspritConstants.espTechnologyCodeType.espSuppOperation, "CompoundWC YPos")
            YPosOpdata.Value = YPos
            Dim ZPos As Double = StoreZPos(count)
            Dim ZPosOpdata As EspritTechnology.Parameter = StoreTechnology(count).AddClCode(4035, EspritConstants.espTechnologyCodeType.espSuppOperation, "CompoundWC ZPos")
            ZPosOpdata.Value = ZPos
            Dim flag As Integer = StoreFlag(count)
            Dim FlagOpdata As EspritTechnology.Parameter = StoreTechnology(count).AddClCode(4036, EspritConstants.espTechnologyCodeType.espSuppOperation, "Flag to use X,Y,Z Coordinate Values")
            FlagOpdata.Value = flag
            Dim versionOpdata As EspritTechnology.Parameter = StoreTechnology(count).AddClCode(4037, EspritConstants.espTechnologyCodeType.espSuppOperation, "MillingWorkCoordinates Version")
            ' The joined version number from the field initializers.
            versionOpdata.Value = version_conc
            count = count + 1
        End While
    End Sub
    ''' <summary>
    ''' Fires for each operation as its CL data is output, but only the first call after count is
    ''' reset does any work.
    ''' </summary>
    Private Sub Operations_BeforeClfileOutput(ByVal Operation As Object) Handles SomeOps.BeforeClfileOutput 'Sub AFTER FILE IS OPENED BEFORE WC PROCESSING OF TOOLPATH FILE
        'Before clfile is output
        Dim mov As Integer = 0
        ' count is 0 only on the first output after BeforeCommandRun or DocumentClosed; each call
        ' raises it, so later operations in the same output skip this block.
        If count = 0 Then
            ' Without this reset, CollectInfo would add to the open-time total and size the arrays
            ' too large.
            UnsuppressedOps = 0  'NEED This to account for suppressed and commented operations that can affect value of UnsupperessedOps.
            CollectInfo()
            While mov < UnsuppressedOps
                ' OrElse short-circuits. If the operation count changed, every slot is rewritten
                ' without indexing the snapshot, which may be shorter or Nothing when no document
                ' was opened. With an equal count, only slots whose case, position or flag differ
                ' are rewritten.
                If UnsuppressedOps <> AfterOpen_OperationCount OrElse AfterOpen_StoreCases(mov) <> StoreCases(mov) OrElse
                   AfterOpen_StoreXpos(mov) <> StoreXpos(mov) OrElse AfterOpen_StoreYpos(mov) <> StoreYpos(mov) OrElse
                   AfterOpen_StoreZPos(mov) <> StoreZPos(mov) OrElse AfterOpen_StoreFlag(mov) <> StoreFlag(mov) Then 'Trace filename change and Operation count change between commands
                    Dim Position As Integer = StoreCases(mov)
                    Dim CasesOpdata As EspritTechnology.Parameter = StoreTechnology(mov).AddClCode(4032, EspritConstants.espTechnologyCodeType.espSuppOperation, "ConsecutiveTilted")
                    CasesOpdata.Value = Position
                    Dim XPos As Double = StoreXpos(mov)
                    Dim XPosOpdata As EspritTechnology.Parameter = StoreTechnology(mov).AddClCode(4033, EspritConstants.espTechnologyCodeType.espSuppOperation, "CompoundWC XPos")
                    XPosOpdata.Value = XPos
                    Dim YPos As Double = StoreYpos(mov)
                    Dim YPosOpdata As EspritTechnology.Parameter = StoreTechnology(mov).AddClCode(4034, EspritConstants.espTechnologyCodeType.espSuppOperation, "CompoundWC YPos")
                    YPosOpdata.Value = YPos
                    Dim ZPos As Double = StoreZPos(mov)
                    Dim ZPosOpdata As EspritTechnology.Parameter = StoreTechnology(mov).AddClCode(4035, EspritConstants.espTechnologyCodeType.espSuppOperation, "CompoundWC ZPos")
                    ZPosOpdata.Value = ZPos
                    Dim flag As Integer = StoreFlag(mov)
                    Dim FlagOpdata As EspritTechnology.Parameter = StoreTechnology(mov).AddClCode(4036, EspritConstants.espTechnologyCodeType.espSuppOperation, "Flag to use X,Y,Z Coordinate Values")
                    FlagOpdata.Value = flag
                    Dim versionOpdata As EspritTechnology.Parameter = StoreTechnology(mov).AddClCode(4037, EspritConstants.espTechnologyCodeType.espSuppOperation, "MillingWorkCoordinates Version")
                    versionOpdata.Value = version_conc
                End If
                mov = mov + 1
            End While
        Else

        End If
        ' Counts calls so the recompute above runs once per output run.
        count = count + 1
    End Sub
    ''' <summary>
    ''' Runs before every ESPRIT command to pick up the current document.
    ''' </summary>
    Private Sub EspApp_BeforeCommandRun(ByVal nCmdId As Long, ByVal nAuxId As Long, ByRef bOverride As Boolean) Handles EspApp.BeforeCommandRun
        EspDoc = EspApp.Document 'Changes document if new document is created
        ' Reassigning the WithEvents field moves the BeforeClfileOutput handler to this document's
        ' operations.
        SomeOps = EspDoc.Operations
        ' Empties the reference lists so the next CollectInfo rebuilds them, and sets count to 0
        ' so the next toolpath output recomputes.
        StoreWC.Clear()
        StoreStan.Clear()
        count = 0
    End Sub
    ''' <summary>
    ''' Assigning the WithEvents EspApp field from the base class's Application is what enables the
    ''' document-open and command handlers; the parameter is not used.
    ''' </summary>
    Private Sub _ConnectionManager_AddInConnect(ByVal espritApplication As Esprit.Application) Handles _ConnectionManager.AddInConnect
        'Setting of variable names
        EspApp = Application
    End Sub
    Private Sub _ConnectionManager_AddInDisconnect() Handles _ConnectionManager.AddInDisconnect
    End Sub
    ''' <summary>
    ''' Also sets UnsuppressedOps to 0, which the next AfterDocumentOpen needs because it calls
    ''' CollectInfo without resetting it.
    ''' </summary>
    Private Sub _ConnectionManager_DocumentClosed(ByVal espritIsShuttingDown As Boolean) Handles _ConnectionManager.DocumentClosed
        'Resets count on document closing.  This is used to reduplicate the AfterDocumentOpen conditions.
        count = 0
        UnsuppressedOps = 0
    End Sub
    ''' <summary>
    ''' Returns early for a null file name; otherwise it also does nothing.
    ''' </summary>
    Private Sub _ConnectionManager_DocumentInitialize(ByVal espritDocument As Esprit.Document, ByVal fileName As String) Handles _ConnectionManager.DocumentInitialize
        If fileName Is Nothing Then
            Return
        End If
    End Sub
    Private Sub _ConnectionManager_EspritApplicationShutdown() Handles _ConnectionManager.EspritApplicationShutdown
    End Sub
End Class
