' Static helpers over the Esprit application's VBA editor, which is obtained once from
' EspritManager.Application and then cached. Projects are sorted into three kinds using only their
' file name: no file name, a file name whose file also exists in the application's temp folder, or
' any other file name. Other helpers build name-keyed dictionaries of a project's components and
' references, and copy components between projects by exporting them to a file and importing that
' file. Most methods catch exceptions and report failure as Nothing or False instead of throwing.
Imports System.IO
Imports CallaNia.AnnexLibraries.UtilityAnnex

Imports Microsoft.Vbe.Interop

Public Class VbeUtilities

    Private Shared _VBE As VBE
    Public Shared ReadOnly Property VBE As VBE
        Get
            If _VBE Is Nothing Then
                _VBE = CType(DirectCast(EspritManager.Application, Esprit.IDualApplication).VBE, Microsoft.Vbe.Interop.VBE)
            End If
            Return _VBE
        End Get
    End Property

    ''' <summary>
    ''' Names the three project kinds that IsGlobalProject, IsLocalProject and
    ''' IsKBMRuleEvaluatorProject tell apart.
    ''' </summary>
    Public Enum VbaProjectType
        [Global]
        Local
        KBMRuleEvaluator
    End Enum

    Public Shared Function GetCode(codeModule As CodeModule) As String
        With codeModule
            Return .Lines(1, .CountOfLines)
        End With
    End Function

    Public Shared Function GetComponents(project As VBProject) As Dictionary(Of String, VBComponent)
        If project Is Nothing Then _
                Return Nothing

        ' Keyed by component name; a null project gives Nothing instead of an empty dictionary.
        Return project.VBComponents.Cast(Of VBComponent).ToDictionary(Function(item) item.Name)
    End Function

    Public Shared Function GetReferences(project As VBProject) As Dictionary(Of String, Reference)
        Try
            If project Is Nothing Then _
                Return Nothing

            ' ToDictionary throws on a repeated reference name, and that exception sends control
            ' into the Catch branch, which builds the dictionary with unique keys.
            Return project.References.Cast(Of Reference).ToDictionary(Function(item) item.Name)

        Catch ex As Exception

            ' The first reference with a given name keeps the plain name as its key. Later
            ' duplicates are keyed "Name (Guid)", then "Name (Guid) (2)", "(3)", and so on. With
            ' three references named Foo that share GUID G, the keys are Foo, "Foo (G)" and "Foo
            ' (G) (2)".
            Dim refs As New Dictionary(Of String, Reference)
            For Each refrc As Reference In project.References
                Dim refName = refrc.Name
                If Not refs.ContainsKey(refName) Then refs.Add(refName, refrc) : Continue For

                Dim baseKey = refrc.Name & " (" & refrc.Guid & ")"
                Dim newKey = baseKey
                If refs.ContainsKey(newKey) Then
                    Dim index = 1
                    ' The counter starts from 2 because the unsuffixed base key already counts as
                    ' the first.
                    Do : index += 1 : newKey = baseKey & " (" & index & ")" : Loop While refs.ContainsKey(newKey)
                End If
                refs.Add(newKey, refrc)
            Next
            Return refs

        End Try
    End Function

    Public Shared Function GetGlobalProject() As VBProject
        Try
            ' Single throws when no project matches or when more than one does; both cases return
            ' Nothing.
            Return GetVBProjects().Single(AddressOf IsGlobalProject)

        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    Public Shared Function GetKBMRuleEvaluatorProject() As VBProject
        Try
            Return GetVBProjects().Single(AddressOf IsKBMRuleEvaluatorProject)

        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    Public Shared Function GetLocalProject() As VBProject
        Try
            Return GetVBProjects().Single(AddressOf IsLocalProject)

        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Types not listed here return Nothing, and concatenating Nothing adds no text, so such
    ''' components are exported under their bare name with no extension.
    ''' </summary>
    Public Shared Function GetModuleExtension(ByRef moduleType As vbext_ComponentType) As String
        Select Case moduleType
            Case vbext_ComponentType.vbext_ct_StdModule : Return ".bas"
            Case vbext_ComponentType.vbext_ct_ClassModule : Return ".cls"
            Case vbext_ComponentType.vbext_ct_MSForm : Return ".frm"
            Case vbext_ComponentType.vbext_ct_ActiveXDesigner : Return ".dsr"
            Case Else : Return Nothing
        End Select
    End Function

    Public Shared Function GetProjectFileName(project As VBProject) As String
        Try
            ' Any error while reading FileName gives Nothing, which the classifiers below treat as
            ' having no file name.
            Return project.FileName
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function GetVBProjects() As IEnumerable(Of VBProject)
        Return VBE.VBProjects.Cast(Of VBProject)
    End Function

    Public Shared Function IsGlobalProject(project As VBProject) As Boolean
        Dim fileName As String = GetProjectFileName(project)
        ' Example: a project saved as C:\Work\A.vba counts as global unless a file named A.vba
        ' exists in the application's temp folder, in which case it counts as local.
        Return Not String.IsNullOrWhiteSpace(fileName) AndAlso Not UnderTempPath(fileName)
    End Function

    Public Shared Function IsKBMRuleEvaluatorProject(project As VBProject) As Boolean
        Return String.IsNullOrWhiteSpace(GetProjectFileName(project))
    End Function

    Public Shared Function IsLocalProject(project As VBProject) As Boolean
        Dim fileName As String = GetProjectFileName(project)
        Return Not String.IsNullOrWhiteSpace(fileName) AndAlso UnderTempPath(fileName)
    End Function

    Private Shared Function UnderTempPath(filePath As String) As Boolean
        ' Only the file-name part of the path is checked, so any same-named file in the temp
        ' folder counts, whatever folder the project really lives in.
        Dim filePathNameInTemp = Path.Combine(DirectCast(EspritManager.Application, Esprit.IDualApplication).TempDir, Path.GetFileName(filePath))
        Return File.Exists(filePathNameInTemp)
    End Function


    ''' <summary>
    ''' Exports the component to the system temp folder, imports that file into the destination, and
    ''' then deletes the file whether or not the import worked. Success means the import returned a
    ''' component. If the export fails, the method returns before any cleanup.
    ''' </summary>
    Public Shared Function TryCopyComponent(component As VBComponent, destination As VBProject,
                                            Optional ByRef returnComponent As VBComponent = Nothing) As Boolean
        returnComponent = Nothing

        'Export the component to a file in the temp folder.
        Dim exportFilePathName As String = Nothing
        With component
            exportFilePathName = Path.Combine(Path.GetTempPath, .Name & GetModuleExtension(.Type))
            Try
                .Export(exportFilePathName)
            Catch ex As Exception
                Return False
            End Try
        End With

        If Not File.Exists(exportFilePathName) Then _
            Return False

        ' Import errors are swallowed; returnComponent stays Nothing, so the method returns False.
        Try : returnComponent =
            destination.VBComponents.Import(exportFilePathName)
        Catch ex As Exception : End Try
        UtilityAnnex.FileUtilities.TryDeleteFile(exportFilePathName)

        Return (returnComponent IsNot Nothing)

    End Function

    Public Shared Function TryCopyReference(reference As Reference, destination As VBProject,
                                            Optional ByRef returnReference As Reference = Nothing) As Boolean
        returnReference = Nothing
        With reference
            ' Adds a reference by the source's GUID and its major and minor version; any error
            ' leaves returnReference as Nothing, so the result is False.
            Try : returnReference = destination.References.AddFromGuid(.Guid, .Major, .Minor)
            Catch ex As Exception : End Try
        End With
        Return (returnReference IsNot Nothing)
    End Function

    Public Shared Function TryExportComponent(component As VBComponent, destinationFolder As String) As Boolean

        'evaluate the filename for the exported file.
        Dim exportFilePathName As String = Nothing
        With component
            exportFilePathName = Path.Combine(destinationFolder, .Name & GetModuleExtension(.Type))
            ' An existing file at the target path is deleted first, and the method returns False
            ' if that deletion fails.
            If File.Exists(exportFilePathName) Then _
                If Not UtilityAnnex.FileUtilities.TryDeleteFile(exportFilePathName) Then _
                Return False

            Try
                .Export(exportFilePathName)
                ' Success is judged by the file existing after the export, not just by Export not
                ' throwing.
                Return File.Exists(exportFilePathName)
            Catch ex As Exception
                Return False
            End Try
        End With
    End Function


    ''' <summary>
    ''' Evaluates whether a referenced VB component either exists in the specified project.
    ''' </summary>
    ''' <returns>True of an component of the specified name exists in the specified project, false otherwise.</returns>
    Public Shared Function VBComponentExists(componentName As String, project As VBProject,
                                             Optional ByRef returnVBComponent As VBComponent = Nothing) As Boolean
        returnVBComponent = Nothing
        ' An exception from the lookup returns False.
        Try : returnVBComponent = project.VBComponents.Item(componentName)
        Catch ex As Exception
            Return False
        End Try
        Return (returnVBComponent IsNot Nothing)
    End Function

    ''' <summary>
    ''' Evaluates whether a referenced VB Project either exists in the VBE.
    ''' </summary>
    ''' <returns>True of a project of the specified name exists in the VBE, false otherwise.</returns>
    Public Shared Function VBProjectExists(projectName As String, Optional ByRef returnVBProject As VBProject = Nothing _
                                          ) As Boolean
        returnVBProject = Nothing
        ' An exception from the lookup returns False.
        Try : returnVBProject = VBE.VBProjects.Item(projectName)
        Catch ex As Exception
            Return False
        End Try
        Return (returnVBProject IsNot Nothing)
    End Function
End Class
