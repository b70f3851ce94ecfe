Imports System.Globalization

''' <summary>
''' Writes attributes. The last argument, IsNullAllowed, says whether a value of Nothing is allowed
''' (True: nothing is written) or throws (False).
''' </summary>
Public Class XMLWriteUtilities

    ''' <summary>
    ''' Sets the attribute on the node, creating it when missing. Numbers are written with the
    ''' invariant culture.
    ''' </summary>
    Public Shared Sub SetAttribute(ByVal Document As XmlDocument, ByVal Node As XmlNode, ByVal Name As String, ByVal Value As Object, Optional ByVal IsNullAllowed As Boolean = False)
        If Value Is Nothing Then
            If Not IsNullAllowed Then Throw New ArgumentNullException(Name)
            Return
        End If
        Dim Attribute As XmlAttribute = Node.Attributes(Name)
        If Attribute Is Nothing Then
            Attribute = Document.CreateAttribute(Name)
            Node.Attributes.Append(Attribute)
        End If
        Attribute.Value = Convert.ToString(Value, CultureInfo.InvariantCulture)
    End Sub

End Class
