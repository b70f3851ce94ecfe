' Snapshots an Esprit window's caption, size, position, visibility, window state and view settings
' into data-contract fields so the state can be serialized, then applied again later. AssignFrom
' fills the fields from a live window, either directly or through the constructor that takes one.
' CopyTo writes the stored caption, geometry, view scale and mode, visibility and window state
' back onto a given window.
Imports System.Runtime.Serialization
Imports CallaNia.AnnexLibraries.Serialization

<DataContract([Namespace]:="http://www.cam-vendor.example/xmlns")> _
Public NotInheritable Class WindowDataOld
    Inherits SerializableDataWrapper(Of Esprit.IWindow, WindowDataOld)

    <DataMember()> Public Caption As String
    <DataMember()> Public Height As Integer
    <DataMember()> Public Left As Integer
    <DataMember()> Public Top As Integer
    <DataMember()> Public ViewCenter As ComPointData
    <DataMember()> Public ViewMatrix As ComMatrixData
    <DataMember()> Public ViewMode As EspritConstants.espViewModeType
    <DataMember()> Public ViewScale As Double
    <DataMember()> Public Visible As Boolean
    <DataMember()> Public Width As Integer
    <DataMember()> Public WindowState As EspritConstants.espWindowState

    ''' <summary>
    ''' Leaves every field at its default until AssignFrom or deserialization fills it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal window As Esprit.IWindow)
        MyBase.New()
        Me.AssignFrom(window)
    End Sub

    Public Overrides Sub AssignFrom(ByVal window As Esprit.IWindow)
        With window
            Me.Caption = .Caption
            Me.Height = .Height
            Me.Left = .Left
            Me.Top = .Top
            ' View center and matrix are stored as ComPointData and ComMatrixData built from the
            ' window's values.
            Me.ViewCenter = New ComPointData(.ViewCenter)
            Me.ViewMatrix = New ComMatrixData(.ViewMatrix)
            Me.ViewMode = .ViewMode
            Me.ViewScale = .viewScale
            Me.Visible = .Visible
            Me.Width = .Width
            Me.WindowState = .WindowState
        End With
    End Sub

    ''' <summary>
    ''' The window is passed ByRef, but only its properties are set here. The reference itself is
    ''' never replaced.
    ''' </summary>
    Public Overrides Sub CopyTo(ByRef window As Esprit.IWindow)

        With window
            .WindowState = Me.WindowState
            .Caption = Me.Caption
            .Height = Me.Height
            .Left = Me.Left
            .Top = Me.Top
            .ViewScale = Me.ViewScale
            .ViewMode = Me.ViewMode
            .Visible = Me.Visible
            .Width = Me.Width
        End With
    End Sub

End Class
