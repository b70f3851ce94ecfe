Imports CallaNia.TechPageAnnex

''' <summary>
''' Defines methods, enumerations, properties and events to simplify
'''   general working with Esprit documents.
''' </summary>
Public Class DocumentUtilitiesActive
    Inherits DocumentUtilities

#Region " Settings: Get on demand "

    ''' <summary>
    ''' Returns the default name for a file based on Esprit document name.
    ''' </summary>
    ''' <param name="extension">
    ''' <para>
    ''' File extension to apply to the file name.
    ''' </para>
    ''' <para>
    ''' If blank, standard subordinate file extension is used.
    ''' </para>
    ''' </param>
    ''' <returns>Default connection file name.</returns>
    Public Shared Function GetDefaultFileName(ByVal [extension] As String) As String
        ' GetFileName drops the directory of the default path but keeps the extension that was
        ' applied.
        Return System.IO.Path.GetFileName(GetDefaultPathName(DocumentManagerBase.ActiveDocument, [extension]))
    End Function

    ''' <summary>
    ''' Returns the default name for a file based on Esprit document name.
    ''' </summary>
    ''' <returns>Default connection file name.</returns>
    ''' <remarks>
    ''' The default name includes the directory and file name, but not the
    '''   extension.
    ''' </remarks>
    Public Shared Function GetDefaultFileNameWithoutExtension() As String
        ' Passing Nothing lets the base choose its standard extension.
        ' GetFileNameWithoutExtension then strips both the directory and the extension, so
        ' only the bare file name is returned.
        Return System.IO.Path.GetFileNameWithoutExtension(GetDefaultPathName(DocumentManagerBase.ActiveDocument, Nothing))
    End Function

    ''' <summary>
    ''' Returns the default path name for a file based on Esprit document name.
    ''' </summary>
    ''' <param name="extension">
    ''' <para>
    ''' File extension to apply to the file name.
    ''' </para>
    ''' <para>
    ''' If blank, standard subordinate file extension is used.
    ''' </para>
    ''' </param>
    ''' <returns>Default connection path name.</returns>
    Public Overloads Shared Function GetDefaultPathName(ByVal [extension] As String) As String
        ' GetDefaultPathName is declared Overloads, so this unqualified call still reaches the
        ' base overload that takes a document.
        Return GetDefaultPathName(DocumentManagerBase.ActiveDocument, [extension])
    End Function

    ''' <summary>
    ''' Returns the current document saved state.
    ''' </summary>
    ''' <returns>Current document saved state.</returns>
    '''<remarks>
    ''' </remarks>
    Public Shared Function GetSavedState() As DocumentSavedState
        ' This is qualified with DocumentUtilities because this method is declared without
        ' Overloads and so hides the base GetSavedState by name. An unqualified call with an
        ' argument would not reach the base.
        Return DocumentUtilities.GetSavedState(DocumentManagerBase.ActiveDocument)
    End Function

    ''' <summary>
    ''' Checks whether the document in active in the Esprit application
    '''   is an EDM document.
    ''' </summary>
    ''' <returns>
    ''' <para>
    ''' <c>True</c> if the active document is an Electrical Discharge machining (EDM) wire document.
    ''' </para>
    ''' <para>
    ''' <c>False</c> if the active document is any other type of document.
    ''' </para>
    ''' </returns>
    Public Shared Function IsEDMDocument() As Boolean
        ' Only espEDM_Wire counts as EDM; every other machining type gives False.
        Return (DocumentManagerBase.ActiveDocument.MachiningType = EspritConstants.espMachiningType.espEDM_Wire)
    End Function

    ''' <summary>
    ''' Checks whether the document in active in the Esprit application
    '''   is a lathe document.
    ''' </summary>
    ''' <returns>
    ''' <para>
    ''' <c>True</c> if the active document is a lathe document.
    ''' </para>
    ''' <para>
    ''' <c>False</c> if the active document is any other type of document.
    ''' </para>
    ''' </returns>
    Public Shared Function IsLatheDocument() As Boolean
        Select Case DocumentManagerBase.ActiveDocument.MachiningType
            ' Only turning documents count as lathe documents.
            Case EspritConstants.espMachiningType.espTurn
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Checks whether the document in active in the Esprit application
    '''   is a mill document.
    ''' </summary>
    ''' <returns>
    ''' <para>
    ''' <c>True</c> if the active document is a mill document.
    ''' </para>
    ''' <para>
    ''' <c>False</c> if the active document is any other type of document.
    ''' </para>
    ''' </returns>
    Public Shared Function IsMillDocument() As Boolean
        ' Only espMill counts; turning, router and EDM documents give False.
        Return (DocumentManagerBase.ActiveDocument.MachiningType = EspritConstants.espMachiningType.espMill)
    End Function

