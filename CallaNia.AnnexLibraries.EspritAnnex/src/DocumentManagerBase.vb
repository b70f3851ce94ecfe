Imports System.Runtime.InteropServices

''' <summary>This class is responsible for managing an ESPRIT document. Avoid accessing <see cref="Esprit.Application.Document"/> because this value will be null when Add-In settings are pre-loaded from "Configure Add-In...". Instead, use ActiveDocument.</summary>
Public Class DocumentManagerBase
    Inherits ApplicationManager

#Region "Variables"

    ''' <summary>
    ''' Set only by BeforeQuit and never cleared in this class, so every AfterDocumentClose raised
    ''' after quit starts reports True.
    ''' </summary>
    Private Shared espritIsShuttingDown As Boolean
    Private Shared _ActiveDocument As Esprit.Document
    ''' <summary>
    ''' WithEvents on a Shared field: each assignment moves the Handles _Application subscriptions
    ''' to the new object, and assigning Nothing detaches them.
    ''' </summary>
    Private Shared WithEvents _Application As Esprit.Application

#End Region

#Region "Events"

    ''' <summary>Notifies subscribers that a document has been closed.</summary>
    ''' <param name="espritIsShuttingDown">True if ESPRIT is shutting down.</param>
    Public Shared Event AfterDocumentClose(espritIsShuttingDown As Boolean)

    ''' <summary>Notifies subscribers that a document is about to be initialized. Add-In can be pre-loaded from "Configure Add-In...".</summary>
    ''' <param name="FileName">Empty if document is pre-loaded from "Configure Add-In...".</param>
    Public Shared Event InitializeDocument(fileName As String)

#End Region

#Region "Constructor"

    ''' <summary>Initializes a new instance of DocumentManagerBase.</summary>
    ''' <param name="espritApplication">ESPRIT application.</param>
    Public Sub New(ByVal espritApplication As Esprit.Application)
        MyBase.New(espritApplication)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>The active document.</summary>
    Public Shared ReadOnly Property ActiveDocument() As Esprit.Document
        Get
            Return _ActiveDocument
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' With no open document, as when settings are pre-loaded from "Configure Add-In...", Document
    ''' is Nothing and InitializeDocument is not raised here. It follows on the next open.
    ''' </summary>
    Private Shared Sub OnSetApplicationHandler() Handles MyBase.OnSetApplication
        _Application = ApplicationManagerBase.Application
        _ActiveDocument = _Application?.Document
        If _ActiveDocument IsNot Nothing Then RaiseInitializeDocument(_ActiveDocument.DocumentProperties.Path)
    End Sub

    ''' <summary>Releases COM objects and data reachable from ComObjects.</summary>
    Protected Friend Shared Shadows Sub FinalReleaseComObjects()
        ' Release runs before NullifyComObjects. Touching these fields between the two calls
        ' raises InvalidComObjectException.
        If _Application IsNot Nothing Then Marshal.FinalReleaseComObject(_Application)
        If _ActiveDocument IsNot Nothing Then Marshal.FinalReleaseComObject(_ActiveDocument)
        ApplicationManager.FinalReleaseComObjects()
    End Sub

    ''' <summary>Nullifies COM objects and data reachable from ComObjects.</summary>
    Protected Friend Shared Shadows Sub NullifyComObjects()
        _Application = Nothing
        _ActiveDocument = Nothing
        ApplicationManager.NullifyComObjects()
    End Sub

    Private Shared Sub Application_AfterDocumentClose() Handles _Application.AfterDocumentClose
        ' Cleared before raising, so handlers already see ActiveDocument as Nothing.
        _ActiveDocument = Nothing
        RaiseEvent AfterDocumentClose(espritIsShuttingDown)
    End Sub

    Private Shared Sub Application_AfterDocumentOpen(fileName As String) Handles _Application.AfterDocumentOpen
        RaiseInitializeDocument(fileName)
    End Sub

    Private Shared Sub Application_AfterTemplateOpen(fileName As String) Handles _Application.AfterTemplateOpen
        RaiseInitializeDocument(fileName)
    End Sub

    Private Shared Sub Application_BeforeQuit() Handles _Application.BeforeQuit
        espritIsShuttingDown = True
    End Sub

    Private Shared Sub RaiseInitializeDocument(Optional ByVal fileName As String = Nothing)
        ' Re-read from the application on every open, so handlers see the new document and not the
        ' closed one.
        _ActiveDocument = ApplicationManagerBase.Application.Document
        RaiseEvent InitializeDocument(fileName)
    End Sub

#End Region

End Class
