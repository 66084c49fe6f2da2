' Pulls RDF-encoded vCards from the server's CRMVCard.aspx page and writes them into the default
' Outlook contacts folder. Each public Synchronize method resets the cancel flag and error text,
' asks LoadRdf for a document with its own query string, and passes a valid document to
' SyncDocToOutlook. SyncDocToOutlook parses each rdf:Description into a VCard, matches Outlook
' contacts by last and first name, and fills new or matching contacts through
' FillContactFromVCard. Progress and failures go out through OnAction and OnError. A handler can
' set Cancel to stop loading or syncing, and the outcome stays readable through Canceled and
' ErrorText.
Option Explicit On
Imports System.Xml
Imports Microsoft.Office.Interop
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Utils
Imports Microsoft.VisualBasic
Public Class VCardPersister

    ''' <summary>
    ''' Raised before the load and before each contact. Cancel is passed by reference as _cancel, so
    ''' a handler that sets it True stops the run and leaves Canceled True.
    ''' </summary>
    Public Event OnAction(ByVal Action As VCardSyncAction, ByVal ExtraData As Object, ByRef Cancel As Boolean)
    ''' <summary>
    ''' Raised when loading fails or the reply is not RDF. ExtraData carries the requested URL, and
    ''' the same text is kept in the ErrorText property.
    ''' </summary>
    Public Event OnError(ByVal Action As VCardSyncAction, ByVal ErrorText As String, ByVal ExtraData As Object)

    ''' <summary>
    ''' Must be set before any Synchronize call; while it is Nothing those calls return without
    ''' loading anything.
    ''' </summary>
    Public olApplication As Outlook.Application
    ''' <summary>
    ''' Base URL to which /docs/CRMVCard.aspx and a query string are appended.
    ''' </summary>
    Public SynergyHome As String
    Public Destination As VCardSyncDestination

    Private _errorText As String
    Private _cancel As Boolean
    ''' <summary>
    ''' Read in FillContactFromVCard, where ExcludePersonalAddress leaves the contact's home address
    ''' fields as they were.
    ''' </summary>
    Private _downloadContactOption As VCardDownloadContactOption

    Public Property DownloadContactOption() As VCardDownloadContactOption
        Get
            Return _downloadContactOption
        End Get
        Set(ByVal value As VCardDownloadContactOption)
            _downloadContactOption = value
        End Set
    End Property

    Public ReadOnly Property ErrorText() As String
        Get
            Return _errorText
        End Get
    End Property

    Public ReadOnly Property Canceled() As Boolean
        Get
            Return _cancel
        End Get
    End Property

    ''' <summary>
    ''' For an Index above Count, a new empty VCardEmail is returned in place of an entry; the two
    ''' functions below do the same for addresses and phone numbers.
    ''' </summary>
    Private Function GetEmailEntry(ByVal _phones As VCardEmailCollection, ByVal Index As Integer) As VCardEmail
        If Index <= _phones.Count Then
            Return _phones(Index)
        Else
            Return New VCardEmail
        End If
    End Function

    Private Function GetAddressEntry(ByVal Addresses As VCardAddressCollection, ByVal Index As Integer) As VCardAddress
        If Index <= Addresses.Count Then
            Return Addresses(Index)
        Else
            Return New VCardAddress
        End If
    End Function

    ''' <summary>
    ''' Returns the entry's Number, or Nothing when Index is above Count.
    ''' </summary>
    Private Function GetPhoneEntryNumber(ByVal Phones As VCardPhoneCollection, ByVal Index As Integer) As Object
        If Index <= Phones.Count Then
            Return Phones(Index).Number
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Gives an empty VCardEmail for Nothing so callers can read its fields without a null check;
    ''' the two Check functions below do the same for addresses and phones.
    ''' </summary>
    Private Function CheckNullEmail(ByVal Email As VCardEmail) As VCardEmail
        If Email Is Nothing Then
            CheckNullEmail = New VCardEmail
        Else
            CheckNullEmail = Email
        End If
    End Function

    Private Function CheckNullAddress(ByVal Address As VCardAddress) As VCardAddress
        If Address Is Nothing Then
            CheckNullAddress = New VCardAddress
        Else
            CheckNullAddress = Address
        End If
    End Function

    Private Function CheckNullPhone(ByVal Phone As VCardPhone) As VCardPhone
        If Phone Is Nothing Then
            CheckNullPhone = New VCardPhone
        Else
            CheckNullPhone = Phone
        End If
    End Function

    ''' <summary>
    ''' Copies one VCard onto an Outlook contact field by field. Most fields are overwritten with
    ''' empty values when the card has no matching data, except where a guard below skips the
    ''' assignment.
    ''' </summary>
    Private Sub FillContactFromVCard(ByVal contact As Outlook.ContactItem, _
                        ByVal card As VCard, _
                        ByVal isNew As Boolean)
        ' The Extract calls below remove entries from these collections, so they work on clones
        ' and leave the card's own lists whole. The clones are shallow and share their entry
        ' objects with the card.
        Dim phones As VCardPhoneCollection = CType(card.Phones.Clone, VCardPhoneCollection)
        Dim emails As VCardEmailCollection = CType(card.Emails.Clone, VCardEmailCollection)
        Dim addresses As VCardAddressCollection = CType(card.Addresses.Clone, VCardAddressCollection)

        contact.MiddleName = card.OtherName

        ' A contact whose Profession is exactly "--" keeps it; otherwise the job role overwrites
        ' it when the card has one.
        If contact.Profession <> "--" Then
            If card.JobRole IsNot Nothing Then
                contact.Profession = CType(card.JobRole.value, String)
            End If
        End If

        contact.Body = CType(card.Note, String)

        contact.LastName = card.FamilyName
        contact.FirstName = card.GivenName
        contact.Title = card.NamePrefix
        contact.Suffix = card.NameSuffix
        ' Only a parseable birthday is copied; otherwise the contact keeps its existing Birthday.
        If IsDate(card.BirthDay) Then
            contact.Birthday = CType(card.BirthDay, Date)
        End If

        contact.JobTitle = CType(card.JobTitle, String)
        ' The card's gender value is converted directly to Outlook's OlGender enum.
        contact.Gender = CType(card.Gender, Outlook.OlGender)

        contact.WebPage = card.WebSite

        ' Takes the first work address. When there is none, CheckNullAddress supplies an empty
        ' one, and the business fields are set from that.
        Dim workAddress As VCardAddress = CheckNullAddress(addresses.ExtractAddress(VCardAddressType.vatWork, True, True))
        contact.BusinessAddressPostOfficeBox = workAddress.PoBox
        contact.BusinessAddressStreet = workAddress.Street
        contact.BusinessAddressPostalCode = workAddress.PostalCode
        contact.BusinessAddressCity = workAddress.City
        contact.BusinessAddressState = workAddress.Region
        contact.BusinessAddressCountry = workAddress.Country
        workAddress = Nothing

        If Me._downloadContactOption <> VCardDownloadContactOption.ExcludePersonalAddress Then
            Dim homeAddress As VCardAddress = CheckNullAddress(addresses.ExtractAddress(VCardAddressType.vatHome, True, True))
            contact.HomeAddressPostOfficeBox = homeAddress.PoBox
            contact.HomeAddressStreet = homeAddress.Street
            contact.HomeAddressPostalCode = homeAddress.PostalCode
            contact.HomeAddressCity = homeAddress.City
            contact.HomeAddressState = homeAddress.Region
            contact.HomeAddressCountry = homeAddress.Country
            homeAddress = Nothing
        End If

        ' Delivery addresses go into Outlook's Other address fields.
        Dim deliveryAddress As VCardAddress = CheckNullAddress(addresses.ExtractAddress(VCardAddressType.vatDelivery, True, True))
        contact.OtherAddressPostOfficeBox = deliveryAddress.PoBox
        contact.OtherAddressStreet = deliveryAddress.Street
        contact.OtherAddressPostalCode = deliveryAddress.PostalCode
        contact.OtherAddressCity = deliveryAddress.City
        contact.OtherAddressState = deliveryAddress.Region
        contact.OtherAddressCountry = deliveryAddress.Country
        deliveryAddress = Nothing

        ' Only one internet address is copied, into Email1.
        Dim email1 As VCardEmail = CheckNullEmail(emails.ExtractEmail(VCardEmailType.vetInternet, True, True))
        contact.Email1Address = CType(email1.Email.Value, String)
        email1 = Nothing

        Dim phone As VCardPhone

        ' MobileTelephoneNumber
        phone = phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplWork Or VCardPhoneLocation.vplCell)
        If phone Is Nothing Then
            phone = phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplCell)
        End If
        contact.MobileTelephoneNumber = CType(CheckNullPhone(phone).Number.Value, String)

        ' CarTelephoneNumber
        phone = phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplWork Or VCardPhoneLocation.vplCar)
        If phone Is Nothing Then
            phone = phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplCar)
        End If
        contact.CarTelephoneNumber = CType(CheckNullPhone(phone).Number.Value, String)

        ' ISDN
        phone = phones.ExtractPhone(VCardPhoneType.vptVoice, 0, VCardPhoneAttributes.vpaISDN)
        If CheckNullPhone(phone).Number IsNot Nothing Then
            contact.ISDNNumber = CType(CheckNullPhone(phone).Number.Value, String)
        End If

        ' PhoneNumber
        contact.BusinessTelephoneNumber = _
            CType(CheckNullPhone(phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplWork)).Number.Value, String)
        ' Each ExtractPhone call removes what it returns. This second work voice lookup therefore
        ' gets the next match after the number used for BusinessTelephoneNumber, or an empty value
        ' when there is none.
        contact.Business2TelephoneNumber = _
            CType(CheckNullPhone(phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplWork)).Number.Value, String)
        contact.BusinessFaxNumber = _
            CType(CheckNullPhone(phones.ExtractPhone(VCardPhoneType.vptFax, VCardPhoneLocation.vplWork)).Number.Value, String)
        contact.HomeTelephoneNumber = _
            CType(CheckNullPhone(phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplHome)).Number.Value, String)


        ' As with Business2, the first home voice number went to HomeTelephoneNumber, so this
        ' lookup gets the next one.
        contact.Home2TelephoneNumber = _
            CType(CheckNullPhone(phones.ExtractPhone(VCardPhoneType.vptVoice, VCardPhoneLocation.vplHome)).Number.Value, String)
        contact.HomeFaxNumber = _
            CType(CheckNullPhone(phones.ExtractPhone(VCardPhoneType.vptFax, VCardPhoneLocation.vplHome)).Number.Value, String)

        ' Company Information
        contact.CompanyName = CType(card.OrganisationName.value, String)
        ' Only the first organisation unit value is used as the department.
        contact.Department = CType(card.OrganisationUnit.GetValue(0), String)
        If card.Location IsNot Nothing Then
            contact.OfficeLocation = CType(card.Location.value, String)
        End If
        ' A missing manager or agent clears the Outlook name. The assistant phone is written only
        ' when an agent exists, and it comes from a clone of the agent's phones so the agent's
        ' list stays whole.
        If card.Manager Is Nothing Then
            contact.ManagerName = String.Empty
        Else
            contact.ManagerName = card.Manager.DisplayName
        End If
        If card.Agent Is Nothing Then
            contact.AssistantName = String.Empty
        Else
            contact.AssistantName = card.Agent.DisplayName
            contact.AssistantTelephoneNumber = _
                CType(CheckNullPhone(card.Agent.Phones.Clone().ExtractPhone(VCardPhoneType.vptVoice)).Number.Value, String)
        End If

    End Sub

    ''' <summary>
    ''' Builds the CRMVCard.aspx URL from SynergyHome and Params and offers it to OnAction for
    ''' cancelling. It then fetches the URL as XML and accepts the reply only if it has the RDF
    ''' shape. Any failure sets ErrorText, raises OnError with the URL and returns Nothing.
    ''' </summary>
    Private Function LoadRdf(ByVal Params As String) As XmlDocument
        Dim doc As XmlDocument

        RaiseEvent OnAction(VCardSyncAction.vsaLoadData, Me.SynergyHome & "/docs/CRMVCard.aspx" & Params, _cancel)
        If _cancel Then
            Return Nothing
        End If

        doc = New XmlDocument
        Try
            doc = WebUtil.RetrieveXml(Me.SynergyHome & "/docs/CRMVCard.aspx" & Params)
        Catch ex As Exception
            _errorText = ex.Message
            RaiseEvent OnError(VCardSyncAction.vsaLoadData, _errorText, _
                                Me.SynergyHome & "/docs/CRMVCard.aspx" & Params)
            Return Nothing
        End Try

        Dim RdfOK As Boolean
        ' The accepted shape is exactly two top-level nodes: the xml declaration, then the rdf:RDF
        ' root. Any other count leaves RdfOK at its default of False, so a reply with a leading
        ' comment node (three children) is rejected.
        If doc.ChildNodes.Count = 2 Then
            RdfOK = doc.ChildNodes(0).Name = "xml" And _
                    doc.ChildNodes(1).Name = "rdf:RDF"
        End If

        If Not RdfOK Then
            _errorText = "The data is not a valid RDF document"
            RaiseEvent OnError(VCardSyncAction.vsaLoadData, _errorText, _
                                Me.SynergyHome & "/docs/CRMVCard.aspx" & Params)

            Return Nothing
        End If

        Return doc
    End Function

    Private Function LoadMyContacts() As XmlDocument
        Return LoadRdf("?VCAction=4&Format=rdf")
    End Function

    Private Function LoadMyResources() As XmlDocument
        Return LoadRdf("?VCAction=2&Format=rdf")
    End Function

    ''' <summary>
    ''' Walks every rdf:Description under the RDF root, using the parser's namespace manager for the
    ''' rdf prefix, and writes each card into the default contacts folder.
    ''' </summary>
    Private Sub SyncDocToOutlook(ByVal doc As XmlDocument)
        Dim iAddCt As Integer = 0
        Dim contactFolder As Outlook.MAPIFolder = _
                olApplication.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim parser As New VCardParser
        Dim nodes As Xml.XmlNodeList = doc.SelectNodes("rdf:RDF/rdf:Description", _
                                                        parser.GetXmlNamespaceManager)
        Dim contact As Outlook.ContactItem
        For Each node As Xml.XmlNode In nodes
            Dim card As VCard = parser.vCardFromNode(node)
            ' Cancel is checked once per card, so contacts already saved stay saved when a handler
            ' cancels.
            RaiseEvent OnAction(VCardSyncAction.vsaSyncContact, card.DisplayName, _cancel)
            If _cancel Then
                Exit Sub
            End If
            ' Contacts are matched on calvetro last and first name. Embedded quotes are doubled for
            ' the filter syntax, so O"Brien becomes "O""Brien".
            Dim foundContacts As Outlook.Items = _
                    contactFolder.Items.Restrict("[LastName] = " & """" & Replace(card.FamilyName, """", """""") & """ " & _
                                     "And [FirstName] = " & """" & _
                                     Replace(card.GivenName, """", """""") & """")
            ' With no name match, a new contact is created and saved. Otherwise every contact with
            ' that last and first name is overwritten from the same card.
            If foundContacts.Count = 0 Then
                ' Create a contact
                contact = CType(contactFolder.Items.Add, Outlook.ContactItem)
                FillContactFromVCard(contact, card, True)
                contact.Save()
            Else
                For Each contact In foundContacts
                    FillContactFromVCard(contact, card, True)
                    contact.Save()
                    iAddCt += 1
                    ' Before the next matching contact, the card is parsed again from the same
                    ' node. Each further match is then filled from a newly built card instead of
                    ' one already run through FillContactFromVCard.
                    If foundContacts.Count <> iAddCt Then
                        card = parser.vCardFromNode(node)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each Synchronize method clears the cancel flag and error text first, so Canceled and
    ''' ErrorText describe only the latest run.
    ''' </summary>
    Public Sub SynchronizeMyResources()
        _cancel = False
        _errorText = ""
        If olApplication IsNot Nothing Then
            Dim doc As XmlDocument = LoadMyResources()
            If doc IsNot Nothing Then
                SyncDocToOutlook(doc)
            End If
        End If
    End Sub

    Public Sub SynchronizeMyContacts()
        _cancel = False
        _errorText = ""
        If olApplication IsNot Nothing Then
            Dim doc As XmlDocument = LoadMyContacts()
            If doc IsNot Nothing Then
                SyncDocToOutlook(doc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' sFilterParam is appended unchanged after the fixed query string, so it must carry its own
    ''' &amp; separator and encoding.
    ''' </summary>
    Public Sub SynchronizeResourcesWithFilter(ByVal sFilterParam As String)
        _cancel = False
        _errorText = ""
        If olApplication IsNot Nothing Then
            Dim doc As XmlDocument = LoadRdf("?VCAction=5&Format=rdf" & sFilterParam)
            If doc IsNot Nothing Then
                SyncDocToOutlook(doc)
            End If
        End If
    End Sub

    Public Sub SynchronizeContactsWithFilter(ByVal sFilterParam As String)
        _cancel = False
        _errorText = ""
        If olApplication IsNot Nothing Then
            Dim doc As XmlDocument = LoadRdf("?VCAction=6&Format=rdf" & sFilterParam)
            If doc IsNot Nothing Then
                SyncDocToOutlook(doc)
            End If
        End If
    End Sub
End Class
