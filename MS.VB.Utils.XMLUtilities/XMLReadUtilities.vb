Imports System.Globalization

''' <summary>
''' Reads nodes, attributes and inner texts. The last argument, IsNullAllowed, says whether a missing
''' node or attribute is allowed: True leaves the result Nothing (or the value as it was; a Double
''' read by GetInnerText reads as 0), False throws.
''' </summary>
Public Class XMLReadUtilities

    ''' <summary>
    ''' The first node the XPath selects (absolute paths start at the document root).
    ''' </summary>
    Public Shared Sub GetSingleNode(ByVal Node As XmlNode, ByVal XPath As String, ByRef Result As XmlNode, Optional ByVal IsNullAllowed As Boolean = False)
        ' Result is cleared first, so a variable passed ByRef never keeps an older node when Node
        ' is Nothing or the XPath matches nothing; with IsNullAllowed True the caller then sees
        ' Nothing.
        Result = Nothing
        ' A Nothing Node skips the selection and ends in the same missing-node check as an XPath
        ' that selects nothing.
        If Node IsNot Nothing Then Result = Node.SelectSingleNode(XPath)
        If Result Is Nothing AndAlso Not IsNullAllowed Then
            Throw New XmlException("Node not found: " & XPath)
        End If
    End Sub

    ''' <summary>
    ''' The nodes the XPath selects; an empty list counts as missing.
    ''' </summary>
    Public Shared Sub GetNodes(ByVal Node As XmlNode, ByVal XPath As String, ByRef Result As XmlNodeList, Optional ByVal IsNullAllowed As Boolean = False)
        ' Cleared for the same reason as in GetSingleNode, so no stale list survives a Nothing
        ' Node.
        Result = Nothing
        If Node IsNot Nothing Then Result = Node.SelectNodes(XPath)
        ' Count = 0 counts as missing, so with IsNullAllowed False an XPath matching no nodes
        ' throws; with True and a real Node the caller gets back an empty list rather than
        ' Nothing.
        If (Result Is Nothing OrElse Result.Count = 0) AndAlso Not IsNullAllowed Then
            Throw New XmlException("Nodes not found: " & XPath)
        End If
    End Sub

    ''' <summary>
    ''' Value is written only when the attribute exists, so with IsNullAllowed True a missing
    ''' attribute leaves the caller's value as it was; Node and Name are ByRef but never reassigned.
    ''' </summary>
    Public Shared Sub GetAttribute(ByRef Node As XmlNode, ByRef Name As String, ByRef Value As String, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Text As String = Nothing
        If _TryGetAttribute(Node, Name, Text, IsNullAllowed) Then Value = Text
    End Sub

    Public Shared Sub GetAttribute(ByRef Node As XmlNode, ByRef Name As String, ByRef Value As Double, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Text As String = Nothing
        ' Parsing uses the invariant culture, so "2.5" reads as 2.5 whatever the thread culture;
        ' text that is not a number throws a FormatException.
        If _TryGetAttribute(Node, Name, Text, IsNullAllowed) Then Value = _ToDouble(Text)
    End Sub

    Public Shared Sub GetAttribute(ByRef Node As XmlNode, ByRef Name As String, ByRef Value As Integer, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Text As String = Nothing
        ' The text is read as a Double and then rounded by CInt, which rounds halves to even:
        ' "2.5" gives 2, "3.5" gives 4, and a value beyond the Integer range throws an
        ' OverflowException.
        If _TryGetAttribute(Node, Name, Text, IsNullAllowed) Then Value = CInt(_ToDouble(Text))
    End Sub

    Public Shared Sub GetAttribute(ByRef Node As XmlNode, ByRef Name As String, ByRef Value As Boolean, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Text As String = Nothing
        ' True and False are accepted in any letter case; any other text is read as a number,
        ' where nonzero means True.
        If _TryGetAttribute(Node, Name, Text, IsNullAllowed) Then Value = _ToBoolean(Text)
    End Sub

    ''' <summary>
    ''' The inner text of the node the XPath selects.
    ''' </summary>
    Public Shared Sub GetInnerText(ByVal Node As XmlNode, ByVal XPath As String, ByRef Value As String, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Found As XmlNode = Nothing
        ' GetSingleNode has already thrown if the node is missing and not allowed, so Found can be
        ' Nothing past this point only when IsNullAllowed is True.
        GetSingleNode(Node, XPath, Found, IsNullAllowed)
        If Found IsNot Nothing Then Value = Found.InnerText
    End Sub

    Public Shared Sub GetInnerText(ByVal Node As XmlNode, ByVal XPath As String, ByRef Value As Double, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Found As XmlNode = Nothing
        GetSingleNode(Node, XPath, Found, IsNullAllowed)
        ' Unlike the other overloads, Value is reset to 0 before the check, so an allowed missing
        ' node yields 0 instead of keeping the caller's old value.
        Value = 0
        If Found IsNot Nothing Then Value = _ToDouble(Found.InnerText)
    End Sub

    Public Shared Sub GetInnerText(ByVal Node As XmlNode, ByVal XPath As String, ByRef Value As Integer, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Found As XmlNode = Nothing
        GetSingleNode(Node, XPath, Found, IsNullAllowed)
        ' Inner text "4.5" rounds to 4 and "5.5" to 6, as CInt rounds halves to even.
        If Found IsNot Nothing Then Value = CInt(_ToDouble(Found.InnerText))
    End Sub

    Public Shared Sub GetInnerText(ByVal Node As XmlNode, ByVal XPath As String, ByRef Value As Boolean, Optional ByVal IsNullAllowed As Boolean = False)
        Dim Found As XmlNode = Nothing
        GetSingleNode(Node, XPath, Found, IsNullAllowed)
        If Found IsNot Nothing Then Value = _ToBoolean(Found.InnerText)
    End Sub

    ''' <summary>
    ''' The inner text of the node itself.
    ''' </summary>
    Public Shared Sub GetInnerText(ByVal Node As XmlNode, ByRef Value As String, ByVal IsNullAllowed As Boolean)
        ' With no XPath the node itself is read; when it is Nothing and allowed, Value is left
        ' untouched.
        If Node Is Nothing Then
            If Not IsNullAllowed Then Throw New XmlException("Node not found")
            Return
        End If
        ' InnerText joins the text of every descendant, not only the node's direct text.
        Value = Node.InnerText
    End Sub

    Private Shared Function _TryGetAttribute(ByVal Node As XmlNode, ByVal Name As String, ByRef Text As String, ByVal IsNullAllowed As Boolean) As Boolean
        Dim Attribute As XmlAttribute = Nothing
        ' Attributes is Nothing for node kinds that cannot carry attributes, such as text nodes,
        ' so both checks are needed before the lookup by name.
        If Node IsNot Nothing AndAlso Node.Attributes IsNot Nothing Then Attribute = Node.Attributes(Name)
        If Attribute Is Nothing Then
            If Not IsNullAllowed Then Throw New XmlException("Attribute not found: " & Name)
            ' False tells the typed GetAttribute overloads to leave their Value as it was.
            Return False
        End If
        Text = Attribute.Value
        Return True
    End Function

    Private Shared Function _ToDouble(ByVal Text As String) As Double
        ' Trim lets padded text such as " 3.5 " parse; NumberStyles.Float allows a sign, a decimal
        ' point and an exponent ("1e3" reads 1000) but no thousands separators.
        Return Double.Parse(Text.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function _ToBoolean(ByVal Text As String) As Boolean
        Dim Result As Boolean
        ' Text other than True or False falls through to the number rule, so "1" is True, "0" and
        ' "0.0" are False, and "yes" throws a FormatException.
        If Boolean.TryParse(Text.Trim(), Result) Then Return Result
        Return _ToDouble(Text) <> 0
    End Function

End Class
