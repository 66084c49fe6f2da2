''' <summary>How an RdfValue holds its data: one value, or a container of values.</summary>
Public Enum RdfValueType
    rvtSingle
    rvtBag
    rvtSequence
    rvtAlt
End Enum

<Flags()> Public Enum VCardPhoneType
    vptVoice = 1
    vptFax = 2
    vptVideo = 4
    vptPager = 8
    vptBBS = 16
    vptModem = 32
End Enum

<Flags()> Public Enum VCardPhoneLocation
    vplHome = 1
    vplWork = 2
    vplCell = 4
    vplCar = 8
End Enum

<Flags()> Public Enum VCardPhoneAttributes
    vpaMessageSupport = 1
    vpaISDN = 2
    vpaPCS = 4
End Enum

<Flags()> Public Enum VCardAddressType
    vatHome = 1
    vatWork = 2
    vatDelivery = 4
    vatPostal = 8
End Enum

''' <summary>An e-mail address without a type counts as an internet address.</summary>
Public Enum VCardEmailType
    vetInternet
    vetX400
End Enum

Public Enum VCardSyncAction
    vsaLoadData
    vsaSyncContact
End Enum

Public Enum VCardSyncDestination
    vsdContacts
End Enum

Public Enum VCardDownloadContactOption
    IncludePersonalAddress
    ExcludePersonalAddress
End Enum

''' <summary>One person's card, as VCardParser reads it from vCard RDF.</summary>
Public Class VCard
    Public Property DisplayName As String
    Public Property FamilyName As String
    Public Property GivenName As String
    Public Property OtherName As String
    Public Property NamePrefix As String
    Public Property NameSuffix As String
    Public Property BirthDay As Object
    Public Property JobTitle As Object
    Public Property JobRole As RdfValue
    Public Property OrganisationName As RdfValue
    Public Property OrganisationUnit As RdfValue
    Public Property Location As RdfValue
    Public Property Gender As Object
    Public Property UID As RdfValue
    Public Property LastModified As Object
    Public Property WebSite As String
    Public Property Note As Object
    Public Property Manager As VCard
    Public Property Agent As VCard
    Public Property Phones As New VCardPhoneCollection
    Public Property Emails As New VCardEmailCollection
    Public Property Addresses As New VCardAddressCollection
End Class

Public Class VCardPhone
    Public Property Number As New RdfValue
    Public Property PhoneType As VCardPhoneType
    Public Property PhoneLocation As VCardPhoneLocation
    Public Property PhoneAttributes As VCardPhoneAttributes
    Public Property Preferred As Boolean

    ''' <summary>Takes the first number of a multi-valued phone out as a phone of its own with the same types.</summary>
    Public Function ExtractPhone() As VCardPhone
        Dim phone As VCardPhone = DirectCast(MemberwiseClone(), VCardPhone)
        phone.Number = TakeFirst(Me.Number)
        Return phone
    End Function

    Public Sub Dump()
        Debug.WriteLine(String.Format("{0} {1} {2} {3}{4}", Number.Value, PhoneType, PhoneLocation, PhoneAttributes, If(Preferred, " pref", "")))
    End Sub

    ''' <summary>
    ''' Removes the first item of a container value (a list of RdfValues, as the parser keeps it)
    ''' and returns it; a container left with one item becomes that single value.
    ''' </summary>
    Friend Shared Function TakeFirst(ByRef value As RdfValue) As RdfValue
        Dim items As ArrayList = DirectCast(value.Value, ArrayList)
        Dim first As RdfValue = DirectCast(items(0), RdfValue)
        items.RemoveAt(0)
        If items.Count = 1 Then value = DirectCast(items(0), RdfValue)
        Return first
    End Function
End Class

Public Class VCardEmail
    Public Property Email As New RdfValue
    Public Property EmailType As VCardEmailType
    Public Property Preferred As Boolean
End Class

Public Class VCardAddress
    Public Property Street As Object
    Public Property City As Object
    Public Property PostalCode As Object
    Public Property Country As Object
    Public Property Region As Object
    Public Property PoBox As Object
    Public Property AddressType As VCardAddressType
    Public Property Preferred As Boolean
End Class

''' <summary>
''' E-mail addresses; ExtractEmail takes what it returns out of the list, so repeated calls hand
''' out successive matches.
''' </summary>
Public Class VCardEmailCollection
    Inherits List(Of VCardEmail)
    Implements ICloneable

    ''' <summary>The first address of the type, preferred ones first; one value at a time of a multi-valued one.</summary>
    Public Function ExtractEmail(ByVal EmailType As VCardEmailType, Optional ByVal PreferredFirst As Boolean = True, Optional ByVal SplitValues As Boolean = True) As VCardEmail
        Dim found As VCardEmail = Me.Where(Function(e) e.EmailType = EmailType).OrderBy(Function(e) If(PreferredFirst AndAlso e.Preferred, 0, 1)).FirstOrDefault()
        If found Is Nothing Then Return Nothing
        If SplitValues AndAlso found.Email.Type <> RdfValueType.rvtSingle Then
            Dim value As RdfValue = found.Email
            Dim taken As New VCardEmail With {.Email = VCardPhone.TakeFirst(value), .EmailType = found.EmailType, .Preferred = found.Preferred}
            found.Email = value
            Return taken
        End If
        Remove(found)
        Return found
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim copy As New VCardEmailCollection
        copy.AddRange(Me)
        Return copy
    End Function
End Class

''' <summary>
''' Addresses; ExtractAddress takes what it returns out of the list, so repeated calls hand out
''' successive matches.
''' </summary>
Public Class VCardAddressCollection
    Inherits List(Of VCardAddress)
    Implements ICloneable

    ''' <summary>
    ''' The first address of the type, preferred ones first. MatchAllAttributes asks for every flag
    ''' of AddressType; otherwise one of them is enough.
    ''' </summary>
    Public Function ExtractAddress(ByVal AddressType As VCardAddressType, Optional ByVal MatchAllAttributes As Boolean = True, Optional ByVal PreferredFirst As Boolean = True) As VCardAddress
        Dim found As VCardAddress = Me.Where(Function(a) If(MatchAllAttributes, (a.AddressType And AddressType) = AddressType, (a.AddressType And AddressType) <> 0)) _
                                      .OrderBy(Function(a) If(PreferredFirst AndAlso a.Preferred, 0, 1)).FirstOrDefault()
        If found IsNot Nothing Then Remove(found)
        Return found
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim copy As New VCardAddressCollection
        copy.AddRange(Me)
        Return copy
    End Function
End Class
