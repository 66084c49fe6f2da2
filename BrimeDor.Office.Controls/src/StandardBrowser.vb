' Gives each standard browser kind a fixed Integer code, so callers can pick a case by name and
' still pass or store it as a number.
Imports BrimeDor.Office.Client

''' <summary>
''' Every member has an explicit value, so reordering or inserting members leaves existing codes
''' unchanged. No member is 50 or 59 through 63, so casting those integers gives a value with no
''' name.
''' </summary>
Public Enum StandardBrowser As Integer
    ''' <summary>
    ''' Zero is the default of any unassigned variable of this enum, so it reads as Empty.
    ''' </summary>
    Empty = 0
    Resource = 1
    Item = 2
    Account = 3
    Document = 4
    Project = 5
    Division = 6
    Reseller = 7
    Country = 8
    State = 9
    Language = 10
    Sector = 11
    SubSector = 12
    AccountManager = 13
    Classification = 14
    Rating = 15
    Source = 16
    Size = 17
    DivisionNoClear = 18
    AccountByDivision = 19
    Currency = 20
    JobTitle = 21
    Title = 22
    CostCenter = 23
    DocumentGroup = 24
    DocmentCategory = 25
    DocumentSubCategory = 26
    ItemAssortment = 27
    Template = 28
    CRMAccountType = 29
    CRMAccountStatus = 30
    DocumentType = 31
    ItemAssortmentRetCode = 32
    SerialNumber = 33
    DocumentGroupWithClear = 34
    RequestType = 35
    Contact = 36
    Document37 = 37
    Document38 = 38
    DocumentWithVersion = 39
    Document40 = 40
    DocumentVersion = 41
    DocumentTypeNoVersion = 42
    Document43 = 43
    ItemActive = 44
    ItemActiveFuture = 45
    Transaction = 46
    ProjectMember = 47
    CountryActive = 48
    CompanyCostcenter = 49
    DocumentAttachmentCountForExcel = 51
    DocumentAttachmentCountForWord = 52
    DocumentAttachment = 53
    Attachments = 54
    Opportunity = 55
    HRRole = 56
    AssortmentReleases = 57
    DocumentTypesAll = 58
    DocumentAttachmentCountForPPoint = 64
    DocumentWithAttachment = 65
End Enum
