Imports EspritConstants

''' <summary>
''' The document's machine setup: the lathe setup for lathe documents (turning, turn-mill),
''' the mill setup otherwise. A module, so callers that import the namespace may call its members
''' unqualified.
''' </summary>
Public Module MachineSetupUtilities

    ''' <summary>
    ''' The custom properties group that marks a ZaldaNo machine setup.
    ''' </summary>
    Public Const ZaldaNoPropertiesName As String = "ZaldaNoProperties"

    ''' <summary>
    ''' True when the active machine setup's custom properties hold the ZaldaNo group.
    ''' </summary>
    Public Function IsZaldaNoMachineSetup(ByVal Document As Esprit.Document) As Boolean
        If Document Is Nothing Then Return False
        Dim Properties As EspritProperties.CustomProperties
        If _IsLathe(Document) Then
            Properties = Document.LatheMachineSetup.CustomProperties
        Else
            Properties = Document.MillMachineSetup.CustomProperties
        End If
        Return CallaNia.AnnexLibraries.EspritAnnex.CustomPropertyUtilities.HasCustomProperty(Properties, ZaldaNoPropertiesName)
    End Function

    ''' <summary>
    ''' The post type: the name, without folder and extension, of the active machine setup's post
    ''' processor file ("" when none is set).
    ''' </summary>
    Public Function GetPostTypeName(ByVal Document As Esprit.Document) As String
        Dim PostFileName As String
        If _IsLathe(Document) Then
            PostFileName = Document.LatheMachineSetup.PostFileName
        Else
            PostFileName = Document.MillMachineSetup.PostFileName
        End If
        If String.IsNullOrEmpty(PostFileName) Then Return ""
        Return IO.Path.GetFileNameWithoutExtension(PostFileName.Replace("\"c, "/"c))
    End Function

    ''' <summary>
    ''' True when the lathe machine setup has a sub spindle.
    ''' </summary>
    Public Function IsSubSpindleExisting(ByVal Document As Esprit.Document) As Boolean
        If Document Is Nothing OrElse Document.LatheMachineSetup Is Nothing Then Return False
        Return CallaNia.AnnexLibraries.EspritAnnex.MachineSetupUtilities.HasSubSpindle(Document.LatheMachineSetup.Spindles, 0)
    End Function

    Private Function _IsLathe(ByVal Document As Esprit.Document) As Boolean
        Select Case Document.MachiningType
            Case espMachiningType.espTurn, espMachiningType.espTurnMillComplete
                Return True
            Case Else
                Return False
        End Select
    End Function

End Module