#End Region

#Region " Operations: Perform Task"

    ''' <summary>
    ''' Performs a task that manipulates an Esprit document.
    ''' </summary>
    ''' <param name="task">
    ''' Task that performs the document manipulation.
    ''' </param>
    ''' <param name="throwBack">
    ''' <c>True</c> if exceptions should be thrown back to the caller of the task pane.
    ''' </param>
    ''' <param name="suspendRedraw">
    ''' <c>True</c> if redraw is suppressed during task.
    ''' </param>
    Public Shared Sub PerformTask(ByVal task As EspritTaskDelegate,
                                  Optional ByVal throwBack As Boolean = False,
                                  Optional ByVal suspendRedraw As Boolean = True)
        ' This is qualified for the same reason as GetSavedState: PerformTask here has no
        ' Overloads, so the base overloads are hidden by name. By default exceptions are not
        ' thrown back and redraw is suspended.
        DocumentUtilities.PerformTask(DocumentManagerBase.ActiveDocument, task, throwBack, suspendRedraw)
    End Sub

    ''' <summary>
    ''' Performs a task that manipulates an Esprit document and accepts parameters.
    ''' </summary>
    ''' <param name="taskParameters">
    ''' Parameters that the delegate will use as input in the process of 
    '''   manipulating the document.
    ''' </param>
    ''' <param name="task">
    ''' Task that performs the document manipulation.
    ''' </param>
    ''' <param name="throwBack">
    ''' <c>True</c> if exceptions should be thrown back to the caller of the task pane.
    ''' </param>
    ''' <param name="suspendRedraw">
    ''' <c>True</c> if redraw is suppressed during task.
    ''' </param>
    Public Shared Sub PerformTask(ByVal task As EspritTaskWithParametersDelegate,
                                  ByVal throwBack As Boolean, ByVal suspendRedraw As Boolean,
                                  ByVal ParamArray taskParameters() As Object)
        ' A VB procedure cannot have both Optional and ParamArray parameters. So throwBack and
        ' suspendRedraw must be given explicitly here, and the task parameters reach the
        ' delegate as one array.
        DocumentUtilities.PerformTask(DocumentManagerBase.ActiveDocument, task, throwBack,
                                             suspendRedraw, taskParameters)
    End Sub

    ''' <summary>
    ''' Performs a task that manipulates an Esprit document and
    '''   returns a Boolean value whether to undo the task.
    ''' </summary>
    ''' <param name="task">
    ''' Task that performs the modification of the document.
    ''' </param>
    ''' <param name="throwBack">
    ''' <c>True</c> if exceptions should be thrown back to the caller of the task pane.
    ''' </param>
    ''' <param name="suspendRedraw">
    ''' <c>True</c> if redraw is suppressed during task.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> to undo any changes perform in the task.
    ''' </returns>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskReturnBooleanDelegate,
                                       Optional ByVal throwBack As Boolean = False,
                                       Optional ByVal suspendRedraw As Boolean = True) As Boolean
        ' The Boolean from the base call is returned unchanged. Only the active document is
        ' handed to the delegate.
        Return DocumentUtilities.PerformTask(DocumentManagerBase.ActiveDocument,
                                             task, throwBack, suspendRedraw)
    End Function

    ''' <summary>
    ''' Performs a task that manipulates an Esprit document and accepts parameters and 
    ''' returns a Boolean value whether to undo the task.
    ''' </summary>
    ''' <param name="taskParameters">
    ''' Parameters that the delegate will use as input in the process of 
    '''   manipulating the document.
    ''' </param>
    ''' <param name="task">
    ''' Task that performs the modification of the document.
    ''' </param>
    ''' <param name="throwBack">
    ''' <c>True</c> if exceptions should be thrown back to the caller of the task pane.
    ''' </param>
    ''' <param name="suspendRedraw">
    ''' <c>True</c> if redraw is suppressed during task.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> to undo any changes perform in the task.
    ''' </returns>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskWithParametersReturnBooleanDelegate,
                                       ByVal throwBack As Boolean, ByVal suspendRedraw As Boolean,
                                       ByVal ParamArray taskParameters() As Object) As Boolean
        ' This has the same required throwBack and suspendRedraw as the other ParamArray
        ' overload. The parameters follow them in order.
        Return DocumentUtilities.PerformTask(DocumentManagerBase.ActiveDocument,
                                           task, throwBack, suspendRedraw, taskParameters)
    End Function

    ''' <summary>
    ''' Performs a task that manipulates an Esprit document and
    '''   returns an Integer value as determined by the task.
    ''' </summary>
    ''' <param name="task">
    ''' Task that performs the modification of the document.
    ''' </param>
    ''' <param name="throwBack">
    ''' <c>True</c> if exceptions should be thrown back to the caller of the task pane.
    ''' </param>
    ''' <param name="suspendRedraw">
    ''' <c>True</c> if redraw is suppressed during task.
    ''' </param>
    ''' <param name="defaultReturnValue">
    ''' The value to return if an exception occurs and <paramref name="throwBack"/>
    ''' is <c>False</c>
    ''' </param>
    ''' <returns>
    ''' <paramref name="defaultReturnValue"/> if an exception occurs and
    ''' <paramref name="throwBack"/> is <c>False</c>.
    ''' <para>
    ''' OR
    ''' </para>
    ''' <para>
    ''' The value returned by the method.
    ''' </para>
    ''' </returns>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskReturnIntegerDelegate,
                                       Optional ByVal throwBack As Boolean = False,
                                       Optional ByVal suspendRedraw As Boolean = True,
                                       Optional ByVal defaultReturnValue As Integer = -1) As Integer
        ' With the default of -1, a task that can itself return -1 cannot be told apart from a
        ' caught exception. Pass another defaultReturnValue when -1 is a valid result.
        Return DocumentUtilities.PerformTask(DocumentManagerBase.ActiveDocument, task,
                                             throwBack, suspendRedraw, defaultReturnValue)
    End Function

    ''' <summary>
    ''' Performs a task that modifies the active document and
    '''   accepts parameters and returns an Integer value.
    ''' </summary>
    ''' <param name="task">
    ''' Task that performs the modification of the document.
    ''' </param>
    ''' <param name="throwBack">
    ''' <c>True</c> if exceptions should be thrown back to the caller of the task pane.
    ''' </param>
    ''' <param name="taskParameters">
    ''' Parameters that the delegate will use as input in the process of modifying
    '''   the document.
    ''' </param>
    ''' <param name="suspendRedraw">
    ''' <c>True</c> if redraw is suppressed during task.
    ''' </param>
    ''' <param name="defaultReturnValue">
    ''' The value to return if an exception occurs and <paramref name="throwBack"/>
    ''' is <c>False</c>
    ''' </param>
    ''' <returns>
    ''' <paramref name="defaultReturnValue"/> if an exception occurs and
    ''' <paramref name="throwBack"/> is <c>False</c>.
    ''' <para>
    ''' OR
    ''' </para>
    ''' <para>
    ''' The value returned by the method.
    ''' </para>
    ''' </returns>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskWithParametersReturnIntegerDelegate,
                                       ByVal throwBack As Boolean, ByVal suspendRedraw As Boolean,
                                       ByVal defaultReturnValue As Integer,
                                       ByVal ParamArray taskParameters() As Object) As Integer
        ' defaultReturnValue comes before the ParamArray and has no default. Every caller must
        ' therefore state the value returned on a swallowed exception.
        Return DocumentUtilities.PerformTask(DocumentManagerBase.ActiveDocument, task, throwBack,
                                             suspendRedraw, defaultReturnValue, taskParameters)
    End Function

