' Wraps work on the current Esprit document from EspritManager and adds queries and helpers around
' it. Each PerformTask overload runs a delegate with CommandProcessingState and Processing
' switched on and redraw optionally suspended, then always resets them in Finally. The overloads
' differ only in how they pass parameters and what they return when the task throws.
' GetDefaultFileName and GetDefaultFileNameWithoutExtension both derive from GetDefaultPathName.
' TrySetSavedState reports its outcome by calling GetSavedState.
Imports CallaNia.AnnexLibraries.UtilityAnnex
Imports System.IO

''' <summary>
''' enthält Dokument-bezogene Tasks
''' </summary>
Public Class DocumentUtilities

    ' some delegates and a enum

    Public Delegate Sub EspritTaskDelegate()
    ''' <summary>
    ''' These delegates receive the caller's ParamArray as one Object() argument, not as separate
    ''' arguments.
    ''' </summary>
    Public Delegate Sub EspritTaskWithParametersDelegate(ByVal parameters() As Object)
    Public Delegate Function EspritTryTaskReturnBooleanDelegate() As Boolean
    Public Delegate Function EspritTryTaskReturnIntegerDelegate() As Integer
    Public Delegate Function EspritTryTaskWithParametersReturnBooleanDelegate(ByVal parameters() As Object) As Boolean
    Public Delegate Function EspritTryTaskWithParametersReturnIntegerDelegate(ByVal parameters() As Object) As Integer

    ''' <summary>
    ''' Saved = -1 and NotSaved = 0 match the Integer values of True and False in VB.
    ''' </summary>
    Public Enum DocumentSavedState
        Saved = -1
        NotSaved = 0
        ''' <summary>
        ''' This value is returned whenever reading or setting Saved throws, not only when no
        ''' document exists.
        ''' </summary>
        DocumentIsNull = 1
    End Enum

    ''' <summary>
    '''generischer Task
    ''' Try ... Catch um die Ausführung
    ''' Kümmert sich um Mengendurchsatz, Redraw und CommandProcessing
    ''' </summary>
    Public Shared Sub PerformTask(ByVal task As EspritTaskDelegate,
                                  Optional ByVal throwBack As Boolean = False,
                                  Optional ByVal suspendRedraw As Boolean = True)

        Dim ort As Esprit.Document = EspritManager.Document
        Try
            ort.Application.CommandProcessingState = True
            ort.Application.Processing = True
            If suspendRedraw Then ort.SuspendRedraw()
            task()
        Catch ex As Exception
            ' With throwBack False the exception is swallowed, and the caller gets no sign that
            ' the task failed.
            If throwBack Then Throw ex
        Finally
            ' This inner Try keeps a failure while restoring state from replacing the task's
            ' exception.
            Try
                ' State is undone in reverse order of set-up: redraw first, then Processing, then
                ' CommandProcessingState.
                If suspendRedraw Then ort.ResumeRedraw()
                ort.Application.Processing = False
                ort.Application.CommandProcessingState = False
            Catch ex As Exception
                'tu nix
            End Try
        End Try
    End Sub

    ''' <summary>
    '''generischer Task mit Parametern
    ''' Try ... Catch um die Ausführung
    ''' Kümmert sich um Mengendurchsatz, Redraw und CommandProcessing
    ''' </summary>
    Public Shared Sub PerformTask(ByVal task As EspritTaskWithParametersDelegate,
                                  ByVal throwBack As Boolean,
                                  ByVal suspendRedraw As Boolean,
                                  ByVal ParamArray taskParameters As Object())

        ' throwBack and suspendRedraw are required here because VB does not allow Optional and
        ' ParamArray parameters in the same list.
        Dim ort As Esprit.Document = EspritManager.Document
        Try
            ort.Application.CommandProcessingState = True
            ort.Application.Processing = True
            If suspendRedraw Then ort.SuspendRedraw()
            ' The whole array is passed as one argument; with no extra arguments the task gets an
            ' empty array.
            task(taskParameters)
        Catch ex As Exception
            If throwBack Then Throw ex
        Finally
            Try
                If suspendRedraw Then ort.ResumeRedraw()
                ort.Application.Processing = False
                ort.Application.CommandProcessingState = False
            Catch ex As Exception
                'tu nix
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' generischer Task
    ''' gibt Ok ("Success") zurück
    ''' </summary>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskReturnBooleanDelegate,
                                       Optional ByVal throwBack As Boolean = False,
                                       Optional ByVal suspendRedraw As Boolean = True) As Boolean

        Dim ort As Esprit.Document = EspritManager.Document
        Try
            ort.Application.CommandProcessingState = True
            ort.Application.Processing = True
            If suspendRedraw Then ort.SuspendRedraw()
            ' Finally still runs and resets the flags before the caller receives this value.
            Return task()
        Catch ex As Exception
            If throwBack Then
                Throw ex
            Else
                ' A False result can mean either that the task returned False or that it threw, so
                ' callers cannot tell the two apart.
                Return False
            End If
        Finally
            Try
                If suspendRedraw Then ort.ResumeRedraw()
                ort.Application.Processing = False
                ort.Application.CommandProcessingState = False
            Catch ex As Exception
                'tu nix
            End Try
        End Try
    End Function

    ''' <summary>
    ''' generischer Task
    ''' gibt Ok ("Success") zurück
    ''' </summary>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskWithParametersReturnBooleanDelegate,
                                       ByVal throwBack As Boolean,
                                       ByVal suspendRedraw As Boolean,
                                       ByVal ParamArray taskParameters As Object()) As Boolean

        Dim ort As Esprit.Document = EspritManager.Document
        Try
            ort.Application.CommandProcessingState = True
            ort.Application.Processing = True
            If suspendRedraw Then ort.SuspendRedraw()
            Return task(taskParameters)
        Catch ex As Exception
            If throwBack Then
                Throw ex
            Else
                Return False
            End If
        Finally
            Try
                If suspendRedraw Then ort.ResumeRedraw()
                ort.Application.Processing = False
                ort.Application.CommandProcessingState = False
            Catch ex As Exception
                'tu nix
            End Try
        End Try
    End Function

    ''' <summary>
    ''' generischer Task
    ''' gibt Ergebnis als Int zurück
    ''' </summary>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskReturnIntegerDelegate,
                                       Optional ByVal throwBack As Boolean = False,
                                       Optional ByVal suspendRedraw As Boolean = True,
                                       Optional ByVal defaultReturnValue As Integer = -1) As Integer
        ' If the task can legitimately return -1, pass a different defaultReturnValue so failures
        ' stay distinguishable.
        Dim ort As Esprit.Document = EspritManager.Document
        Try
            ort.Application.CommandProcessingState = True
            ort.Application.Processing = True
            If suspendRedraw Then ort.SuspendRedraw()
            Return task()
        Catch ex As Exception
            If throwBack Then
                Throw ex
            Else
                ' For example, with defaultReturnValue 0 and throwBack False, a throwing task
                ' makes this call return 0.
                Return defaultReturnValue
            End If
        Finally
            Try
                If suspendRedraw Then ort.ResumeRedraw()
                ort.Application.Processing = False
                ort.Application.CommandProcessingState = False
            Catch ex As Exception
                'tu nix
            End Try
        End Try
    End Function

    ''' <summary>
    ''' generischer Task
    ''' gibt Ergebnis als Int zurück
    ''' </summary>
    Public Shared Function PerformTask(ByVal task As EspritTryTaskWithParametersReturnIntegerDelegate,
                                       ByVal throwBack As Boolean,
                                       ByVal suspendRedraw As Boolean,
                                       ByVal defaultReturnValue As Integer,
                                       ByVal ParamArray taskParameters As Object()) As Integer
        ' defaultReturnValue comes before the ParamArray, so PerformTask(t, False, True, 0, a, b)
        ' hands the task {a, b}.
        Dim ort As Esprit.Document = EspritManager.Document
        Try
            ort.Application.CommandProcessingState = True
            ort.Application.Processing = True
            If suspendRedraw Then ort.SuspendRedraw()
            Return task(taskParameters)
        Catch ex As Exception
            If throwBack Then
                Throw ex
            Else
                Return defaultReturnValue
            End If
        Finally
            Try
                If suspendRedraw Then ort.ResumeRedraw()
                ort.Application.Processing = False
                ort.Application.CommandProcessingState = False
            Catch ex As Exception
                'tu nix
            End Try
        End Try
    End Function

    Public Shared Function CCadFile(cadFile As Object) As Esprit.CadFile
        ' TryCast yields Nothing for objects that are not a CadFile instead of throwing.
        Return TryCast(cadFile, Esprit.CadFile)
    End Function

    Public Shared Sub Close()
        With EspritManager.Windows
            ' The loop counts down because removing an item shifts the later ones in the 1-based
            ' collection. When Count is 0 the body never runs.
            For i As Integer = .Count To 1 Step -1
                .Remove(i)
            Next
        End With
    End Sub

    'Gibt Namen der Datei zurück. Entweder wird die aktuelle Dateinamen verwendet oder es wird ein Nano-Name erzeugt
    Public Shared Function GetDefaultFileName(ByVal extension As String) As String
        ' Only the file name part of GetDefaultPathName's result is kept; the directory is
        ' dropped.
        Return Path.GetFileName(GetDefaultPathName(extension))
    End Function

    Public Shared Function GetDefaultFileNameWithoutExtension() As String
        ' Passing Nothing makes Path.ChangeExtension remove any extension before the directory is
        ' stripped.
        Return Path.GetFileNameWithoutExtension(GetDefaultPathName(Nothing))
    End Function

    ''' <summary>
    ''' The path comes from the first source that applies: the document's own path, then a name in
    ''' brackets in the application caption, then a generated name in the configured default
    ''' directory.
    ''' </summary>
    Public Shared Function GetDefaultPathName(ByVal extension As String) As String
        With EspritManager.DocumentProperties()
            'mit einem Dateinamen versehen. Vielleicht das aktuelle nehmen?
            If Not String.IsNullOrWhiteSpace(.Path) Then
                ' The saved document's path is reused with only its extension replaced; a Nothing
                ' extension removes it.
                Return System.IO.Path.ChangeExtension(.Path, extension)
            End If
        End With

        Dim configDir As String = EspritManager.Configuration.GetFileDirectory(EspritConstants.espFileType.espFTDefaultPath)

        Dim caption As String = EspritManager.Application.Caption
        ' For example, caption "App - [Part1]" gives startChar 6 and endChar 12, so length = 12 -
        ' 6 - 1 = 5 and the base name is "Part1".
        Dim startChar As Integer = caption.IndexOf("[")
        ' A "[" at index 0 counts as not found, because the test is > 0 rather than >= 0.
        If startChar > 0 Then
            Dim endChar As Integer = caption.LastIndexOf("]")
            ' LastIndexOf means nested brackets keep everything up to the final "]".
            If endChar > 0 Then
                Dim length As Integer = endChar - startChar - 1
                Return System.IO.Path.Combine(configDir, System.IO.Path.ChangeExtension(caption.Substring(startChar + 1, length), extension))
            Else
                ' Without a closing bracket, the whole rest of the caption after "[" becomes the
                ' name.
                Return System.IO.Path.Combine(configDir, System.IO.Path.ChangeExtension(caption.Substring(startChar + 1), extension))
            End If
        Else
            ' With no bracketed name, the base name is "ESPRIT" plus the extension, passed to
            ' GetUniqueFileName in the default directory.
            Return UtilityAnnex.PathNameUtilities.GetUniqueFileName(System.IO.Path.Combine(configDir, System.IO.Path.ChangeExtension("ESPRIT", extension)))
        End If
    End Function

    Public Shared Function GetSavedState() As DocumentSavedState
        Try
            With EspritManager.Document()
                If .Saved Then Return DocumentSavedState.Saved Else Return DocumentSavedState.NotSaved
            End With
        Catch ex As Exception
            ' Any exception, including a Nothing document, maps to DocumentIsNull.
            Return DocumentSavedState.DocumentIsNull
        End Try
    End Function

    Public Shared Function IsEDMDocument() As Boolean
        Return EspritManager.Document.MachiningType = EspritConstants.espMachiningType.espEDM
    End Function

    Public Shared Function IsLatheDocument() As Boolean
        Select Case EspritManager.Document.MachiningType
            ' Turn-mill documents count as lathe documents here, while IsMillDocument accepts only
            ' espMill.
            Case EspritConstants.espMachiningType.espLathe, EspritConstants.espMachiningType.espTurnMillComplete
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function IsMillDocument() As Boolean
        Return EspritManager.Document.MachiningType = EspritConstants.espMachiningType.espMill
    End Function

    Public Shared Sub MoveOrigin(ByVal newOrigin As Esprit.IGraphicObject)
        ' The object's own document is moved, which need not be EspritManager.Document.
        Dim document As Esprit.Document = newOrigin.Document
        ' Graphic object types not listed below leave the origin unchanged without an error.
        Select Case newOrigin.GraphicObjectType
            Case EspritConstants.espGraphicObjectType.espArc
                document.MoveP0(DirectCast(newOrigin, Esprit.Arc).CenterPoint)
            Case EspritConstants.espGraphicObjectType.espCircle
                document.MoveP0(DirectCast(newOrigin, Esprit.Circle).CenterPoint)
            Case EspritConstants.espGraphicObjectType.espPoint
                document.MoveP0(DirectCast(newOrigin, Esprit.Point))
            Case EspritConstants.espGraphicObjectType.espPlane
                With DirectCast(newOrigin, Esprit.Plane)
                    ' A new point is built from the plane's X, Y and Z and used as the origin.
                    document.MoveP0(document.GetPoint(.X, .Y, .Z))
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Merge a file, hopefully there are elements. Return boolean
    ''' trouble is - in Job ESPRIT it doesn't seem to return a problem
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <returns></returns>
    Public Shared Function TryMerge(ByVal fileName As String) As Boolean

        ' A missing file returns False before the document is touched.
        If Not File.Exists(fileName) Then Return False
        With EspritManager.Document.CadFiles
            ' Success is judged by whether CadFiles grows, because errors from MergeFile are
            ' swallowed below.
            Dim count As Integer = .Count

            Try
                EspritManager.Document.MergeFile(fileName)
            Catch ex As Exception
                'tu nix
            End Try

            ' A merge that adds no CadFile entry returns False even if it raised no exception.
            Return .Count > count
        End With
    End Function

    ''' <summary>
    ''' tries to set the saved state; in demo mode, no "modified" state can be set
    ''' </summary>
    ''' <param name="savedState"></param>
    ''' <returns></returns>
    Public Shared Function TrySetSavedState(Optional ByVal savedState As Boolean = True) As DocumentSavedState
        Try
            ' The state is read back rather than assuming the assignment worked, so the result
            ' shows the document's actual state afterwards.
            EspritManager.Document.Saved = savedState
            Return GetSavedState()
        Catch ex As Exception
            Return DocumentSavedState.DocumentIsNull
        End Try
    End Function

    Public Shared Function Writable() As Boolean
        Dim path As String = EspritManager.DocumentProperties.Path
        ' A path that does not exist, including an empty one for an unsaved document, counts as
        ' writable; otherwise FileUtilities.Writable decides.
        Return Not File.Exists(path) OrElse FileUtilities.Writable(path)
    End Function

End Class
