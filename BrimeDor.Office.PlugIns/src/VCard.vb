' Turns RDF/XML vCard elements into VCard objects. vCardFromNode walks an element's children and
' dispatches each by its qualified name, either to a field or to the name, address, phone and
' email parsers, and recurses for manager and agent entries. Leaf values come from GetNodeValue,
' which returns an RdfValue holding either the node's text or, for an rdf:Bag, rdf:Seq or rdf:Alt
' container, a list of RdfValues built from its rdf:li children. Type flags are read from rdf:type
' children whose rdf:resource ends in a '#fragment'. RdfValue also lets a caller consume a
' container one element at a time, and it does this by replacing the stored list rather than
' editing it.
Imports System.Drawing.Image
Imports System.Drawing
Imports BrimeDor.Office.Classes
Imports System.Windows.Forms

''' <summary>Container for Rdf Values.  It can contain single values or collections of
''' values.  Values can be objects, ie strings, integers.
''' </summary>
Public Class RdfValue
    Implements System.ICloneable
    ''' <summary>
    ''' Holds either one value or, when _type is a container type, an IList of elements.
    ''' GetNodeValue fills such lists with RdfValue objects, so the elements are themselves
    ''' RdfValues.
    ''' </summary>
    Private _value As Object
    ''' <summary>
    ''' Only rvtSingle makes _value a plain value; every other type has it read as an indexable
    ''' list.
    ''' </summary>
    Private _type As RdfValueType

    Public Property Value() As Object
        Get
            Return _value
        End Get
        Set(ByVal value As Object)
            _value = value
        End Set
    End Property

    ''' <summary>
    ''' Index is ignored for single values. For containers the lookup is late bound, so an Index
    ''' outside 0 to Count - 1 raises the list's own out-of-range exception.
    ''' </summary>
    Public Overloads Function GetValue(Optional ByVal Index As Integer = 0) As Object
        If _type = RdfValueType.rvtSingle Then
            Return _value
        Else
            Return _value(Index)
        End If
    End Function

    ''' <summary>
    ''' Returns the first element and drops it from the container. With [a, b, c] it returns a and
    ''' leaves [b, c]; with [a, b] it returns a and turns the value into the single value b. A
    ''' single value is left unchanged, so each call returns the same value. With ReturnValueType
    ''' the result is wrapped in a new single RdfValue.
    ''' </summary>
    Public Overloads Function ExractValue(Optional ByVal ReturnValueType As Boolean = False) As Object
        Dim Val As Object
        Dim RdfVal As RdfValue
        ' This is read before the container is rewritten below, so the returned element is the one
        ' being removed.
        Val = GetValue(0)
        If Not _type = RdfValueType.rvtSingle Then
            ' A container is a list (GetNodeValue stores an ArrayList), which LBound and UBound
            ' refuse, so its bounds are 0 and Count - 1.
            Dim ValStart As Integer = 0
            Dim ValFin As Integer = DirectCast(_value, IList).Count - 1
            If ValStart < ValFin - 1 Then
                ' this is part of an array
                Dim List As New ArrayList(ValFin)
                While ValStart < ValFin
                    List.Add(_value(ValStart + 1))
                    ValStart = ValStart + 1
                End While
                ' A new list replaces _value instead of removing in place, so a Clone sharing the
                ' old list keeps all its elements.
                _value = List
            Else
                Me._value = _value(ValStart + 1)
                Me._type = RdfValueType.rvtSingle
            End If
        End If
        If ReturnValueType Then
            RdfVal = New RdfValue
            RdfVal.Value = Val
            RdfVal.Type = RdfValueType.rvtSingle
            Return RdfVal
        Else
            Return Val
        End If
    End Function

    ''' <summary>
    ''' The consumption works as in ExractValue, but the removed first element is returned inside a
    ''' new RdfValue whose Type is left at its default. When the value is single or not an IList,
    ''' nothing is consumed and the returned RdfValue has Value Nothing.
    ''' </summary>
    Public Overloads Function ExtractValue() As RdfValue
        Dim RetVal As New RdfValue
        ' A container is a list: GetNodeValue stores an ArrayList, which IsArray, LBound and UBound
        ' do not take, so any IList is read from 0 to Count - 1.
        If Not _type = RdfValueType.rvtSingle And TypeOf _value Is IList Then
            Dim ValStart As Integer = 0
            Dim ValFin As Integer = DirectCast(_value, IList).Count - 1
            RetVal.Value = _value(ValStart)
            ' Count 2 means [a, b] returns a and leaves the single value b. A one-element list has
            ' ValFin 0, so it takes the Else branch, the loop never runs and the container becomes
            ' an empty list.
            If ValFin = ValStart + 1 Then
                ' this is a single element - return and change array to singleton
                Me._value = _value(ValFin)
                Me._type = RdfValueType.rvtSingle
            Else
                'strip off first value
                Dim List As New ArrayList(ValFin)
                While ValStart < ValFin
                    List.Add(_value(ValStart + 1))
                    ValStart = ValStart + 1
                End While
                _value = List
            End If
        End If
        ExtractValue = RetVal
    End Function

    ''' <summary>
    ''' MemberwiseClone is shallow and the clone shares the same list object. The original still
    ''' keeps its elements after the clone is consumed, because ExtractValue and ExractValue assign
    ''' new values rather than edit the shared list.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function

    Public Property Type() As RdfValueType
        Get
            Return _type
        End Get
        Set(ByVal value As RdfValueType)
            _type = value
        End Set
    End Property
End Class

Public Class VCardParser
    ''' <summary>
    ''' The qualified tag name must match exactly, so a container written with another prefix, or
    ''' any other element, counts as rvtSingle and is not read as a list.
    ''' </summary>
    Public Function GetRdfValueTypeFromTag(ByVal Tag As String) As RdfValueType
        Select Case Tag
            Case "rdf:Bag"
                Return RdfValueType.rvtBag
            Case "rdf:Seq"
                Return RdfValueType.rvtSequence
            Case "rdf:Alt"
                Return RdfValueType.rvtAlt
            Case Else
                Return RdfValueType.rvtSingle
        End Select
    End Function

    ''' <summary>
    ''' Exit Function leaves the default False at the first character outside 0 to 9. Mid is
    ''' 1-based, hence the loop from 1. An empty string returns True.
    ''' </summary>
    Private Function AllDigits(ByVal s As String) As Boolean
        Dim i As Long
        For i = 1 To Len(s)
            If Mid(s, i, 1) < "0" Or Mid(s, i, 1) > "9" Then Exit Function
        Next i
        AllDigits = True
    End Function

    ''' <summary>Converts an ISO8601 string into a date variable.
    ''' </summary>
    ''' <param name="sDate">string in the form 19990803 or 1999-08-03</param>
    ''' <returns>Date, or Nothing if the string is not a valid date</returns>
    Private Function GetISO8601Date(ByVal sDate As String)
        GetISO8601Date = Left(sDate, 4)
        ' An 8-character compact date gets dashes, so 19990803 becomes 1999-08-03; other lengths
        ' pass through unchanged.
        If Len(sDate) = 8 Then sDate = Left(sDate, 4) + "-" + Mid(sDate, 5, 2) + "-" + Mid(sDate, 7, 2)
        ' Only the 10-character form is tried, so 1999-8-3 or a value with a time part returns
        ' Nothing. A Nothing input returns Nothing too, because its Len is 0.
        If Not (Len(sDate) = 10) Then Return Nothing
        ' IsDate guards CDate, which would throw on text such as 1999-13-45.
        If Not IsDate(sDate) Then Return Nothing
        Return CDate(sDate)
    End Function

    ''' <summary>
    ''' Value stays Nothing when Node is Nothing, has no children, or has a first child that is
    ''' neither text nor a container element, such as a comment or CDATA section. Text content
    ''' yields Node.InnerText, which joins all descendant text. Each rdf:li of a container becomes
    ''' its own RdfValue by recursion. With AllowMultiValue the list and container type are kept;
    ''' otherwise Value is the first element's RdfValue and Type is not set.
    ''' </summary>
    Private Function GetNodeValue(ByVal Node As Xml.XmlNode, Optional ByVal AllowMultiValue As Boolean = False) As RdfValue
        Dim TypeNode As Xml.XmlNode = Nothing
        Dim ListType As RdfValueType
        Dim RetVal As New RdfValue
        If Not Node Is Nothing Then
            TypeNode = Node.FirstChild
        End If
        If Not TypeNode Is Nothing Then
            If TypeNode.NodeType = Xml.XmlNodeType.Text Then
                RetVal.Value = Node.InnerText
            ElseIf TypeNode.NodeType = Xml.XmlNodeType.Element Then
                ListType = Me.GetRdfValueTypeFromTag(TypeNode.Name)
                If Not ListType = RdfValueType.rvtSingle Then
                    ' this is a container
                    Dim ListNodes As Xml.XmlNodeList = TypeNode.SelectNodes("rdf:li", GetXmlNamespaceManager)
                    ' An empty container leaves Value Nothing and Type at its default rather than
                    ' storing an empty list.
                    If ListNodes.Count > 0 Then
                        Dim DataList As New ArrayList(ListNodes.Count)
                        Dim ListNode As Xml.XmlNode
                        For Each ListNode In ListNodes
                            ' Nested entries are read without AllowMultiValue, so a container
                            ' inside an rdf:li collapses to its first entry.
                            DataList.Add(GetNodeValue(ListNode))
                        Next
                        If AllowMultiValue Then
                            RetVal.Value = DataList
                            RetVal.Type = ListType
                        Else
                            RetVal.Value = DataList(0)
                        End If
                    End If
                End If
            End If
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' A missing child gives Nothing from SelectSingleNode, which GetNodeValue turns into an empty
    ''' RdfValue, so absent fields read as Value Nothing.
    ''' </summary>
    Private Function FindNodeValue(ByVal Node As Xml.XmlNode, ByVal Tag As String, Optional ByVal AllowMultiValue As Boolean = False) As RdfValue
        Return GetNodeValue(Node.SelectSingleNode(Tag, GetXmlNamespaceManager), AllowMultiValue)
    End Function
    ''' <summary>
    ''' A new NameTable and manager are built on every call. Only the rdf and vCard prefixes are
    ''' registered for XPath here; vCardCalvetro is matched only through Node.Name in vCardFromNode.
    ''' </summary>
    Public Function GetXmlNamespaceManager() As Xml.XmlNamespaceManager
        Dim NameTable As New Xml.NameTable
        Dim NamespaceManager As New Xml.XmlNamespaceManager(NameTable)
        NamespaceManager.AddNamespace("rdf", "http://www.w3.org/1999/02/22-rdf-syntax-ns#")
        NamespaceManager.AddNamespace("vCard", "http://www.w3.org/2001/vcard-rdf/3.0#")
        Return NamespaceManager
    End Function
    Private Function NodeParseType(ByVal Node As Xml.XmlNode) As String
        ' GetNamedItem matches the qualified name as written, so the attribute must use the rdf
        ' prefix. An absent attribute gives an empty string.
        Dim att As Xml.XmlAttribute = Node.Attributes.GetNamedItem("rdf:parseType")
        If Not att Is Nothing Then
            Return att.Value
        Else
            Return String.Empty
        End If
    End Function
    Private Function NodeIsResourceType(ByVal Node As Xml.XmlNode) As Boolean
        Return NodeParseType(Node) = "Resource"
    End Function
    ''' <summary>
    ''' Collects the text after '#' in each child rdf:type's rdf:resource; a resource ending in
    ''' #work adds work. Values with no '#', or with more than one, are skipped. The Dictionary
    ''' drops duplicates, and its Keys collection is returned untyped to the For Each loops in the
    ''' type parsers.
    ''' </summary>
    Public Function rdfParseNodeTypes(ByVal Node As Xml.XmlNode)
        Dim Values As New Dictionary(Of String, Boolean)
        Dim TypeNode As Xml.XmlNode
        Dim att As Xml.XmlAttribute
        For Each TypeNode In Node.SelectNodes("rdf:type", Me.GetXmlNamespaceManager)
            att = TypeNode.Attributes.GetNamedItem("rdf:resource")
            If Not att Is Nothing Then
                Dim a() As String = Split(att.Value, "#")
                If UBound(a) = 1 Then
                    Values(a(1)) = True
                End If
            End If
        Next
        Return (Values.Keys)
    End Function
    Private Sub vCardParseEmailType(ByVal Email As VCardEmail, ByVal EmailType As String)
        ' Matching is case-sensitive and unknown words are ignored. internet and x400 overwrite
        ' EmailType, so the last one seen wins, while pref only sets Preferred.
        Select Case EmailType
            Case "internet"
                Email.EmailType = VCardEmailType.vetInternet
            Case "x400"
                Email.EmailType = VCardEmailType.vetX400
            Case "pref"
                Email.Preferred = True
        End Select
    End Sub
    Private Sub vCardParseEmailTypes(ByVal Email As VCardEmail, ByVal Node As Xml.XmlNode)
        Dim Value As Object
        For Each Value In rdfParseNodeTypes(Node)
            vCardParseEmailType(Email, Value)
        Next
    End Sub
    Private Sub vCardParseEmail(ByVal vCard As VCard, ByVal Node As Xml.XmlNode)
        Dim Email As New VCardEmail
        ' The attribute value is passed whole, not split on '#', so it only takes effect when it
        ' holds a bare word such as internet.
        Dim att As Xml.XmlAttribute = Node.Attributes.GetNamedItem("rdf:type")
        If Not att Is Nothing Then
            Me.vCardParseEmailType(Email, att.Value)
        End If
        ' With parseType Resource, the address sits in an rdf:value child beside the rdf:type
        ' children; otherwise the node's own content is the address. AllowMultiValue keeps a
        ' container of addresses as a list.
        If NodeIsResourceType(Node) Then
            vCardParseEmailTypes(Email, Node)
            Email.Email = FindNodeValue(Node, "rdf:value", True)
        Else
            Email.Email = GetNodeValue(Node, True)
        End If
        vCard.Emails.Add(Email)
    End Sub
    ''' <summary>
    ''' Flags are ORed, so type words accumulate; voice then work sets vptVoice in PhoneType and
    ''' vplWork in PhoneLocation. Unknown words are ignored.
    ''' </summary>
    Private Sub vCardParsePhoneType(ByVal Phone As VCardPhone, ByVal PhoneType As String)
        Select Case PhoneType
            Case "voice" : Phone.PhoneType = Phone.PhoneType Or VCardPhoneType.vptVoice
            Case "fax" : Phone.PhoneType = Phone.PhoneType Or VCardPhoneType.vptFax
            Case "video" : Phone.PhoneType = Phone.PhoneType Or VCardPhoneType.vptVideo
            Case "pager" : Phone.PhoneType = Phone.PhoneType Or VCardPhoneType.vptPager
            Case "bbs" : Phone.PhoneType = Phone.PhoneType Or VCardPhoneType.vptBBS
            Case "modem" : Phone.PhoneType = Phone.PhoneType Or VCardPhoneType.vptModem
            Case "home" : Phone.PhoneLocation = Phone.PhoneLocation Or VCardPhoneLocation.vplHome
            Case "work" : Phone.PhoneLocation = Phone.PhoneLocation Or VCardPhoneLocation.vplWork
            Case "cell" : Phone.PhoneLocation = Phone.PhoneLocation Or VCardPhoneLocation.vplCell
            Case "car" : Phone.PhoneLocation = Phone.PhoneLocation Or VCardPhoneLocation.vplCar
            Case "pref" : Phone.Preferred = True
            Case "msg" : Phone.PhoneAttributes = Phone.PhoneAttributes Or VCardPhoneAttributes.vpaMessageSupport
            Case "isdn" : Phone.PhoneAttributes = Phone.PhoneAttributes Or VCardPhoneAttributes.vpaISDN
            Case "pcs" : Phone.PhoneAttributes = Phone.PhoneAttributes Or VCardPhoneAttributes.vpaPCS
        End Select
    End Sub
    Private Sub vCardParsePhoneTypes(ByVal Phone As VCardPhone, ByVal Node As Xml.XmlNode)
        Dim Value As Object
        For Each Value In rdfParseNodeTypes(Node)
            Me.vCardParsePhoneType(Phone, Value)
        Next
    End Sub
    Private Sub vCardParsePhone(ByVal vCard As VCard, ByVal Node As Xml.XmlNode)
        Dim Phone As New VCardPhone
        Dim att As Xml.XmlAttribute = Node.Attributes.GetNamedItem("rdf:type")
        If Not att Is Nothing Then
            Me.vCardParsePhoneType(Phone, att.Value)
        End If
        ' This follows the same layout as vCardParseEmail. A Resource node supplies its types from
        ' rdf:type children and its number from rdf:value; otherwise the node's content is the
        ' number.
        If NodeIsResourceType(Node) Then
            Me.vCardParsePhoneTypes(Phone, Node)
            Phone.Number = FindNodeValue(Node, "rdf:value", True)
        Else
            Phone.Number = GetNodeValue(Node, True)
        End If
        vCard.Phones.Add(Phone)
    End Sub
    ''' <summary>
    ''' Parts are read without AllowMultiValue, so a container gives its first entry's RdfValue and
    ''' a missing part gives Nothing. Types come from rdf:type children whatever the parseType.
    ''' </summary>
    Private Function vCardAddressFromNode(ByVal Node As Xml.XmlNode) As VCardAddress
        Dim RetAddress As New VCardAddress
        RetAddress.Street = FindNodeValue(Node, "vCard:Street").Value
        RetAddress.City = FindNodeValue(Node, "vCard:Locality").Value
        RetAddress.PostalCode = FindNodeValue(Node, "vCard:Pcode").Value
        RetAddress.Country = FindNodeValue(Node, "vCard:Country").Value
        RetAddress.Region = FindNodeValue(Node, "vCard:Region").Value

        ' Here comes the Address Type parsing part which is based on the old vCardAddressTypeParsing
        ' altered and adapted to rdf!
        Dim TypeNode As Xml.XmlNode
        Dim att As Xml.XmlAttribute
        For Each TypeNode In Node.SelectNodes("rdf:type", Me.GetXmlNamespaceManager)
            att = TypeNode.Attributes.GetNamedItem("rdf:resource")
            If Not att Is Nothing Then
                Dim a() As String = Split(att.Value, "#")
                ' The '#fragment' rule matches rdfParseNodeTypes. Duplicates change nothing here
                ' because the flags are ORed, and unlisted fragments are ignored.
                If UBound(a) = 1 Then
                    Select Case a(1)
                        Case "home" : RetAddress.AddressType = RetAddress.AddressType Or VCardAddressType.vatHome
                        Case "work" : RetAddress.AddressType = RetAddress.AddressType Or VCardAddressType.vatWork
                        Case "parcel" : RetAddress.AddressType = RetAddress.AddressType Or VCardAddressType.vatDelivery
                        Case "postal" : RetAddress.AddressType = RetAddress.AddressType Or VCardAddressType.vatPostal
                    End Select
                End If
            End If
        Next
        Return RetAddress
    End Function
    Private Sub vCardParseAddress(ByVal vCard As VCard, ByVal Node As Xml.XmlNode)
        vCard.Addresses.Add(vCardAddressFromNode(Node))
    End Sub
    Private Sub vCardParseName(ByVal vCard As VCard, ByVal Node As Xml.XmlNode)
        ' Missing name parts leave their fields Nothing, since FindNodeValue yields an empty
        ' RdfValue.
        vCard.FamilyName = FindNodeValue(Node, "vCard:Family").Value
        vCard.GivenName = FindNodeValue(Node, "vCard:Given").Value
        vCard.OtherName = FindNodeValue(Node, "vCard:Other").Value
        vCard.NamePrefix = FindNodeValue(Node, "vCard:Prefix").Value
        vCard.NameSuffix = FindNodeValue(Node, "vCard:Suffix").Value
    End Sub
    ''' <summary>
    ''' Only direct children are examined, and unmatched names are ignored. Repeated scalar elements
    ''' overwrite earlier ones, while ADR, TEL and EMAIL each append. X-MANAGER and AGENT recurse
    ''' with the child as the new vCard node, so a nested card is read from that child's own
    ''' children.
    ''' </summary>
    Public Function vCardFromNode(ByVal vCardNode As Xml.XmlNode) As VCard
        Dim RetVCard As New VCard
        Dim Val As Object
        Dim Node As Xml.XmlNode
        For Each Node In vCardNode.ChildNodes
            ' Matching is on the qualified name as written, so the document must use the vCard
            ' and vCardCalvetro prefixes. Another prefix for the same namespace is skipped.
            Select Case Node.Name
                Case "vCard:FN" : RetVCard.DisplayName = GetNodeValue(Node).Value
                Case "vCard:N" : vCardParseName(RetVCard, Node)
                Case "vCard:ADR" : vCardParseAddress(RetVCard, Node)
                ' A missing or malformed birthday leaves BirthDay Nothing through GetISO8601Date.
                Case "vCard:BDAY" : RetVCard.BirthDay = GetISO8601Date(GetNodeValue(Node).Value)
                Case "vCard:TITLE" : RetVCard.JobTitle = GetNodeValue(Node).Value
                ' ROLE, ORG, X-LOCATION and UID store whole RdfValue objects rather than their
                ' Value. ROLE and Orgunit also keep containers as lists.
                Case "vCard:ROLE" : RetVCard.JobRole = GetNodeValue(Node, True)
                Case "vCard:ORG" : RetVCard.OrganisationName = FindNodeValue(Node, "vCard:Orgname") : RetVCard.OrganisationUnit = FindNodeValue(Node, "vCard:Orgunit", True)
                Case "vCard:TEL" : vCardParsePhone(RetVCard, Node)
                Case "vCard:EMAIL" : vCardParseEmail(RetVCard, Node)
                Case "vCardCalvetro:X-MANAGER" : RetVCard.Manager = vCardFromNode(Node)
                Case "vCardCalvetro:X-LOCATION" : RetVCard.Location = GetNodeValue(Node)
                Case "vCardCalvetro:X-WAB-GENDER" : RetVCard.Gender = GetNodeValue(Node).Value
                Case "vCard:AGENT" : RetVCard.Agent = vCardFromNode(Node)
                Case "vCard:UID" : RetVCard.UID = GetNodeValue(Node)
                Case "vCard:REV"
                    Val = GetNodeValue(Node).Value
                    ' REV text that IsDate rejects is skipped, so LastModified keeps its previous
                    ' value.
                    If IsDate(Val) Then
                        RetVCard.LastModified = Val
                    End If
                Case "vCard:URL" : RetVCard.WebSite = GetNodeValue(Node).Value
                Case "vCard:NOTE" : RetVCard.Note = GetNodeValue(Node).Value
            End Select
        Next
        Return RetVCard
    End Function
End Class
