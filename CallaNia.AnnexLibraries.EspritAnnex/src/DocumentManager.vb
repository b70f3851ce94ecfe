' Keeps shared, document-level ESPRIT objects for the active document. The document properties,
' graphics collection and group are captured when the base raises InitializeDocument. The origin
' point and the three axis lines are looked up on first access and then cached. Teardown takes two
' calls: FinalReleaseComObjects releases these COM references before the base's, and
' NullifyComObjects clears them and then the base's.
Imports System.Runtime.InteropServices

''' <summary>This class is responsible for managing an ESPRIT document. Avoid accessing <see cref="Esprit.Application.Document"/> because this value will be null when Add-In settings are pre-loaded from "Configure Add-In...". Instead, use ActiveDocument.</summary>
Public Class DocumentManager
    Inherits DocumentManagerBase

#Region "Variables"

    ''' <summary>
    ''' These are shared across the process, so every DocumentManager instance sees the same values;
    ''' each is Nothing until the initialize handler or a lazy getter sets it.
    ''' </summary>
    Private Shared _ActiveDocumentProperties As Esprit.DocumentProperties
    Private Shared _ActiveGraphicsCollection As Esprit.GraphicsCollection
    Private Shared _ActiveGroup As Esprit.Group
    Private Shared _Origin As Esprit.Point
    Private Shared _XAxis As Esprit.Line
    Private Shared _YAxis As Esprit.Line
    Private Shared _ZAxis As Esprit.Line

#End Region

#Region "Constructor"

    ''' <summary>Initializes a new instance of DocumentManager.</summary>
    ''' <param name="espritApplication">ESPRIT application.</param>
    Public Sub New(ByVal espritApplication As Esprit.Application)
        MyBase.New(espritApplication)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Nothing until InitializeDocument has fired while ActiveDocument was non-null.
    ''' </summary>
    Public Shared ReadOnly Property ActiveDocumentProperties() As Esprit.DocumentProperties
        Get
            Return _ActiveDocumentProperties
        End Get
    End Property

    Public Shared ReadOnly Property ActiveGraphicsCollection() As Esprit.GraphicsCollection
        Get
            Return _ActiveGraphicsCollection
        End Get
    End Property

    Public Shared ReadOnly Property ActiveGroup() As Esprit.Group
        Get
            Return _ActiveGroup
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>Handles resetting flagged data.</summary>
    Private Shared Sub AfterDocumentCloseHandler() Handles MyBase.AfterDocumentClose
        ' _ActiveDocumentProperties is not cleared here; it is replaced on the next
        ' InitializeDocument.
        _ZAxis = Nothing
        _YAxis = Nothing
        _XAxis = Nothing
        _Origin = Nothing
        _ActiveGroup = Nothing
        _ActiveGraphicsCollection = Nothing
    End Sub

    ''' <summary>Releases COM objects and data reachable from ComObjects.</summary>
    Protected Friend Shared Shadows Sub FinalReleaseComObjects()
        ' This class's references are released before the base call, which then releases the
        ' application and the document these objects came from.
        If _ActiveDocumentProperties IsNot Nothing Then Marshal.FinalReleaseComObject(_ActiveDocumentProperties)
        If _ActiveGraphicsCollection IsNot Nothing Then Marshal.FinalReleaseComObject(_ActiveGraphicsCollection)
        If _ActiveGroup IsNot Nothing Then Marshal.FinalReleaseComObject(_ActiveGroup)
        If _ZAxis IsNot Nothing Then Marshal.FinalReleaseComObject(_ZAxis)
        If _YAxis IsNot Nothing Then Marshal.FinalReleaseComObject(_YAxis)
        If _XAxis IsNot Nothing Then Marshal.FinalReleaseComObject(_XAxis)
        If _Origin IsNot Nothing Then Marshal.FinalReleaseComObject(_Origin)
        DocumentManagerBase.FinalReleaseComObjects()
    End Sub

    ''' <summary>Nullifies COM objects and data reachable from ComObjects.</summary>
    Protected Friend Shared Shadows Sub NullifyComObjects()
        _ActiveDocumentProperties = Nothing
        _ActiveGraphicsCollection = Nothing
        _ActiveGroup = Nothing
        _ZAxis = Nothing
        _YAxis = Nothing
        _XAxis = Nothing
        _Origin = Nothing
        DocumentManagerBase.NullifyComObjects()
    End Sub

    ''' <summary>
    ''' fileName is unused; everything is read from ActiveDocument, which the base sets just before
    ''' raising the event.
    ''' </summary>
    Private Shared Sub InitializeDocumentHandler(ByVal fileName As String) Handles MyBase.InitializeDocument
        With ActiveDocument
            If ActiveDocument Is Nothing Then Return
            _ActiveDocumentProperties = .DocumentProperties
            _ActiveGraphicsCollection = .GraphicsCollection
            _ActiveGroup = .Group
        End With
    End Sub

    ''' <summary>
    ''' Returns the document's line stored under key. If the Lines indexer throws, it creates a line
    ''' through Origin with direction (ux, uy, uz); for example, XAxis passes (1, 0, 0). Returns
    ''' Nothing when no document is open.
    ''' </summary>
    Private Shared Function InitializeAxis(ByVal key As String, ByVal ux As Double, ByVal uy As Double, ByVal uz As Double) As Esprit.Line
        With ActiveDocument
            If ActiveDocument Is Nothing Then Return Nothing
            Try
                Return .Lines(key)
            Catch ex As Exception
                Return .GetLine(Origin, ux, uy, uz)
            End Try
        End With
    End Function

    Public Shared ReadOnly Property Origin() As Esprit.Point
        Get
            With ActiveDocument
                If ActiveDocument Is Nothing Then Return Nothing
                ' Looked up once per document: key "0" in Points is tried first, and a new point
                ' at (0, 0, 0) is made only when that lookup throws.
                If _Origin Is Nothing Then
                    Try
                        _Origin = .Points("0")
                    Catch ex As Exception
                        _Origin = .GetPoint(0, 0, 0)
                    End Try
                End If
                Return _Origin
            End With
        End Get
    End Property

    Public Shared ReadOnly Property XAxis() As Esprit.Line
        Get
            ' While no document is open, InitializeAxis returns Nothing, so nothing is cached and
            ' the next read tries again.
            If _XAxis Is Nothing Then _XAxis = InitializeAxis("-1", 1, 0, 0)
            Return _XAxis
        End Get
    End Property

    Public Shared ReadOnly Property YAxis() As Esprit.Line
        Get
            If _YAxis Is Nothing Then _YAxis = InitializeAxis("-2", 0, 1, 0)
            Return _YAxis
        End Get
    End Property

    Public Shared ReadOnly Property ZAxis() As Esprit.Line
        Get
            If _ZAxis Is Nothing Then _ZAxis = InitializeAxis("-3", 0, 0, 1)
            Return _ZAxis
        End Get
    End Property

#End Region

End Class
