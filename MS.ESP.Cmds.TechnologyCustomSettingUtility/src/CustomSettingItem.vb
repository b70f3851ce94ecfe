Imports System
Imports System.Xml
Imports Microsoft.VisualBasic
Imports MS.VB.Utils.XMLUtilities
Imports EspritTechnology
Imports EspritConstants


''' <summary>
''' The caption of one custom setting field for one technology type (ID; 0 for the Default item):
''' the resource ID of its caption in this part's resources.
''' </summary>
Public MustInherit Class CustomSettingItem

    Protected _Index As Integer
    Protected _ID As Integer
    Protected _ResourceID As Integer

    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Public ReadOnly Property ResourceID() As Integer
        Get
            Return _ResourceID
        End Get
    End Property

    ''' <summary>
    ''' Reads the ResourceID attribute of a Default or Technology node.
    ''' </summary>
    Public Overridable Sub ReadXML(ByRef XmlNode As XmlNode)

        Try
            XMLReadUtilities.GetAttribute(XmlNode, "ResourceID", _ResourceID)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Public Overridable Function GetCaption(ByVal ResourceID As Integer) As String
        Return ""
    End Function

    ''' <summary>
    ''' The resource string named prefix and ResourceID, e.g. TXT_OPERATION_LABEL2; "" when there is
    ''' none.
    ''' </summary>
    Public Function GetCaption(ByVal Prefix As String, ByVal ResourceID As Integer) As String

        Dim Caption As String = My.Resources.ResourceManager.GetString(Prefix & ResourceID.ToString(Globalization.CultureInfo.InvariantCulture), My.Resources.Culture)
        If Caption Is Nothing Then Return ""
        Return Caption

    End Function

End Class
