''' <summary>
''' Holds one check result: where it was found (package, folder, file), which check produced it, its
''' severity, the message text and a timestamp. The constructor sets every field, and each one can
''' be changed afterwards through its property. Nothing is validated, so Nothing strings are stored
''' exactly as given.
''' </summary>
Public Class LogRecord

#Region " Enums "
    ''' <summary>
    ''' Severity rises with the numeric value, from Information 0 to Warning 2. The checkers here
    ''' log Information for a passing check and Caution or Warning for a failing one.
    ''' </summary>
    Public Enum MessageTypes
        Information = 0
        Caution = 1
        Warning = 2
    End Enum
#End Region

#Region " Members "
    ''' <summary>
    ''' LogManager.Add fills this from the list count at insertion time. It is unique within one
    ''' manager only while no record is removed and no ID is reassigned.
    ''' </summary>
    Protected _ID As Long
    Protected _PackageName As String
    Protected _FolderName As String
    ''' <summary>
    ''' Folder-level checks put an empty string here or, in the Part Transfer checks, a subfolder
    ''' name instead of a file name.
    ''' </summary>
    Protected _FileName As String
    Protected _CheckItem As String
    Protected _MessageType As MessageTypes
    Protected _Message As String
    ''' <summary>
    ''' Every caller passes DateAndTime.Now when its check completes, so this is local time.
    ''' </summary>
    Protected _Time As DateTime
#End Region

#Region " Properties "
    Public Property ID() As Long
        Get
            Return _ID
        End Get
        Set(ByVal value As Long)
            _ID = value
        End Set
    End Property

    Public Property PackageName() As String
        Get
            Return _PackageName
        End Get
        Set(ByVal value As String)
            _PackageName = value
        End Set
    End Property

    Public Property FolderName() As String
        Get
            Return _FolderName
        End Get
        Set(ByVal value As String)
            _FolderName = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
        End Set
    End Property

    Public Property CheckItem() As String
        Get
            Return _CheckItem
        End Get
        Set(ByVal value As String)
            _CheckItem = value
        End Set
    End Property

    Public Property MessageType() As MessageTypes
        Get
            Return _MessageType
        End Get
        Set(ByVal value As MessageTypes)
            _MessageType = value
        End Set
    End Property

    Public Property Message() As String
        Get
            Return _Message
        End Get
        Set(ByVal value As String)
            _Message = value
        End Set
    End Property

    Public Property Time() As DateTime
        Get
            Return _Time
        End Get
        Set(ByVal value As DateTime)
            _Time = value
        End Set
    End Property
#End Region

#Region " Constructor "
    Public Sub New(ByVal ID As Long, ByVal PackageName As String, ByVal FolderName As String, ByVal FileName As String, ByVal CheckItem As String, ByVal MessageType As MessageTypes, ByVal Message As String, ByVal Time As DateTime)
        _ID = ID
        _PackageName = PackageName
        _FolderName = FolderName
        _FileName = FileName
        _CheckItem = CheckItem
        _MessageType = MessageType
        _Message = Message
        _Time = Time
    End Sub
#End Region

End Class