#End Region

#Region " Utilities"
    ''' <summary>
    ''' Merges the specified file into the active document.
    ''' </summary>
    ''' <param name="fileName">File containing Esprit document to merge.</param>
    ''' <returns>
    ''' <c>True</c> if the merge was successful.
    ''' </returns>
    Public Overloads Shared Function TryMerge(ByVal fileName As String) As Boolean
        ' The active document is the target of the merge, and fileName is the source. The
        ' result comes from the base overload.
        Return TryMerge(DocumentManagerBase.ActiveDocument, fileName)
    End Function

    ''' <summary>
    ''' Sets the saved state of the active document.
    ''' </summary>
    ''' <returns>
    ''' The saved state of the active document, after attempting to set
    '''   the state.
    ''' </returns>
    ''' <remarks>
    ''' <para>
    ''' If <paramref name="savedState"/> is <c>True</c>, the method attempts
    '''   to save the document. This is a document-modal method and may
    '''   prompt the user for information. If the save is successful or not
    '''   required, the method will return success.
    ''' </para>
    ''' <para>
    ''' If the document cannot be saved, the method attempts to close the 
    '''   document without saving. This is a document-modal method and may
    '''   prompt the user for information. If the document is successfully
    '''   closed, the method will return success.
    ''' </para>
    ''' </remarks>
    Public Overloads Shared Function TrySetSavedState(Optional ByVal savedState As Boolean = True) As DocumentSavedState
        ' The default of True asks the base to save the active document, which may prompt the
        ' user.
        Return TrySetSavedState(DocumentManagerBase.ActiveDocument, savedState)
    End Function

#End Region

End Class
