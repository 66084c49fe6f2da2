' Builds a Word task pane that lists mail merge fields for either the HR side or the CRM side,
' chosen by the Key call parameter, and lets the user drag a field into the active document.
' OnStart reads the user's roles, calls InitHRMFields or InitCRMFields to fill one FieldRecords
' collection per area, turns each collection into a collapsed list, and stores every record in the
' shared AllMailMergeFields cache. InitCRMFields first calls GetFreeFieldList, which downloads
' free field definitions as XML into three fixed-size slot arrays. The CRM lists then read those
' arrays by index. A drop on any list reaches listDragDropComplete, which inserts the named merge
' field at the Word selection and may prompt the user to run the merge again. The role flags, slot
' arrays and wordDoc are instance state, and each must be set before the step that reads it.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports System.Xml

Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.OfficeModel
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.Dialogs
Imports BrimeDor.Office.Client.Utils
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Core

<PlugIn("MailMerge", "", OfficeApplication.Word)> _
Partial Public Class MailMerge

    ''' <summary>
    ''' Vertical layout offset. UpdatePlugInLayout sets it back to 0 on a redraw, but only once the
    ''' pane has started.
    ''' </summary>
    Private _CurrentTop As Int32

    ''' <summary>
    ''' The document that was active when OnStart ran. A drop is handled only while Word's active
    ''' document has the same Name, and the merge field is always inserted into this document, not
    ''' into whichever window received the drop.
    ''' </summary>
    Private wordDoc As Microsoft.Office.Interop.Word.Document
    ''' <summary>
    ''' Flat list of every record shown in the pane, across all areas. OnStart clears and refills
    ''' it, then stores this same ArrayList in the application cache under AllMailMergeFields, so
    ''' the cache entry and this field refer to one list object.
    ''' </summary>
    Private m_FieldRecords As ArrayList = New ArrayList

    ''' <summary>
    ''' Role and function-right flags, each read once in OnStart from OfficeCore.Resource.
    ''' InitHRMFields does not read these individual flags; it reads only the combined bolA and bolM
    ''' below.
    ''' </summary>
    Private IsHRRole As Boolean
    Private IsAHRRole As Boolean
    Private IsGMRole As Boolean
    Private IsManagerRole As Boolean
    Private IsFunc153 As Boolean
    ''' <summary>
    ''' bolA is set for HR, HR assistant or the restricted-items function right. bolM is bolA
    ''' widened with the general manager role. Both start False and are set in OnStart just before
    ''' InitHRMFields, which uses them to leave out sensitive HR entries.
    ''' </summary>
    Private bolA As Boolean
    Private bolM As Boolean

    ''' <summary>
    ''' One collection per HR area, created with the instance and filled by InitHRMFields. OnStart
    ''' clears only m_FieldRecords before it builds a list from each of these, not the collections
    ''' themselves.
    ''' </summary>
    Private _HRMVacancyFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMApplicantFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMCostCenterFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMCurrentFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMFreeFieldsFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMAccountsFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMOrganizationFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMEmploymentFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMPrivateFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMOfficeFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _HRMPersonalFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords

    Private _CRMFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    ''' <summary>
    ''' CRM area collections, filled by InitCRMFields. OnStart turns each one into a list in the
    ''' order it names them, from General through to Quotation owner.
    ''' </summary>
    Private _CRMGeneralFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMAddressFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMAccountManagerFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMContactFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMResellerFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMDivisionFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMQuotationFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMQuotationLinesFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords
    Private _CRMQuotationOwnerFieldRecords As New Office.OfficeModel.MailMergeModel.Data.FieldRecords

    ''' <summary>
    ''' The account, address and contact caps set the slot counts that InitCRMFields reads one
    ''' by one. Changing a cap means changing the matching If blocks too.
    ''' </summary>
    Private Const MAX_FREE_ACCOUNT_SIZE As Integer = 55

    ''' <summary>
    ''' The address cap gives 20 slots. GetFreeFieldList stops storing Address rows at this cap, and
    ''' InitCRMFields reads indexes 0 to 19.
    ''' </summary>
    Private Const MAX_FREE_ADDRESS_SIZE As Integer = 20
    ''' <summary>
    ''' The contact cap also gives 20 slots, with the same role as the address cap but for Contact
    ''' rows and the contact list.
    ''' </summary>
    Private Const MAX_FREE_CONTACT_SIZE As Integer = 20
    ''' <summary>
    ''' Each array has one row per slot and two columns. For example, New String(54, 1) gives 55
    ''' rows, with column 0 for the code and column 1 for the description.
    ''' </summary>
    Private _freeAccount As String(,) = New String(MAX_FREE_ACCOUNT_SIZE - 1, 1) {}
    ''' <summary>
    ''' Address slot array, 20 rows by 2 columns, sized from the cap so that its upper row index is
    ''' 19.
    ''' </summary>
    Private _freeAddress As String(,) = New String(MAX_FREE_ADDRESS_SIZE - 1, 1) {}
    ''' <summary>
    ''' Contact slot array, sized in the same way as the address array. GetFreeFieldList resets all
    ''' of its rows to empty strings before filling them.
    ''' </summary>
    Private _freeContact As String(,) = New String(MAX_FREE_CONTACT_SIZE - 1, 1) {}
    ''' <summary>
    ''' Semicolon-joined descriptions, built by GetFreeFieldList from column 1 of each slot array.
    ''' They start as Nothing and are appended to on every call, never reset.
    ''' </summary>
    Private _freeAccountString As String
    Private _freeAddressString As [String]
    Private _freeContactString As [String]

    ''' <summary>
    ''' Sets up the designer controls and names the pane from its PlugIn attribute. The field lists
    ''' are not built here; OnStart builds them once CallParameters and the active document are
    ''' available.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim attrib As PlugInAttribute = CType(Attribute.GetCustomAttribute(GetType(MailMerge), GetType(PlugInAttribute)), PlugInAttribute)
        ' Name and Caption both come from the PlugIn attribute on this class ("MailMerge"), so
        ' the attribute and the pane name can't drift apart.
        Me.Name = attrib.Name
        Me.Caption = attrib.Name
        ' The bottom hint panel starts hidden. The list then fills the space above it.
        Me.Panel2.Visible = False

    End Sub

    ''' <summary>
    ''' Navigation is always allowed before the pane is shown. Any failure while setting it is
    ''' ignored.
    ''' </summary>
    Protected Overrides Sub OnBeforeNavigateTo()
        Try
            ' AllowNavigation is a property of the base pane. Setting it inside Try means a
            ' failure leaves navigation as it was, without stopping the navigation itself.
            Me.AllowNavigation = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists the merge fields of the group that the caller passes as Key ("HRM", else CRM), one
    ''' list per area, for the active document; a field dragged from a list becomes a merge field
    ''' of the document. All listed fields are kept in the "AllMailMergeFields" cache for the merge.
    ''' </summary>
    Protected Overrides Sub OnStart()
        ' The active document is captured once for this start. Word raises an error here when no
        ' document is open, and OnStart then ends before any list is built or the cache is
        ' touched.
        wordDoc = CType(OfficeWrapper.OfficeApplication, Word.Application).ActiveDocument
        IsHRRole = OfficeCore.Resource.IsUserInRole(Common.UserRole.HR)
        ' Each role is checked separately so the flags can be combined below. Only the combined
        ' values decide which entries appear.
        IsAHRRole = OfficeCore.Resource.IsUserInRole(Common.UserRole.HRAssistant)
        IsGMRole = OfficeCore.Resource.IsUserInRole(Common.UserRole.GeneralManager)
        ' The function right is checked alongside the roles. It counts towards bolA in the same
        ' way as the HR roles do.
        IsFunc153 = OfficeCore.Resource.CheckFunction(Common.FunctionRight.ViewRestrictedHRMItemsInSearch)
        ' Example: a general manager with no HR role and no function right gets bolA False and
        ' bolM True. That user sees the birth, marriage and affix fields, but not the private
        ' address, probation or employment status fields.
        bolA = IsHRRole OrElse IsAHRRole OrElse IsFunc153
        ' bolM can never be False while bolA is True, because it includes bolA. A user who sees
        ' the private fields therefore always sees the birth and marriage fields as well.
        bolM = bolA OrElse IsGMRole

        ' Pairs of header text and collection, kept in a list so that the display order is exactly
        ' the order of the add calls below.
        Dim areas As New List(Of KeyValuePair(Of String, Office.OfficeModel.MailMergeModel.Data.FieldRecords))
        ' Small lambda that wraps a header and its collection in a KeyValuePair and appends the
        ' pair to areas. It keeps each branch to one line per group of areas.
        Dim add = Sub(header As String, records As Office.OfficeModel.MailMergeModel.Data.FieldRecords) areas.Add(New KeyValuePair(Of String, Office.OfficeModel.MailMergeModel.Data.FieldRecords)(header, records))
        ' CallParameters may be Nothing, and AndAlso keeps the indexer from being touched in that
        ' case. Only a Key equal to HRM selects the HR lists. Any other key, or no parameters at
        ' all, falls through to the CRM lists, which also fetch the free field definitions from
        ' the web site.
        If CallParameters IsNot Nothing AndAlso CStr(CallParameters("Key")) = "HRM" Then
            InitHRMFields()
            ' HR areas appear in this order, with Personal first. Personal is the list that gets
            ' expanded after the loop.
            add("Personal", _HRMPersonalFieldRecords) : add("Office", _HRMOfficeFieldRecords) : add("Private", _HRMPrivateFieldRecords)
            add("Employment", _HRMEmploymentFieldRecords) : add("Organization", _HRMOrganizationFieldRecords) : add("Accounts", _HRMAccountsFieldRecords)
            ' Free fields, Current and Cost center come after the employee record areas. Applicant
            ' and Vacancy close the HR set.
            add("Free fields", _HRMFreeFieldsFieldRecords) : add("Current", _HRMCurrentFieldRecords) : add("Cost center", _HRMCostCenterFieldRecords)
            add("Applicant", _HRMApplicantFieldRecords) : add("Vacancy", _HRMVacancyFieldRecords)
        Else
            ' The CRM branch calls InitCRMFields, whose first step needs the web site. Any failure
            ' there ends OnStart before the size, the lists or the cache are set.
            InitCRMFields()
            ' The CRM order starts with General, which becomes the expanded list.
            add("General", _CRMGeneralFieldRecords) : add("Address", _CRMAddressFieldRecords) : add("Account manager", _CRMAccountManagerFieldRecords)
            add("Contact", _CRMContactFieldRecords) : add("Reseller", _CRMResellerFieldRecords) : add("Division", _CRMDivisionFieldRecords)
            ' The three quotation areas come last, in the order quotation, lines, owner.
            add("Quotation", _CRMQuotationFieldRecords) : add("Quotation lines", _CRMQuotationLinesFieldRecords) : add("Quotation owner", _CRMQuotationOwnerFieldRecords)
        End If

        ' The pane is sized to its container before the lists are added. The size change raises
        ' Resize, and the handler fits the list collection under the header panel.
        Me.Size = New Size(ContainerWidth, ContainerHeight)
        ' Cleared before the loop so that the cache gets only the records of this start.
        m_FieldRecords.Clear()
        For Each area In areas
            ' One ListBoxControl per area. It gets the header text and the key-value pairs of its
            ' collection, so the list shows whatever InitHRMFields or InitCRMFields added for that
            ' area.
            Dim list As New ListBoxControl(area.Key, area.Value.GetAllRecordsAsKeyValuePair())
            ' Every list shares the same handler, so a drop from any area ends in
            ' listDragDropComplete with the dragged text.
            AddHandler list.DragDropComplete, AddressOf listDragDropComplete
            ' Lists are added to the collection in the order of areas, which sets their order on
            ' screen.
            Me.ListBoxWithHeaderCollection1.Controls.Add(list)
            ' All lists start collapsed. The first one is expanded after the loop, so only one
            ' area is open when the pane appears.
            list.Collapse()
            ' The records of every area go into the flat list. The cache therefore holds HR
            ' records or CRM records from this start, never both.
            m_FieldRecords.AddRange(area.Value.GetAllRecords())
        Next
        ' Controls(0) is cast to ListBoxControl, so the first child of the collection must be one
        ' of these lists. When the collection starts empty, that child is the Personal or General
        ' list. Both branches add at least one area, so index 0 always exists after the loop.
        CType(Me.ListBoxWithHeaderCollection1.Controls(0), ListBoxControl).Expand()
        ' The cache entry is replaced on each start. After a switch from HR to CRM, it holds only
        ' the CRM records.
        Client.ApplicationRuntime.Cache("AllMailMergeFields") = m_FieldRecords
    End Sub

    Protected Overrides Sub OnRebuild()
        ' A rebuild always asks for a redraw. UpdatePlugInLayout's only effect is to reset
        ' _CurrentTop, and only after the pane has started.
        UpdatePlugInLayout(True)
    End Sub
#Region "HRM"
    ''' <summary>
    ''' Builds the HR field lists, grouped by record area. The bolA and bolM flags decide which
    ''' sensitive entries appear, so they must hold their final values before this runs.
    ''' </summary>
    Private Sub InitHRMFields()
        ' Each Add gets a tag key, the label shown in the list, an HR_ merge field name and a
        ' column name. Labels come from Term.String, which is given a term number and English
        ' text.
        With Me._HRMPersonalFieldRecords
            ' The first two entries use the resource ID and user name, with columns colID and
            ' colUserName. The remaining personal entries use col plus the field name.
            .Add("HRMTag1", Calvetro.OfficeCore.Term.String(24759, "Resource ID"), "HR_Personal_ResourceId", "colID")
            .Add("HRMTag2", Calvetro.OfficeCore.Term.String(8928, "User name"), "HR_Personal_UserName", "colUserName")
            .Add("HRMTag3", Calvetro.OfficeCore.Term.String(23700, "Full name"), "HR_Personal_FullName", "colName")
            .Add("HRMTag4", Calvetro.OfficeCore.Term.String(1673, "First name"), "HR_Personal_FirstName", "colFirstName")
            .Add("HRMTag5", Calvetro.OfficeCore.Term.String(1337, "Initials"), "HR_Personal_Initials", "colInitials")
            .Add("HRMTag6", Calvetro.OfficeCore.Term.String(207, "Last name"), "HR_Personal_LastName", "colLastName")
            .Add("HRMTag7", Calvetro.OfficeCore.Term.String(11310, "Maiden name"), "HR_Personal_MaidenName", "colMaidenName")
            .Add("HRMTag8", Calvetro.OfficeCore.Term.String(30003, "Middle Name"), "HR_Personal_MiddleName", "colMiddleName")
            .Add("HRMTag9", Calvetro.OfficeCore.Term.String(15216, "Prefix"), "HR_Personal_Prefix", "colPrefix")
            ' Title maps to the abbreviated form, TitleAbbr. The salutation and the title
            ' description are separate entries directly below it.
            .Add("HRMTag10", Calvetro.OfficeCore.Term.String(1672, "Title"), "HR_Personal_TitleAbbr", "colTitleAbbr")
            .Add("HRMTag11", Calvetro.OfficeCore.Term.String(35268, "Salutation"), "HR_Personal_TitleSalutation", "colTitleSalutation")
            .Add("HRMTag12", Calvetro.OfficeCore.Term.String(35269, "Title description"), "HR_Personal_TitleDescription", "colTitleDescription")
            ' Gender is the last entry before the first bolM block, so a user without bolM sees it
            ' followed directly by Nationality.
            .Add("HRMTag13", Calvetro.OfficeCore.Term.String(30718, "Gender"), "HR_Personal_Gender", "colGender")
            ' Birth, marriage and affix fields are listed only when bolM is True. bolM is a
            ' field that starts False, so it must be set before InitHRMFields runs or these
            ' entries are left out.
            If bolM Then
                ' A "Long" entry joins two terms, e.g. "Date of birth" and "Long" give "Date
                ' of birth (Long)". It maps to a separate merge field and column from the
                ' short entry.
                .Add("HRMTag14", Calvetro.OfficeCore.Term.String(3026, "Date of birth") + " (" + Calvetro.OfficeCore.Term.String(21765, "Long") + ")", "HR_Personal_BirthDateLong", "colDOBL")
                ' The short Date of birth entry uses the same term as the Long entry above, but
                ' maps to HR_Personal_BirthDate and colDOB.
                .Add("HRMTag15", Calvetro.OfficeCore.Term.String(3026, "Date of birth"), "HR_Personal_BirthDate", "colDOB")
                .Add("HRMTag16", Calvetro.OfficeCore.Term.String(23695, "Place of birth"), "HR_Personal_PlaceOfBirth", "colPlaceBirth")
            End If
            ' Nationality and language are listed for every user. Only the blocks guarded by bolM
            ' are left out.
            .Add("HRMTag17", Calvetro.OfficeCore.Term.String(29282, "Nationality"), "HR_Personal_Nationality", "colNationality")
            .Add("HRMTag18", Calvetro.OfficeCore.Term.String(1675, "Language"), "HR_Personal_Language", "colLanguage")
            If bolM Then
                ' Marital status opens the second bolM block, ahead of the Long and short marriage
                ' date pair.
                .Add("HRMTag19", Calvetro.OfficeCore.Term.String(13288, "Marital status"), "HR_Personal_MaritalState", "colMarital")
                ' Same Long pattern as the birth date. The label is joined with + because both
                ' parts are strings.
                .Add("HRMTag20", Calvetro.OfficeCore.Term.String(31250, "Date married") + " (" + Calvetro.OfficeCore.Term.String(21765, "Long") + ")", "HR_Personal_MarriageDateLong", "colMarriedDateL")
                .Add("HRMTag21", Calvetro.OfficeCore.Term.String(31250, "Date married"), "HR_Personal_MarrageDate", "colMarriedDate")
            End If
            ' Tag keys are fixed strings with gaps (there is no HRMTag22), so a tag can't be
            ' worked out from an entry's position.
            .Add("HRMTag23", Calvetro.OfficeCore.Term.String(6995, "Main location"), "HR_Personal_MainLoc", "colContractLoc")
            ' Single-line If form: only this Affix entry depends on bolM. The country of origin
            ' entry after it does not.
            If bolM Then .Add("HRMTag24", Calvetro.OfficeCore.Term.String(35270, "Affix"), "HR_Personal_Affix", "colAffix")
            ' Without bolM, the Personal list ends up with 16 entries: HRMTag1 to 13, 17, 18, 23
            ' and 25.
            .Add("HRMTag25", Calvetro.OfficeCore.Term.String(1970, "Country of origin"), "HR_Personal_CountryOfOrigin", "colCountryOfOrigin")
        End With

        ' Office contact details are listed for every user. No role flag is read in this block,
        ' which gives 20 entries from HRMTag26 to HRMTag45.
        With Me._HRMOfficeFieldRecords
            .Add("HRMTag26", Calvetro.OfficeCore.Term.String(1339, "Telephone"), "HR_Office_Telephone", "colPhone")
            .Add("HRMTag27", Calvetro.OfficeCore.Term.String(9610, "Location"), "HR_Office_Location", "colOfficeLoc")
            .Add("HRMTag28", Calvetro.OfficeCore.Term.String(7719, "Street"), "HR_Office_Street", "colOfficeStreet")
            .Add("HRMTag29", Calvetro.OfficeCore.Term.String(9973, "Number"), "HR_Office_Number", "colOfficeNumber")
            .Add("HRMTag30", Calvetro.OfficeCore.Term.String(32355, "Suffix"), "HR_Office_Suffix", "colOfficeSuffix")
            .Add("HRMTag31", Calvetro.OfficeCore.Term.String(3025, "Extension"), "HR_Office_Extension", "colExtension")
            .Add("HRMTag32", Calvetro.OfficeCore.Term.String(14561, "Room"), "HR_Office_Room", "colRoom")
            .Add("HRMTag33", Calvetro.OfficeCore.Term.String(24549, "Mobile"), "HR_Office_Mobile", "colMobile")
            ' The IP address, mobile shortcut and ISP account entries sit among the phone and
            ' address entries rather than in a group of their own.
            .Add("HRMTag34", Calvetro.OfficeCore.Term.String(93, "IP Address"), "HR_Office_IPAddress", "colOfficeIPAddress")
            .Add("HRMTag35", Calvetro.OfficeCore.Term.String(35271, "Mobile shortcut number"), "HR_Office_MobileShortcut", "colOfficeMobileShortcut")
            .Add("HRMTag36", Calvetro.OfficeCore.Term.String(95, "ISP Account"), "HR_Office_ISPAccount", "colOfficeISPAccount")
            .Add("HRMTag37", Calvetro.OfficeCore.Term.String(5804, "E-mail"), "HR_Office_Email", "colEmail")
            .Add("HRMTag38", Calvetro.OfficeCore.Term.String(5793, "Fax"), "HR_Office_Fax", "colOfficeFax")
            .Add("HRMTag39", Calvetro.OfficeCore.Term.String(9180, "Address 2"), "HR_Office_Address2", "colOfficeAddress2")
            .Add("HRMTag40", Calvetro.OfficeCore.Term.String(1664, "Postcode"), "HR_Office_Postcode", "colOfficePostcode")
            .Add("HRMTag41", Calvetro.OfficeCore.Term.String(1889, "City"), "HR_Office_City", "colOfficeCity")

            ' State code, state, country and time zone close the office address, each with a
            ' colOffice column.
            .Add("HRMTag42", Calvetro.OfficeCore.Term.String(34963, "State code"), "HR_Office_StateCode", "colOfficeStateCode")
            .Add("HRMTag43", Calvetro.OfficeCore.Term.String(23733, "State"), "HR_Office_State", "colOfficeState")
            .Add("HRMTag44", Calvetro.OfficeCore.Term.String(2356, "Country"), "HR_Office_Country", "colOfficeCountry")
            .Add("HRMTag45", Calvetro.OfficeCore.Term.String(646, "Time zone"), "HR_Office_TimeZone", "colOfficeTimeZone")

        End With

        With Me._HRMPrivateFieldRecords
            ' The private address, probation, banking limit and birth prefix/affix fields are
            ' listed only when bolA is True. Workstation address, internet and race are listed
            ' whatever bolA holds.
            If bolA Then
                ' The Private list reuses the Office list's terms for Street, Number, Suffix and
                ' the rest, so the same label can appear under both headers. The HR_Private_ and
                ' HR_Office_ merge names keep them apart.
                .Add("HRMTag46", Calvetro.OfficeCore.Term.String(7719, "Street"), "HR_Private_Street", "colAddress1")
                .Add("HRMTag47", Calvetro.OfficeCore.Term.String(9973, "Number"), "HR_Private_Number", "colNumber")
                .Add("HRMTag48", Calvetro.OfficeCore.Term.String(32355, "Suffix"), "HR_Private_Suffix", "colSuffix")
                .Add("HRMTag49", Calvetro.OfficeCore.Term.String(1664, "Postcode"), "HR_Private_Postcode", "colZipCode")
                .Add("HRMTag50", Calvetro.OfficeCore.Term.String(1889, "City"), "HR_Private_City", "colCity")
                .Add("HRMTag51", Calvetro.OfficeCore.Term.String(34963, "State code"), "HR_Private_StateCode", "colStateCode")
                .Add("HRMTag52", Calvetro.OfficeCore.Term.String(23733, "State"), "HR_Private_State", "colState")
                .Add("HRMTag53", Calvetro.OfficeCore.Term.String(2356, "Country"), "HR_Private_Country", "colCountry")
                .Add("HRMTag54", Calvetro.OfficeCore.Term.String(1339, "Telephone"), "HR_Private_Telephone", "colPhoneHome")
                .Add("HRMTag55", Calvetro.OfficeCore.Term.String(24549, "Mobile"), "HR_Private_Mobile", "colMobilePrivate")
                .Add("HRMTag56", Calvetro.OfficeCore.Term.String(5793, "Fax"), "HR_Private_Fax", "colFaxHome")
                .Add("HRMTag57", Calvetro.OfficeCore.Term.String(9180, "Address 2"), "HR_Private_Address2", "colAddress2")
                .Add("HRMTag58", Calvetro.OfficeCore.Term.String(35272, "Address extra"), "HR_Private_AddressExtra", "colAddressExtra")
                .Add("HRMTag59", Calvetro.OfficeCore.Term.String(5804, "E-mail"), "HR_Private_Email", "colEmailHome")
                ' The probation entries sit inside the first bolA block, at its end, after the
                ' private address and contact entries.
                .Add("HRMTag60", Calvetro.OfficeCore.Term.String(29491, "Probation period"), "HR_Private_ProbationPeriod", "colProbationPeriod")
                .Add("HRMTag61", Calvetro.OfficeCore.Term.String(29517, "Probation period type"), "HR_Private_ProbationType", "colProbationType")
                .Add("HRMTag62", Calvetro.OfficeCore.Term.String(29516, "Probation end date"), "HR_Private_ProbationEndDate", "colProbationEnd")

            End If
            ' Workstation address and internet sit between the two bolA blocks. For a user without
            ' bolA, the Private list holds only these two entries and Race, 3 in all.
            .Add("HRMTag63", Calvetro.OfficeCore.Term.String(30510, "Workstation address"), "HR_Private_WorkstationAddr", "colWorkstationAddr")
            .Add("HRMTag64", Calvetro.OfficeCore.Term.String(25174, "Internet"), "HR_Private_Internet", "colInternet")
            If bolA Then

                ' For a user with bolA, the Private list order is the address block, workstation,
                ' internet, these three entries, then Race, 23 entries from HRMTag46 to HRMTag68.
                .Add("HRMTag65", Calvetro.OfficeCore.Term.String(35273, "Banking limit"), "HR_Private_BankingLimit", "colBankingLimit")
                .Add("HRMTag66", Calvetro.OfficeCore.Term.String(35274, "Birth prefix"), "HR_Private_BirthPrefix", "colBirthPrefix")
                .Add("HRMTag67", Calvetro.OfficeCore.Term.String(35275, "Birth affix"), "HR_Private_BirthAffix", "colBirthAffix")
            End If

            ' Race comes after the second bolA block and is listed whatever bolA holds.
            .Add("HRMTag68", Calvetro.OfficeCore.Term.String(15524, "Race"), "HR_Private_Race", "colRace")
        End With

        With Me._HRMEmploymentFieldRecords
            ' Type is the only employment entry above the bolA block.
            .Add("HRMTag69", Calvetro.OfficeCore.Term.String(3801, "Type"), "HR_Employment_Type", "colType")
            ' Employment status, start, exit, FTE, contract end, ratings and system access
            ' need bolA. Type, vacancy start date and application stage are always listed.
            If bolA Then
                .Add("HRMTag70", Calvetro.OfficeCore.Term.String(4332, "Status"), "HR_Employment_Status", "colStatus")
                .Add("HRMTag71", Calvetro.OfficeCore.Term.String(3392, "Start date") + " (" + Calvetro.OfficeCore.Term.String(21765, "Long") + ")", "HR_Employment_StartDateLong", "colEmpStartDateL")
                .Add("HRMTag72", Calvetro.OfficeCore.Term.String(3392, "Start date"), "HR_Employment_StartDate", "colEmpStartDate")
                .Add("HRMTag73", Calvetro.OfficeCore.Term.String(35276, "Exit date") + " (" + Calvetro.OfficeCore.Term.String(21765, "Long") + ")", "HR_Employment_ExitDateLong", "colInactiveL")
                .Add("HRMTag74", Calvetro.OfficeCore.Term.String(35276, "Exit date"), "HR_Employment_ExitDate", "colInactive")
                ' FTE sits between the exit dates and the contract end dates, all inside the bolA
                ' block.
                .Add("HRMTag75", Calvetro.OfficeCore.Term.String(30024, "FTE"), "HR_Employment_FTE", "colFTE")
                .Add("HRMTag76", Calvetro.OfficeCore.Term.String(30514, "Contract end date") + " (" + Calvetro.OfficeCore.Term.String(21765, "Long") + ")", "HR_Employment_ContractEndLong", "colContractEndDateL")
                .Add("HRMTag77", Calvetro.OfficeCore.Term.String(30514, "Contract end date"), "HR_Employment_ContractEnd", "colContractEndDate")
                .Add("HRMTag78", Calvetro.OfficeCore.Term.String(15496, "Current rating"), "HR_Employment_CurrentRating", "colRatingCurrent")
                .Add("HRMTag79", Calvetro.OfficeCore.Term.String(15559, "Previous rating"), "HR_Employment_PreviousRating", "colRatingPrevious")
                ' System access is the last gated employment entry.
                .Add("HRMTag80", Calvetro.OfficeCore.Term.String(35277, "System access"), "HR_Employment_SystemAccess", "colSystemAccess")
            End If
            ' Without bolA, the Employment list has three entries: Type, Vacancy start date and
            ' Application stage.
            .Add("HRMTag81", Calvetro.OfficeCore.Term.String(15475, "Vacancy start date"), "HR_Employment_VacancyStartDate", "colVacancyStartDate")

            ' The label joins two terms with a space rather than using the bracketed Long form.
            ' For example, Application and Stage give Application Stage.
            .Add("HRMTag82", Calvetro.OfficeCore.Term.String(6201, "Application") & " " & Calvetro.OfficeCore.Term.String(15707, "Stage"), "HR_Employment_ApplicationStage", "colApplicationStage")
        End With

        ' No role flag is read for the organization, accounts, free field, current, cost center,
        ' applicant or vacancy lists. Every user who opens the HR pane sees all of their entries.
        With Me._HRMOrganizationFieldRecords
            .Add("HRMTag83", Calvetro.OfficeCore.Term.String(29537, "Job title"), "HR_Organization_JobTitle", "colJobTitle")
            .Add("HRMTag84", Calvetro.OfficeCore.Term.String(64, "Division"), "HR_Organization_Division", "colDivision")

            .Add("HRMTag85", Calvetro.OfficeCore.Term.String(209, "Security level"), "HR_Organization_SecurityLevel", "colSecurityLevel")

            .Add("HRMTag86", Calvetro.OfficeCore.Term.String(23643, "Job level"), "HR_Organization_JobLevel", "colJobLevel")

            .Add("HRMTag87", Calvetro.OfficeCore.Term.String(29538, "Job group"), "HR_Organization_JobGroup", "colJobGroup")
            .Add("HRMTag88", Calvetro.OfficeCore.Term.String(352, "Job activity"), "HR_Organization_JobActivity", "colJobActivity")
            ' The organization cost center entry maps to colCostcenter. The separate Cost center
            ' area further down lists class entries, not this field.
            .Add("HRMTag89", Calvetro.OfficeCore.Term.String(8494, "Cost center"), "HR_Organization_CostCenter", "colCostcenter")
            .Add("HRMTag90", Calvetro.OfficeCore.Term.String(210, "Focus"), "HR_Organization_Focus", "colFocus")
            .Add("HRMTag91", Calvetro.OfficeCore.Term.String(29906, "Manager"), "HR_Organization_Manager", "colManager")
            .Add("HRMTag92", Calvetro.OfficeCore.Term.String(35278, "Manager Job title"), "HR_Organization_ManagerJobTitle", "colManagerJobTitle")
            .Add("HRMTag93", Calvetro.OfficeCore.Term.String(262, "Purchase limit"), "HR_Organization_PurchaseLimit", "colPurchaseLimit")
            .Add("HRMTag94", Calvetro.OfficeCore.Term.String(54, "Assistant"), "HR_Organization_Assistant", "colAssistant")
        End With

        ' Bank account, social security and card entries come first. The expiration date follows
        ' the same Long/short pairing as the other dates, with the Long entry first.
        With Me._HRMAccountsFieldRecords
            .Add("HRMTag95", Calvetro.OfficeCore.Term.String(9179, "Bank account 1"), "HR_Accounts_BankAccount1", "colAccountsBankAccount1")
            .Add("HRMTag96", Calvetro.OfficeCore.Term.String(9198, "Bank account 2"), "HR_Accounts_BankAccount2", "colAccountsBankAccount2")
            .Add("HRMTag97", Calvetro.OfficeCore.Term.String(30007, "Social security no."), "HR_Accounts_SocialSecurityNo", "colAccountsSocialSecurityNo")
            .Add("HRMTag98", Calvetro.OfficeCore.Term.String(11334, "Creditor no."), "HR_Accounts_CreditorNo", "colAccountsCreditorNo")
            .Add("HRMTag99", Calvetro.OfficeCore.Term.String(29644, "Credit card no."), "HR_Accounts_CreditCardNo", "colAccountsCreditCardNo")
            .Add("HRMTag100", Calvetro.OfficeCore.Term.String(29643, "Credit card type"), "HR_Accounts_CreditCardType", "colAccountsCreditCardType")
            .Add("HRMTag101", Calvetro.OfficeCore.Term.String(22247, "Expiration date") + " (" + Calvetro.OfficeCore.Term.String(21765, "Long") + ")", "HR_Accounts_ExpirationDateLong", "colAccountsExpirationDateL")
            .Add("HRMTag102", Calvetro.OfficeCore.Term.String(22247, "Expiration date"), "HR_Accounts_Expirationdate", "colAccountsExpirationdate")
            ' The VAT number closes the accounts list at HRMTag103. The next fixed HR tag used is
            ' HRMTag134, so tag numbers don't run on between these two areas.
            .Add("HRMTag103", Calvetro.OfficeCore.Term.String(1138, "VAT Number"), "HR_Accounts_VATNumber", "colVatNumber")
        End With

        With Me._HRMFreeFieldsFieldRecords

            ' HR free field labels are literal English text and are not passed through
            ' Term.String. Date fields come in Long/short pairs, so HRMHrmsFree1-10 cover five
            ' dates, 11-15 numbers, 16-20 yes/no and 21-25 text.
            .Add("HRMHrmsFree1", "Label of Date field 1 (Long)", "HR_FreeField_DateField1Long", "colFreeField01L")
            .Add("HRMHrmsFree2", "Label of Date field 1", "HR_FreeField_DateField1", "colFreeField01")
            .Add("HRMHrmsFree3", "Label of Date field 2 (Long)", "HR_FreeField_DateField2Long", "colFreeField02L")
            .Add("HRMHrmsFree4", "Label of Date field 2", "HR_FreeField_DateField2", "colFreeField02")
            .Add("HRMHrmsFree5", "Label of Date field 3 (Long)", "HR_FreeField_DateField3Long", "colFreeField03L")
            .Add("HRMHrmsFree6", "Label of Date field 3", "HR_FreeField_DateField3", "colFreeField03")
            .Add("HRMHrmsFree7", "Label of Date field 4 (Long)", "HR_FreeField_DateField4Long", "colFreeField04L")
            .Add("HRMHrmsFree8", "Label of Date field 4", "HR_FreeField_DateField4", "colFreeField04")
            .Add("HRMHrmsFree9", "Label of Date field 5 (Long)", "HR_FreeField_DateField5Long", "colFreeField05L")
            .Add("HRMHrmsFree10", "Label of Date field 5", "HR_FreeField_DateField5", "colFreeField05")

            ' Column names run on from the date fields. The five date pairs use colFreeField01 to
            ' 05, each with an L form, so Number field 1 takes colFreeField06. HRMHrmsFree11 maps
            ' to colFreeField06 and HRMHrmsFree25 to colFreeField20.
            .Add("HRMHrmsFree11", "Label of Number field 1", "HR_FreeField_NumberField1", "colFreeField06")
            .Add("HRMHrmsFree12", "Label of Number field 2", "HR_FreeField_NumberField2", "colFreeField07")
            .Add("HRMHrmsFree13", "Label of Number field 3", "HR_FreeField_NumberField3", "colFreeField08")
            .Add("HRMHrmsFree14", "Label of Number field 4", "HR_FreeField_NumberField4", "colFreeField09")
            .Add("HRMHrmsFree15", "Label of Number field 5", "HR_FreeField_NumberField5", "colFreeField10")

            ' Yes/no entries HRMHrmsFree16 to 20 use columns colFreeField11 to 15.
            .Add("HRMHrmsFree16", "Label of YesNoField 1", "HR_FreeField_YesNoField1", "colFreeField11")
            .Add("HRMHrmsFree17", "Label of YesNoField 2", "HR_FreeField_YesNoField2", "colFreeField12")
            .Add("HRMHrmsFree18", "Label of YesNoField 3", "HR_FreeField_YesNoField3", "colFreeField13")
            .Add("HRMHrmsFree19", "Label of YesNoField 4", "HR_FreeField_YesNoField4", "colFreeField14")
            .Add("HRMHrmsFree20", "Label of YesNoField 5", "HR_FreeField_YesNoField5", "colFreeField15")

            ' Text entries close the range with colFreeField16 to 20, the last free column.
            .Add("HRMHrmsFree21", "Label of TextField 1", "HR_FreeField_TextField1", "colFreeField16")
            .Add("HRMHrmsFree22", "Label of TextField 2", "HR_FreeField_TextField2", "colFreeField17")
            .Add("HRMHrmsFree23", "Label of TextField 3", "HR_FreeField_TextField3", "colFreeField18")
            .Add("HRMHrmsFree24", "Label of TextField 4", "HR_FreeField_TextField4", "colFreeField19")
            .Add("HRMHrmsFree25", "Label of TextField 5", "HR_FreeField_TextField5", "colFreeField20")

        End With

        With Me._HRMCurrentFieldRecords
            ' The current date entries use literal labels. They have both a Long and a short
            ' form, like the other date fields.
            .Add("HRMTag134", "Date (Long)", "HR_Current_Date_Long", "colCurrentDateL")
            .Add("HRMTag135", "Date", "HR_Current_Date_Short", "colCurrentDate")
        End With

        ' Cost center classes use the literal labels Class 01 to Class 04 rather than terms. Each
        ' has its own merge name and column.
        With Me._HRMCostCenterFieldRecords
            .Add("HRMTag136", "Class 01", "HR_CostCenter_Class01", "colCostCenterClass01")
            .Add("HRMTag137", "Class 02", "HR_CostCenter_Class02", "colCostCenterClass02")
            .Add("HRMTag138", "Class 03", "HR_CostCenter_Class03", "colCostCenterClass03")
            .Add("HRMTag139", "Class 04", "HR_CostCenter_Class04", "colCostCenterClass04")
        End With

        ' Applicant entries repeat many of the personal, employment and office labels, but with
        ' HR_Applicant_ merge names and colApplicant columns, from HRMTag140 to HRMTag175.
        With Me._HRMApplicantFieldRecords
            .Add("HRMTag140", Calvetro.OfficeCore.Term.String(35444, "Applicant ID"), "HR_Applicant_ApplicantId", "colApplicantResourceId")
            .Add("HRMTag141", Calvetro.OfficeCore.Term.String(23700, "Full name"), "HR_Applicant_FullName", "colApplicantFullName")
            .Add("HRMTag142", Calvetro.OfficeCore.Term.String(1673, "First name"), "HR_Applicant_FirstName", "colApplicantFirstName")
            .Add("HRMTag143", Calvetro.OfficeCore.Term.String(207, "Last name"), "HR_Applicant_LastName", "colApplicantLastName")
            .Add("HRMTag144", Calvetro.OfficeCore.Term.String(11310, "Maiden name"), "HR_Applicant_MaidenName", "colApplicantMaidenName")
            .Add("HRMTag145", Calvetro.OfficeCore.Term.String(30003, "Middle Name"), "HR_Applicant_MiddleName", "colApplicantMiddleName")
            .Add("HRMTag146", Calvetro.OfficeCore.Term.String(1672, "Title"), "HR_Applicant_TitleAbbr", "colApplicantTitleAbbr")

            .Add("HRMTag147", Calvetro.OfficeCore.Term.String(30718, "Gender"), "HR_Applicant_Gender", "colApplicantGender")
            .Add("HRMTag148", Calvetro.OfficeCore.Term.String(15496, "Current rating"), "HR_Applicant_Rating", "colApplicantRating")
            ' The applicant birth date has only a short form. There is no Long pair in this area.
            .Add("HRMTag149", Calvetro.OfficeCore.Term.String(3026, "Date of birth"), "HR_Applicant_BirthDate", "colApplicantBirthDate")
            .Add("HRMTag150", Calvetro.OfficeCore.Term.String(34957, "Job title code"), "HR_Applicant_JobTitlecode", "colApplicantJobTitlecode")
            .Add("HRMTag151", Calvetro.OfficeCore.Term.String(64, "Division"), "HR_Applicant_Division", "colApplicantDivision")
            .Add("HRMTag152", Calvetro.OfficeCore.Term.String(8494, "Cost center"), "HR_Applicant_CostCenter", "colApplicantCostCenter")
            .Add("HRMTag153", Calvetro.OfficeCore.Term.String(210, "Focus"), "HR_Applicant_Focus", "colApplicantFocus")
            .Add("HRMTag154", Calvetro.OfficeCore.Term.String(15497, "Application phase"), "HR_Applicant_Applicationphase", "colApplicantApplicationphase")
            .Add("HRMTag155", Calvetro.OfficeCore.Term.String(29906, "Manager"), "HR_Applicant_Manager", "colApplicantManager")
            .Add("HRMTag156", Calvetro.OfficeCore.Term.String(209, "Security level"), "HR_Applicant_SecurityLevel", "colApplicantSecurityLevel")
            .Add("HRMTag157", Calvetro.OfficeCore.Term.String(15559, "Previous rating"), "HR_Applicant_PreviousRating", "colApplicantPreviousRating")
            .Add("HRMTag158", Calvetro.OfficeCore.Term.String(3801, "Type"), "HR_Applicant_Type", "colApplicantType")
            .Add("HRMTag159", Calvetro.OfficeCore.Term.String(4332, "Status"), "HR_Applicant_Status", "colApplicantStatus")
            .Add("HRMTag160", Calvetro.OfficeCore.Term.String(3392, "Start date"), "HR_Applicant_StartDate", "colApplicantStartDate")
            .Add("HRMTag161", Calvetro.OfficeCore.Term.String(30514, "Contract end date"), "HR_Applicant_ContractEnd", "colApplicantContractEnd")
            .Add("HRMTag162", Calvetro.OfficeCore.Term.String(29282, "Nationality"), "HR_Applicant_Nationality", "colApplicantNationality")
            .Add("HRMTag163", Calvetro.OfficeCore.Term.String(35269, "Title description"), "HR_Applicant_TitleDescription", "colApplicantTitleDescription")

            .Add("HRMTag164", Calvetro.OfficeCore.Term.String(23643, "Job level"), "HR_Applicant_JobLevel", "colApplicantJobLevel")
            ' The applicant address uses a single Address entry plus Address 2, rather than the
            ' street and number split of the Private list.
            .Add("HRMTag165", Calvetro.OfficeCore.Term.String(6817, "Address"), "HR_Applicant_Address", "colApplicantAddress")
            .Add("HRMTag166", Calvetro.OfficeCore.Term.String(9180, "Address 2"), "HR_Applicant_Address2", "colApplicantAddress2")
            .Add("HRMTag167", Calvetro.OfficeCore.Term.String(10569, "Number"), "HR_Applicant_Number", "colApplicantNumber")
            .Add("HRMTag168", Calvetro.OfficeCore.Term.String(1664, "Postcode"), "HR_Applicant_Postcode", "colApplicantPostcode")
            .Add("HRMTag169", Calvetro.OfficeCore.Term.String(23733, "State"), "HR_Applicant_State", "colApplicantState")
            .Add("HRMTag170", Calvetro.OfficeCore.Term.String(20825, "City"), "HR_Applicant_City", "colApplicantCity")
            .Add("HRMTag171", Calvetro.OfficeCore.Term.String(2356, "Country"), "HR_Applicant_Country", "colApplicantCountry")
            .Add("HRMTag172", Calvetro.OfficeCore.Term.String(15523, "Office Phone"), "HR_Applicant_OfficePhone", "colApplicantOfficePhone")
            .Add("HRMTag173", Calvetro.OfficeCore.Term.String(31218, "Phone"), "HR_Applicant_Phone", "colApplicantPhone")
            .Add("HRMTag174", Calvetro.OfficeCore.Term.String(208, "Mobile"), "HR_Applicant_Mobile", "colApplicantMobile")
            .Add("HRMTag175", Calvetro.OfficeCore.Term.String(5804, "E-mail"), "HR_Applicant_Email", "colApplicantEmail")
        End With

        ' Vacancy entries run from HRMTag176 to HRMTag193 and close the HR lists. The HRMTag keys
        ' rise from one area to the next and none is used twice.
        With Me._HRMVacancyFieldRecords
            .Add("HRMTag176", Calvetro.OfficeCore.Term.String(29657, "Vacancy ID"), "HR_Vacancy_VacancyId", "colVacancyVacancyId")
            .Add("HRMTag177", Calvetro.OfficeCore.Term.String(29537, "Job title"), "HR_Vacancy_JobTitle", "colVacancyJobTitle")
            .Add("HRMTag178", Calvetro.OfficeCore.Term.String(64, "Division"), "HR_Vacancy_Division", "colVacancyDivision")
            .Add("HRMTag179", Calvetro.OfficeCore.Term.String(8494, "Cost center"), "HR_Vacancy_CostCenter", "colVacancyCostCenter")
            .Add("HRMTag180", Calvetro.OfficeCore.Term.String(210, "Focus"), "HR_Vacancy_Focus", "colVacancyFocus")
            .Add("HRMTag181", Calvetro.OfficeCore.Term.String(29906, "Manager"), "HR_Vacancy_Manager", "colVacancyManager")
            .Add("HRMTag182", Calvetro.OfficeCore.Term.String(4332, "Status"), "HR_Vacancy_Status", "colVacancyStatus")
            .Add("HRMTag183", Calvetro.OfficeCore.Term.String(3392, "Start date"), "HR_Vacancy_StartDate", "colVacancyStartDate")
            .Add("HRMTag184", Calvetro.OfficeCore.Term.String(22526, "End date"), "HR_Vacancy_Enddate", "colVacancyEnddate")
            .Add("HRMTag185", Calvetro.OfficeCore.Term.String(3989, "Fulfillment date"), "HR_Vacancy_Fulfillmentdate", "colVacancyFulfillmentdate")
            .Add("HRMTag186", Calvetro.OfficeCore.Term.String(18274, "Fulfillment end date"), "HR_Vacancy_Fulfillmentenddate", "colVacancyFulfillmentenddate")
            .Add("HRMTag187", Calvetro.OfficeCore.Term.String(23643, "Job level"), "HR_Vacancy_JobLevel", "colVacancyJobLevel")
            .Add("HRMTag188", Calvetro.OfficeCore.Term.String(29656, "Vacancy type"), "HR_Vacancy_Vacancytype", "colVacancyVacancytype")
            .Add("HRMTag189", Calvetro.OfficeCore.Term.String(9616, "Quantity"), "HR_Vacancy_Vacancyquantity", "colVacancyVacancyquantity")
            .Add("HRMTag190", Calvetro.OfficeCore.Term.String(30024, "FTE"), "HR_Vacancy_FTE", "colVacancyFTE")
            .Add("HRMTag191", Calvetro.OfficeCore.Term.String(240, "Customer"), "HR_Vacancy_Customer", "colVacancyCustomer")
            .Add("HRMTag192", Calvetro.OfficeCore.Term.String(13235, "Contractual Location"), "HR_Vacancy_ContractualLocation", "colVacancyContractualLocation")
            .Add("HRMTag193", Calvetro.OfficeCore.Term.String(13249, "Physical Location"), "HR_Vacancy_PhysicalLocation", "colVacancyPhysicalLocation")
        End With
    End Sub

#End Region

#Region "CRM"
    ''' <summary>
    ''' Builds the CRM field lists. It first loads the free field definitions from the web site,
    ''' so it needs the site to be reachable and to return the expected XML.
    ''' </summary>
    Private Sub InitCRMFields()
        ' The free field slots must be loaded before the account, address and contact lists
        ' below are built. Those lists read the slots by fixed index.
        Call GetFreeFieldList()
        ' General entries have fixed tags first. The account free field entries follow, keyed
        ' CRMAcctFree1 to CRMAcctFree55, one per slot index plus one.
        With Me._CRMGeneralFieldRecords
            ' The Account Code label joins two terms with a space. The fixed General tags are not
            ' consecutive; CRMTag3 to 10 are used in the address list.
            .Add("CRMTag1", Calvetro.OfficeCore.Term.String(8, "Account") & " " & Calvetro.OfficeCore.Term.String(4138, "Code"), "CRM_Company_Code", "colAccountCode")
            .Add("CRMTag2", Calvetro.OfficeCore.Term.String(206, "Name"), "CRM_Company_Name1", "XXX1")
            .Add("CRMTag11", Calvetro.OfficeCore.Term.String(5804, "E-Mail"), "CRM_Company_Email", "colAccountEmail")
            .Add("CRMTag12", Calvetro.OfficeCore.Term.String(325, "Web site"), "CRM_Company_Homepage", "colAccountWebSite")
            .Add("CRMTag13", Calvetro.OfficeCore.Term.String(5793, "Fax"), "CRM_Company_Fax", "colAccountFax")
            .Add("CRMTag14", Calvetro.OfficeCore.Term.String(31218, "Phone"), "CRM_Company_Tel", "colAccountPhone")
            .Add("CRMTag15", Calvetro.OfficeCore.Term.String(3025, "Extension"), "CRM_Company_Tel_Ext", "colAccountPhoneExtension")
            .Add("CRMTag17", Calvetro.OfficeCore.Term.String(3801, "Type"), "CRM_Company_Type", "colAccountType")
            .Add("CRMTag18", Calvetro.OfficeCore.Term.String(4332, "Status"), "CRM_Company_Status", "colAccountStatus")
            .Add("CRMTag19", Calvetro.OfficeCore.Term.String(5810, "Size"), "CRM_Company_Size", "colAccountSize")
            .Add("CRMTag20", Calvetro.OfficeCore.Term.String(263, "Rating"), "CRM_Company_Rating", "colAccountRating")
            .Add("CRMTag21", Calvetro.OfficeCore.Term.String(370, "Sector"), "CRM_Company_Sector", "colAccountSector")
            .Add("CRMTag22", Calvetro.OfficeCore.Term.String(282, "Parent Account"), "CRM_Company_Parent", "colAccountParent")
            ' The credit line is the last fixed General entry. Everything after it in this list
            ' depends on the downloaded slots.
            .Add("CRMTag70", Calvetro.OfficeCore.Term.String(8502, "Credit line"), "CRM_Company_CreditLine", "colAccountCreditLine")

            ' Account slots map to merge fields by position. Slots 0-4 are DateField1-5, 5-9
            ' GUIDField1-5, 10-14 AmountField1-5, 15-19 NumberField1-5, 20-49 text fields and
            ' 50-54 YesNoField1-5. The web site must send account rows in this same order, or
            ' a label ends up on the wrong field.
            If (_freeAccount(0, 0).Length > 0) Then
                ' The list label is the free field code from column 0, not the description in
                ' column 1, and ToString on a String returns the same text. Example: if the first
                ' Account row has code X, the list gets an entry labeled X, bound to
                ' CRM_Company_DateField1.
                .Add("CRMAcctFree1", _freeAccount(0, 0).ToString(), "CRM_Company_DateField1", "colAcctDateField1")
            End If
            If (_freeAccount(1, 0).Length > 0) Then
                .Add("CRMAcctFree2", _freeAccount(1, 0).ToString(), "CRM_Company_DateField2", "colAcctDateField2")
            End If
            If (_freeAccount(2, 0).Length > 0) Then
                .Add("CRMAcctFree3", _freeAccount(2, 0).ToString(), "CRM_Company_DateField3", "colAcctDateField3")
            End If
            If (_freeAccount(3, 0).Length > 0) Then
                .Add("CRMAcctFree4", _freeAccount(3, 0).ToString(), "CRM_Company_DateField4", "colAcctDateField4")
            End If
            If (_freeAccount(4, 0).Length > 0) Then
                .Add("CRMAcctFree5", _freeAccount(4, 0).ToString(), "CRM_Company_DateField5", "colAcctDateField5")
            End If
            If (_freeAccount(5, 0).Length > 0) Then
                ' Slots 5 to 9 are GUID fields with their own colAcctGUIDField columns.
                .Add("CRMAcctFree6", _freeAccount(5, 0).ToString(), "CRM_Company_GUIDField1", "colAcctGUIDField1")
            End If
            If (_freeAccount(6, 0).Length > 0) Then
                .Add("CRMAcctFree7", _freeAccount(6, 0).ToString(), "CRM_Company_GUIDField2", "colAcctGUIDField2")
            End If
            If (_freeAccount(7, 0).Length > 0) Then
                .Add("CRMAcctFree8", _freeAccount(7, 0).ToString(), "CRM_Company_GUIDField3", "colAcctGUIDField3")
            End If
            If (_freeAccount(8, 0).Length > 0) Then
                .Add("CRMAcctFree9", _freeAccount(8, 0).ToString(), "CRM_Company_GUIDField4", "colAcctGUIDField4")
            End If
            If (_freeAccount(9, 0).Length > 0) Then
                .Add("CRMAcctFree10", _freeAccount(9, 0).ToString(), "CRM_Company_GUIDField5", "colAcctGUIDField5")
            End If
            If (_freeAccount(10, 0).Length > 0) Then
                ' Amount slots 10 to 14 use colAcctNumberField columns, while the integer Number
                ' slots 15 to 19 below use colAcctNumIntField. In these two ranges the merge names
                ' and column names don't share a stem.
                .Add("CRMAcctFree11", _freeAccount(10, 0).ToString(), "CRM_Company_AmountField1", "colAcctNumberField1")
            End If
            If (_freeAccount(11, 0).Length > 0) Then
                .Add("CRMAcctFree12", _freeAccount(11, 0).ToString(), "CRM_Company_AmountField2", "colAcctNumberField2")
            End If
            If (_freeAccount(12, 0).Length > 0) Then
                .Add("CRMAcctFree13", _freeAccount(12, 0).ToString(), "CRM_Company_AmountField3", "colAcctNumberField3")
            End If
            If (_freeAccount(13, 0).Length > 0) Then
                .Add("CRMAcctFree14", _freeAccount(13, 0).ToString(), "CRM_Company_AmountField4", "colAcctNumberField4")
            End If
            If (_freeAccount(14, 0).Length > 0) Then
                .Add("CRMAcctFree15", _freeAccount(14, 0).ToString(), "CRM_Company_AmountField5", "colAcctNumberField5")
            End If
            If (_freeAccount(15, 0).Length > 0) Then
                ' NumberField merge names take the NumInt column names. For example, slot 15 gives
                ' CRM_Company_NumberField1 with colAcctNumIntField1.
                .Add("CRMAcctFree16", _freeAccount(15, 0).ToString(), "CRM_Company_NumberField1", "colAcctNumIntField1")
            End If
            If (_freeAccount(16, 0).Length > 0) Then
                .Add("CRMAcctFree17", _freeAccount(16, 0).ToString(), "CRM_Company_NumberField2", "colAcctNumIntField2")
            End If
            If (_freeAccount(17, 0).Length > 0) Then
                .Add("CRMAcctFree18", _freeAccount(17, 0).ToString(), "CRM_Company_NumberField3", "colAcctNumIntField3")
            End If
            If (_freeAccount(18, 0).Length > 0) Then
                .Add("CRMAcctFree19", _freeAccount(18, 0).ToString(), "CRM_Company_NumberField4", "colAcctNumIntField4")
            End If
            If (_freeAccount(19, 0).Length > 0) Then
                .Add("CRMAcctFree20", _freeAccount(19, 0).ToString(), "CRM_Company_NumberField5", "colAcctNumIntField5")
            End If
            If (_freeAccount(20, 0).Length > 0) Then
                ' The text fields run in string-sort order: 1, 10-19, 2, 20-29, 3, 30, 4-9. So
                ' slot 21 is TextField10, not TextField2. Keep this sequence if rows are
                ' added.
                .Add("CRMAcctFree21", _freeAccount(20, 0).ToString(), "CRM_Company_TextField1", "colAcctTextField1")
            End If
            If (_freeAccount(21, 0).Length > 0) Then
                ' Slot 21 follows on from slot 20 in the string-sort order, so it binds
                ' TextField10 and column colAcctTextField10.
                .Add("CRMAcctFree22", _freeAccount(21, 0).ToString(), "CRM_Company_TextField10", "colAcctTextField10")
            End If
            If (_freeAccount(22, 0).Length > 0) Then
                .Add("CRMAcctFree23", _freeAccount(22, 0).ToString(), "CRM_Company_TextField11", "colAcctTextField11")
            End If
            If (_freeAccount(23, 0).Length > 0) Then
                .Add("CRMAcctFree24", _freeAccount(23, 0).ToString(), "CRM_Company_TextField12", "colAcctTextField12")
            End If
            If (_freeAccount(24, 0).Length > 0) Then
                .Add("CRMAcctFree25", _freeAccount(24, 0).ToString(), "CRM_Company_TextField13", "colAcctTextField13")
            End If
            If (_freeAccount(25, 0).Length > 0) Then
                .Add("CRMAcctFree26", _freeAccount(25, 0).ToString(), "CRM_Company_TextField14", "colAcctTextField14")
            End If
            If (_freeAccount(26, 0).Length > 0) Then
                .Add("CRMAcctFree27", _freeAccount(26, 0).ToString(), "CRM_Company_TextField15", "colAcctTextField15")
            End If
            If (_freeAccount(27, 0).Length > 0) Then
                .Add("CRMAcctFree28", _freeAccount(27, 0).ToString(), "CRM_Company_TextField16", "colAcctTextField16")
            End If
            If (_freeAccount(28, 0).Length > 0) Then
                .Add("CRMAcctFree29", _freeAccount(28, 0).ToString(), "CRM_Company_TextField17", "colAcctTextField17")
            End If
            If (_freeAccount(29, 0).Length > 0) Then
                .Add("CRMAcctFree30", _freeAccount(29, 0).ToString(), "CRM_Company_TextField18", "colAcctTextField18")
            End If
            If (_freeAccount(30, 0).Length > 0) Then
                .Add("CRMAcctFree31", _freeAccount(30, 0).ToString(), "CRM_Company_TextField19", "colAcctTextField19")
            End If
            If (_freeAccount(31, 0).Length > 0) Then
                ' Slot 31 starts the 2 group with TextField2. Slots 32 to 41 then hold TextField20
                ' to 29.
                .Add("CRMAcctFree32", _freeAccount(31, 0).ToString(), "CRM_Company_TextField2", "colAcctTextField2")
            End If
            If (_freeAccount(32, 0).Length > 0) Then
                .Add("CRMAcctFree33", _freeAccount(32, 0).ToString(), "CRM_Company_TextField20", "colAcctTextField20")
            End If
            If (_freeAccount(33, 0).Length > 0) Then
                .Add("CRMAcctFree34", _freeAccount(33, 0).ToString(), "CRM_Company_TextField21", "colAcctTextField21")
            End If
            If (_freeAccount(34, 0).Length > 0) Then
                .Add("CRMAcctFree35", _freeAccount(34, 0).ToString(), "CRM_Company_TextField22", "colAcctTextField22")
            End If
            If (_freeAccount(35, 0).Length > 0) Then
                .Add("CRMAcctFree36", _freeAccount(35, 0).ToString(), "CRM_Company_TextField23", "colAcctTextField23")
            End If
            If (_freeAccount(36, 0).Length > 0) Then
                .Add("CRMAcctFree37", _freeAccount(36, 0).ToString(), "CRM_Company_TextField24", "colAcctTextField24")
            End If
            If (_freeAccount(37, 0).Length > 0) Then
                .Add("CRMAcctFree38", _freeAccount(37, 0).ToString(), "CRM_Company_TextField25", "colAcctTextField25")
            End If
            If (_freeAccount(38, 0).Length > 0) Then
                .Add("CRMAcctFree39", _freeAccount(38, 0).ToString(), "CRM_Company_TextField26", "colAcctTextField26")
            End If
            If (_freeAccount(39, 0).Length > 0) Then
                .Add("CRMAcctFree40", _freeAccount(39, 0).ToString(), "CRM_Company_TextField27", "colAcctTextField27")
            End If
            If (_freeAccount(40, 0).Length > 0) Then
                .Add("CRMAcctFree41", _freeAccount(40, 0).ToString(), "CRM_Company_TextField28", "colAcctTextField28")
            End If
            If (_freeAccount(41, 0).Length > 0) Then
                .Add("CRMAcctFree42", _freeAccount(41, 0).ToString(), "CRM_Company_TextField29", "colAcctTextField29")
            End If
            If (_freeAccount(42, 0).Length > 0) Then
                ' Slot 42 is TextField3, and slot 43 is TextField30, the highest text field
                ' number.
                .Add("CRMAcctFree43", _freeAccount(42, 0).ToString(), "CRM_Company_TextField3", "colAcctTextField3")
            End If
            If (_freeAccount(43, 0).Length > 0) Then
                .Add("CRMAcctFree44", _freeAccount(43, 0).ToString(), "CRM_Company_TextField30", "colAcctTextField30")
            End If
            If (_freeAccount(44, 0).Length > 0) Then
                ' Slots 44 to 49 finish the sequence with TextField4 to TextField9, so each of the
                ' 30 text fields gets exactly one of slots 20 to 49.
                .Add("CRMAcctFree45", _freeAccount(44, 0).ToString(), "CRM_Company_TextField4", "colAcctTextField4")
            End If
            If (_freeAccount(45, 0).Length > 0) Then
                .Add("CRMAcctFree46", _freeAccount(45, 0).ToString(), "CRM_Company_TextField5", "colAcctTextField5")
            End If
            If (_freeAccount(46, 0).Length > 0) Then
                .Add("CRMAcctFree47", _freeAccount(46, 0).ToString(), "CRM_Company_TextField6", "colAcctTextField6")
            End If
            If (_freeAccount(47, 0).Length > 0) Then
                .Add("CRMAcctFree48", _freeAccount(47, 0).ToString(), "CRM_Company_TextField7", "colAcctTextField7")
            End If
            If (_freeAccount(48, 0).Length > 0) Then
                .Add("CRMAcctFree49", _freeAccount(48, 0).ToString(), "CRM_Company_TextField8", "colAcctTextField8")
            End If
            If (_freeAccount(49, 0).Length > 0) Then
                .Add("CRMAcctFree50", _freeAccount(49, 0).ToString(), "CRM_Company_TextField9", "colAcctTextField9")
            End If
            If (_freeAccount(50, 0).Length > 0) Then
                ' Yes/no slots 50 to 54 close the account layout.
                .Add("CRMAcctFree51", _freeAccount(50, 0).ToString(), "CRM_Company_YesNoField1", "colAcctYesNoField1")
            End If
            If (_freeAccount(51, 0).Length > 0) Then
                .Add("CRMAcctFree52", _freeAccount(51, 0).ToString(), "CRM_Company_YesNoField2", "colAcctYesNoField2")
            End If
            If (_freeAccount(52, 0).Length > 0) Then
                .Add("CRMAcctFree53", _freeAccount(52, 0).ToString(), "CRM_Company_YesNoField3", "colAcctYesNoField3")
            End If
            If (_freeAccount(53, 0).Length > 0) Then
                .Add("CRMAcctFree54", _freeAccount(53, 0).ToString(), "CRM_Company_YesNoField4", "colAcctYesNoField4")
            End If
            If (_freeAccount(54, 0).Length > 0) Then
                ' This is the last index that MAX_FREE_ACCOUNT_SIZE allows. Every index from 0
                ' to 54 is read directly, so a cap below 55 throws IndexOutOfRangeException.
                .Add("CRMAcctFree55", _freeAccount(54, 0).ToString(), "CRM_Company_YesNoField5", "colAcctYesNoField5")
            End If
        End With
        With Me._CRMAddressFieldRecords
            ' Address fields of the account itself, with fixed tags CRMTag3 to CRMTag10. Up to 20
            ' address free field entries follow them. The Address 1 to 3 labels append a literal
            ' digit to the same term.
            .Add("CRMTag3", Calvetro.OfficeCore.Term.String(6817, "Address") & " 1", "CRM_Company_Address1", "colAddress1")
            .Add("CRMTag4", Calvetro.OfficeCore.Term.String(6817, "Address") & " 2", "CRM_Company_Address2", "colAddress2")
            .Add("CRMTag5", Calvetro.OfficeCore.Term.String(6817, "Address") & " 3", "CRM_Company_Address3", "colAddress3")
            .Add("CRMTag6", Calvetro.OfficeCore.Term.String(1664, "Zip Code"), "CRM_Company_Postcode", "colAccountPostCode")
            .Add("CRMTag7", Calvetro.OfficeCore.Term.String(10869, "City"), "CRM_Company_City", "colCity")
            .Add("CRMTag8", Calvetro.OfficeCore.Term.String(23733, "State") & " " & Calvetro.OfficeCore.Term.String(4138, "Code"), "CRM_Company_StateCode", "colAccountStateCode")
            .Add("CRMTag9", Calvetro.OfficeCore.Term.String(23733, "State"), "CRM_Company_State", "colAccountState")
            .Add("CRMTag10", Calvetro.OfficeCore.Term.String(2356, "Country"), "CRM_Company_Country", "colAccountCountry")

            ' Address slots follow their own layout: 0-4 DateField1-5, 5-9 AmountField1-5,
            ' 10-14 TextField1-5, 15-19 YesNoField1-5. There are no GUID or integer number
            ' slots. The column names reuse the colAcct* names of the account list.
            If (_freeAddress(0, 0).Length > 0) Then
                ' Slot n adds CRMAddrFree with the number n+1. The label is again the code in
                ' column 0.
                .Add("CRMAddrFree1", _freeAddress(0, 0).ToString(), "CRM_Address_DateField1", "colAcctDateField1")
            End If
            If (_freeAddress(1, 0).Length > 0) Then
                .Add("CRMAddrFree2", _freeAddress(1, 0).ToString(), "CRM_Address_DateField2", "colAcctDateField2")
            End If
            If (_freeAddress(2, 0).Length > 0) Then
                .Add("CRMAddrFree3", _freeAddress(2, 0).ToString(), "CRM_Address_DateField3", "colAcctDateField3")
            End If
            If (_freeAddress(3, 0).Length > 0) Then
                .Add("CRMAddrFree4", _freeAddress(3, 0).ToString(), "CRM_Address_DateField4", "colAcctDateField4")
            End If
            If (_freeAddress(4, 0).Length > 0) Then
                .Add("CRMAddrFree5", _freeAddress(4, 0).ToString(), "CRM_Address_DateField5", "colAcctDateField5")
            End If
            If (_freeAddress(5, 0).Length > 0) Then
                ' Address amount slots come straight after the dates, because an address free
                ' field has no GUID slot. The same kind of field therefore sits at a different
                ' index than in the account layout.
                .Add("CRMAddrFree6", _freeAddress(5, 0).ToString(), "CRM_Address_AmountField1", "colAcctNumberField1")
            End If
            If (_freeAddress(6, 0).Length > 0) Then
                .Add("CRMAddrFree7", _freeAddress(6, 0).ToString(), "CRM_Address_AmountField2", "colAcctNumberField2")
            End If
            If (_freeAddress(7, 0).Length > 0) Then
                .Add("CRMAddrFree8", _freeAddress(7, 0).ToString(), "CRM_Address_AmountField3", "colAcctNumberField3")
            End If
            If (_freeAddress(8, 0).Length > 0) Then
                .Add("CRMAddrFree9", _freeAddress(8, 0).ToString(), "CRM_Address_AmountField4", "colAcctNumberField4")
            End If
            If (_freeAddress(9, 0).Length > 0) Then
                .Add("CRMAddrFree10", _freeAddress(9, 0).ToString(), "CRM_Address_AmountField5", "colAcctNumberField5")
            End If
            If (_freeAddress(10, 0).Length > 0) Then
                ' Text slots 10 to 14 map in plain numeric order, unlike the account text fields.
                .Add("CRMAddrFree11", _freeAddress(10, 0).ToString(), "CRM_Address_TextField1", "colAcctTextField1")
            End If
            If (_freeAddress(11, 0).Length > 0) Then
                .Add("CRMAddrFree12", _freeAddress(11, 0).ToString(), "CRM_Address_TextField2", "colAcctTextField2")
            End If
            If (_freeAddress(12, 0).Length > 0) Then
                .Add("CRMAddrFree13", _freeAddress(12, 0).ToString(), "CRM_Address_TextField3", "colAcctTextField3")
            End If
            If (_freeAddress(13, 0).Length > 0) Then
                .Add("CRMAddrFree14", _freeAddress(13, 0).ToString(), "CRM_Address_TextField4", "colAcctTextField4")
            End If
            If (_freeAddress(14, 0).Length > 0) Then
                .Add("CRMAddrFree15", _freeAddress(14, 0).ToString(), "CRM_Address_TextField5", "colAcctTextField5")
            End If
            If (_freeAddress(15, 0).Length > 0) Then
                ' Yes/no slots 15 to 19 end the address layout at the cap of 20.
                .Add("CRMAddrFree16", _freeAddress(15, 0).ToString(), "CRM_Address_YesNoField1", "colAcctYesNoField1")
            End If
            If (_freeAddress(16, 0).Length > 0) Then
                .Add("CRMAddrFree17", _freeAddress(16, 0).ToString(), "CRM_Address_YesNoField2", "colAcctYesNoField2")
            End If
            If (_freeAddress(17, 0).Length > 0) Then
                .Add("CRMAddrFree18", _freeAddress(17, 0).ToString(), "CRM_Address_YesNoField3", "colAcctYesNoField3")
            End If
            If (_freeAddress(18, 0).Length > 0) Then
                .Add("CRMAddrFree19", _freeAddress(18, 0).ToString(), "CRM_Address_YesNoField4", "colAcctYesNoField4")
            End If
            If (_freeAddress(19, 0).Length > 0) Then
                .Add("CRMAddrFree20", _freeAddress(19, 0).ToString(), "CRM_Address_YesNoField5", "colAcctYesNoField5")
            End If
        End With

        With Me._CRMAccountManagerFieldRecords
            ' Account manager fields are fixed and read no role flag. The full name maps to
            ' CRM_Company_Acc_Man with no suffix, and the other entries add a suffix to it.
            .Add("CRMTag16", Calvetro.OfficeCore.Term.String(23700, "Full name"), "CRM_Company_Acc_Man", "colAccountManager")
            .Add("CRMTag58", Calvetro.OfficeCore.Term.String(1673, "First name"), "CRM_Company_Acc_Man_FirstName", "colAcctMgrFirstName")
            .Add("CRMTag59", Calvetro.OfficeCore.Term.String(207, "Last name"), "CRM_Company_Acc_Man_LastName", "colAcctMgrLastName")
            .Add("CRMTag60", Calvetro.OfficeCore.Term.String(19973, "Title"), "CRM_Company_Acc_Man_Title", "colAcctMgrTitle")
            .Add("CRMTag61", Calvetro.OfficeCore.Term.String(1337, "Initials"), "CRM_Company_Acc_Man_Initials", "colAcctMgrInitials")
            .Add("CRMTag62", Calvetro.OfficeCore.Term.String(64, "Division"), "CRM_Company_Acc_Man_Division", "colAcctMgrDivision")
            .Add("CRMTag63", Calvetro.OfficeCore.Term.String(8494, "Cost Center"), "CRM_Company_Acc_Man_CostCenter", "colAcctMgrCostCenter")
            .Add("CRMTag64", Calvetro.OfficeCore.Term.String(29537, "Job Title"), "CRM_Company_Acc_Man_JobTitle", "colAcctMgrJobTitle")
            .Add("CRMTag65", Calvetro.OfficeCore.Term.String(31218, "Phone"), "CRM_Company_Acc_Man_Phone", "colAcctMgrPhone")
            .Add("CRMTag66", Calvetro.OfficeCore.Term.String(208, "Mobile"), "CRM_Company_Acc_Man_Mobile", "colAcctMgrMobile")
            .Add("CRMTag67", Calvetro.OfficeCore.Term.String(5804, "E-mail"), "CRM_Company_Acc_Man_Email", "colAcctMgrEMail")
            .Add("CRMTag68", Calvetro.OfficeCore.Term.String(5793, "Fax"), "CRM_Company_Acc_Man_Fax", "colAcctMgrFax")
            .Add("CRMTag69", Calvetro.OfficeCore.Term.String(9610, "Location"), "CRM_Company_Acc_Man_Loc", "colAcctMgrLocation")
        End With

        With Me._CRMContactFieldRecords
            ' The fixed contact entries come first. Their tags skip CRMTag39, so a tag can't be
            ' worked out from position here either.
            .Add("CRMTag23", Calvetro.OfficeCore.Term.String(23700, "Full name"), "CRM_ContactPerson_FullName", "colContactFullName")
            .Add("CRMTag24", Calvetro.OfficeCore.Term.String(207, "Last name"), "CRM_ContactPerson_LastName", "XXX2")
            .Add("CRMTag25", Calvetro.OfficeCore.Term.String(30003, "Middle name"), "CRM_ContactPerson_MiddleName", "colContactMiddleName")
            .Add("CRMTag26", Calvetro.OfficeCore.Term.String(1673, "First name"), "CRM_ContactPerson_FirstName", "colContactFirstName")
            .Add("CRMTag27", Calvetro.OfficeCore.Term.String(30718, "Gender"), "CRM_ContactPerson_Gender", "colContactGender")
            .Add("CRMTag28", Calvetro.OfficeCore.Term.String(6817, "Address") & " 1", "CRM_ContactPerson_Address1", "colContactAddress1")
            .Add("CRMTag29", Calvetro.OfficeCore.Term.String(6817, "Address") & " 2", "CRM_ContactPerson_Address2", "colContactAddress2")
            .Add("CRMTag30", Calvetro.OfficeCore.Term.String(6817, "Address") & " 3", "CRM_ContactPerson_Address3", "colContactAddress3")
            .Add("CRMTag31", Calvetro.OfficeCore.Term.String(1664, "Zip Code"), "CRM_ContactPerson_Postcode", "colContactPostCode")
            .Add("CRMTag32", Calvetro.OfficeCore.Term.String(10869, "City"), "CRM_ContactPerson_City", "colContactCity")
            .Add("CRMTag33", Calvetro.OfficeCore.Term.String(23733, "State") & " " & Calvetro.OfficeCore.Term.String(4138, "Code"), "CRM_ContactPerson_StateCode", "colContactStateCode")
            .Add("CRMTag34", Calvetro.OfficeCore.Term.String(23733, "State"), "CRM_ContactPerson_State", "colContactState")
            .Add("CRMTag35", Calvetro.OfficeCore.Term.String(2356, "Country"), "CRM_ContactPerson_Country", "colContactCountry")
            ' The three Title entries join the Title term with Heading, Abbreviation or
            ' Description. Each maps to its own merge name and column.
            .Add("CRMTag36", Calvetro.OfficeCore.Term.String(19973, "Title") & " " & Calvetro.OfficeCore.Term.String(1896, "Heading"), "CRM_ContactPerson_Title_Salutation", "colContactHeading")
            .Add("CRMTag37", Calvetro.OfficeCore.Term.String(19973, "Title") & " " & Calvetro.OfficeCore.Term.String(1992, "Abbreviation"), "CRM_ContactPerson_Title_Abbreviation", "colContactTitleAbbreviation")
            .Add("CRMTag38", Calvetro.OfficeCore.Term.String(19973, "Title") & " " & Calvetro.OfficeCore.Term.String(4243, "Description"), "CRM_ContactPerson_Title_Description", "colContactTitle")
            .Add("CRMTag40", Calvetro.OfficeCore.Term.String(31218, "Phone"), "CRM_ContactPerson_Phone", "colContactPhone")
            .Add("CRMTag41", Calvetro.OfficeCore.Term.String(3025, "Extension"), "CRM_ContactPerson_PhoneExt", "colContactExt")
            .Add("CRMTag42", Calvetro.OfficeCore.Term.String(5804, "E-Mail"), "CRM_ContactPerson_Email", "colContactEmail")
            .Add("CRMTag43", Calvetro.OfficeCore.Term.String(208, "Mobile"), "CRM_ContactPerson_Mobile", "colContactMobile")
            .Add("CRMTag44", Calvetro.OfficeCore.Term.String(5793, "Fax"), "CRM_ContactPerson_Fax", "colContactFax")
            .Add("CRMTag56", Calvetro.OfficeCore.Term.String(1337, "Initials"), "CRM_ContactPerson_Initials", "colContactInitials")
            ' Job description is the last fixed contact entry. The free field entries that follow
            ' depend on the Contact rows of the download.
            .Add("CRMTag57", Calvetro.OfficeCore.Term.String(2541, "Job Description"), "CRM_ContactPerson_JobDescrition", "colContactJobDescription")


            ' Contact slots use the same 20-slot layout as addresses, with colCont* column
            ' names. Only slots with a non-empty code are listed, so the list can have gaps.
            ' For example, codes in slots 0 and 3 only give CRMContFree1 and CRMContFree4.
            If (_freeContact(0, 0).Length > 0) Then
                ' Contact slots feed CRM_Person_ merge names, while the fixed contact entries
                ' above use CRM_ContactPerson_.
                .Add("CRMContFree1", _freeContact(0, 0).ToString(), "CRM_Person_DateField1", "colContDateField1")
            End If
            If (_freeContact(1, 0).Length > 0) Then
                .Add("CRMContFree2", _freeContact(1, 0).ToString(), "CRM_Person_DateField2", "colContDateField2")
            End If
            If (_freeContact(2, 0).Length > 0) Then
                .Add("CRMContFree3", _freeContact(2, 0).ToString(), "CRM_Person_DateField3", "colContDateField3")
            End If
            If (_freeContact(3, 0).Length > 0) Then
                .Add("CRMContFree4", _freeContact(3, 0).ToString(), "CRM_Person_DateField4", "colContDateField4")
            End If
            If (_freeContact(4, 0).Length > 0) Then
                .Add("CRMContFree5", _freeContact(4, 0).ToString(), "CRM_Person_DateField5", "colContDateField5")
            End If
            If (_freeContact(5, 0).Length > 0) Then
                ' Contact amount slots 5 to 9 use the colContNumberField columns.
                .Add("CRMContFree6", _freeContact(5, 0).ToString(), "CRM_Person_AmountField1", "colContNumberField1")
            End If
            If (_freeContact(6, 0).Length > 0) Then
                .Add("CRMContFree7", _freeContact(6, 0).ToString(), "CRM_Person_AmountField2", "colContNumberField2")
            End If
            If (_freeContact(7, 0).Length > 0) Then
                .Add("CRMContFree8", _freeContact(7, 0).ToString(), "CRM_Person_AmountField3", "colContNumberField3")
            End If
            If (_freeContact(8, 0).Length > 0) Then
                .Add("CRMContFree9", _freeContact(8, 0).ToString(), "CRM_Person_AmountField4", "colContNumberField4")
            End If
            If (_freeContact(9, 0).Length > 0) Then
                .Add("CRMContFree10", _freeContact(9, 0).ToString(), "CRM_Person_AmountField5", "colContNumberField5")
            End If
            If (_freeContact(10, 0).Length > 0) Then
                ' Text slots 10 to 14 follow numeric order, TextField1 to 5.
                .Add("CRMContFree11", _freeContact(10, 0).ToString(), "CRM_Person_TextField1", "colContTextField1")
            End If
            If (_freeContact(11, 0).Length > 0) Then
                .Add("CRMContFree12", _freeContact(11, 0).ToString(), "CRM_Person_TextField2", "colContTextField2")
            End If
            If (_freeContact(12, 0).Length > 0) Then
                .Add("CRMContFree13", _freeContact(12, 0).ToString(), "CRM_Person_TextField3", "colContTextField3")
            End If
            If (_freeContact(13, 0).Length > 0) Then
                .Add("CRMContFree14", _freeContact(13, 0).ToString(), "CRM_Person_TextField4", "colContTextField4")
            End If
            If (_freeContact(14, 0).Length > 0) Then
                .Add("CRMContFree15", _freeContact(14, 0).ToString(), "CRM_Person_TextField5", "colContTextField5")
            End If
            If (_freeContact(15, 0).Length > 0) Then
                ' Slots 15 to 19 give YesNoField1 to 5, the last contact range.
                .Add("CRMContFree16", _freeContact(15, 0).ToString(), "CRM_Person_YesNoField1", "colContYesNoField1")
            End If
            If (_freeContact(16, 0).Length > 0) Then
                .Add("CRMContFree17", _freeContact(16, 0).ToString(), "CRM_Person_YesNoField2", "colContYesNoField2")
            End If
            If (_freeContact(17, 0).Length > 0) Then
                .Add("CRMContFree18", _freeContact(17, 0).ToString(), "CRM_Person_YesNoField3", "colContYesNoField3")
            End If
            If (_freeContact(18, 0).Length > 0) Then
                .Add("CRMContFree19", _freeContact(18, 0).ToString(), "CRM_Person_YesNoField4", "colContYesNoField4")
            End If
            If (_freeContact(19, 0).Length > 0) Then
                .Add("CRMContFree20", _freeContact(19, 0).ToString(), "CRM_Person_YesNoField5", "colContYesNoField5")
            End If
        End With

        With Me._CRMResellerFieldRecords
            ' Reseller entries are fixed, CRMTag45 to CRMTag55, with no free field slots.
            .Add("CRMTag45", Calvetro.OfficeCore.Term.String(23700, "Full name"), "CRM_Reseller_Name", "colResellerName")
            .Add("CRMTag46", Calvetro.OfficeCore.Term.String(6817, "Address") & " 1", "CRM_Reseller_Address1", "colResellerAddress1")
            .Add("CRMTag47", Calvetro.OfficeCore.Term.String(6817, "Address") & " 2", "CRM_Reseller_Address2", "colResellerAddress2")
            .Add("CRMTag48", Calvetro.OfficeCore.Term.String(6817, "Address") & " 3", "CRM_Reseller_Address3", "colResellerAddress3")
            .Add("CRMTag49", Calvetro.OfficeCore.Term.String(1664, "Zip Code"), "CRM_Reseller_Postcode", "colResellerPostCode")
            .Add("CRMTag50", Calvetro.OfficeCore.Term.String(10869, "City"), "CRM_Reseller_City", "colResellerCity")
            .Add("CRMTag51", Calvetro.OfficeCore.Term.String(23733, "State") & " " & Calvetro.OfficeCore.Term.String(4138, "Code"), "CRM_Reseller_StateCode", "colAccountStateCode")
            .Add("CRMTag52", Calvetro.OfficeCore.Term.String(23733, "State"), "CRM_Reseller_State", "colResellerState")
            .Add("CRMTag53", Calvetro.OfficeCore.Term.String(2356, "Country"), "CRM_Reseller_Country", "colResellerCountry")
            .Add("CRMTag54", Calvetro.OfficeCore.Term.String(5793, "Fax"), "CRM_Reseller_Fax", "colResellerFax")
            .Add("CRMTag55", Calvetro.OfficeCore.Term.String(31218, "Phone"), "CRM_Reseller_Telephone", "colResellerPhone")

        End With

        With Me._CRMDivisionFieldRecords
            ' Division has four fixed entries, CRMTag71 to CRMTag74.
            .Add("CRMTag71", Calvetro.OfficeCore.Term.String(31218, "Phone"), "CRM_Division_Phone", "colAccountDivisionPhone")
            .Add("CRMTag72", Calvetro.OfficeCore.Term.String(19973, "Title"), "CRM_Division_Title", "colAccountDivisionTitle")
            .Add("CRMTag73", Calvetro.OfficeCore.Term.String(19654, "Contact"), "CRM_Division_Contact", "colAccountDivisionContact")
            .Add("CRMTag74", Calvetro.OfficeCore.Term.String(5804, "Email"), "CRM_Division_Email", "colAccountDivisionEmail")
        End With


        With Me._CRMQuotationFieldRecords
            ' Quotation, quotation line and owner entries have an empty column name, unlike
            ' the account and contact lists.
            .Add("CRMTag75", Calvetro.OfficeCore.Term.String(9192, "Currency code"), "CRM_Quotation_CurrencyCode", "")
            .Add("CRMTag76", Calvetro.OfficeCore.Term.String(11549, "Currency description"), "CRM_Quotation_CurrencyDesc", "")
            .Add("CRMTag77", Calvetro.OfficeCore.Term.String(18268, "Expiry date"), "CRM_Quotation_ExpiryDate", "")
            .Add("CRMTag78", Calvetro.OfficeCore.Term.String(10897, "Payment condition description"), "CRM_Quotation_PaymentConditionDesc", "")
            .Add("CRMTag79", Calvetro.OfficeCore.Term.String(10941, "Project description"), "CRM_Quotation_Project", "")
            .Add("CRMTag80", Calvetro.OfficeCore.Term.String(2683, "Quotation number"), "CRM_Quotation_QuotationNo", "")
            .Add("CRMTag81", Calvetro.OfficeCore.Term.String(37403, "Quoted amount"), "CRM_Quotation_QuotedAmount", "")
            .Add("CRMTag82", Calvetro.OfficeCore.Term.String(8187, "Total amount"), "CRM_Quotation_TotalAmount", "")
            .Add("CRMTag83", Calvetro.OfficeCore.Term.String(37582, "Total discount amount"), "CRM_Quotation_TotalDiscAmount", "")
            .Add("CRMTag84", Calvetro.OfficeCore.Term.String(1506, "Your reference"), "CRM_Quotation_YourReference", "")
        End With

        With Me._CRMQuotationLinesFieldRecords
            ' The start and end tag entries are the first and last items of the line list,
            ' with the per-item fields between them.
            .Add("CRMTag85", Calvetro.OfficeCore.Term.String(37583, "Start tag for lines"), "Start_Tag_For_Lines", "")
            .Add("CRMTag86", Calvetro.OfficeCore.Term.String(4182, "Amount"), "CRM_Quotation_Item_Amount", "")
            .Add("CRMTag87", Calvetro.OfficeCore.Term.String(37587, "Assortment code"), "CRM_Quotation_Item_AssortmentCode", "")
            .Add("CRMTag88", Calvetro.OfficeCore.Term.String(37588, "Assortment description"), "CRM_Quotation_Item_AssortmentDesc", "")
            .Add("CRMTag89", Calvetro.OfficeCore.Term.String(8509, "Currency"), "CRM_Quotation_Item_Currency", "")
            ' The discount label comes from ConstructTerm, given a term number, the text Discount,
            ' a 0 and a percent sign, rather than from Term.String like its neighbours.
            .Add("CRMTag90", Calvetro.OfficeCore.Term.ConstructTerm(1340, "Discount", 0, "%"), "CRM_Quotation_Item_DiscPercentage", "")
            .Add("CRMTag91", Calvetro.OfficeCore.Term.String(10511, "Discount amount"), "CRM_Quotation_Item_DiscAmount", "")
            .Add("CRMTag92", Calvetro.OfficeCore.Term.String(1102, "Item code"), "CRM_Quotation_Item_Code", "")
            .Add("CRMTag93", Calvetro.OfficeCore.Term.String(10883, "Item description"), "CRM_Quotation_Item_Description", "")
            .Add("CRMTag94", Calvetro.OfficeCore.Term.String(17206, "Item price"), "CRM_Quotation_Item_ItemPrice", "")
            .Add("CRMTag95", Calvetro.OfficeCore.Term.String(37586, "Net weight"), "CRM_Quotation_Item_NetWeight", "")
            .Add("CRMTag96", Calvetro.OfficeCore.Term.String(220, "Picture"), "CRM_Quotation_Item_Picture", "")
            .Add("CRMTag97", Calvetro.OfficeCore.Term.String(9616, "Quantity"), "CRM_Quotation_Item_Quantity", "")
            .Add("CRMTag98", Calvetro.OfficeCore.Term.String(228, "Remarks"), "CRM_Quotation_Item_Remarks", "")
            .Add("CRMTag99", Calvetro.OfficeCore.Term.String(4851, "Sales price"), "CRM_Quotation_Item_SalesPrice", "")
            .Add("CRMTag100", Calvetro.OfficeCore.Term.String(7619, "Statistical code"), "CRM_Quotation_Item_StatisticalCode", "")
            .Add("CRMTag101", Calvetro.OfficeCore.Term.String(2976, "Unit"), "CRM_Quotation_Item_Unit", "")
            ' End_Tag_For_Lines is added last, after all item fields. Item fields added later
            ' belong before it.
            .Add("CRMTag102", Calvetro.OfficeCore.Term.String(37584, "End tag for lines"), "End_Tag_For_Lines", "")
        End With


        With Me._CRMQuotationOwnerFieldRecords
            ' Owner entries close the CRM lists. The full name maps to CRM_Quotation_Owner with no
            ' suffix; every other owner entry carries one.
            .Add("CRMTag103", Calvetro.OfficeCore.Term.String(8494, "Cost center"), "CRM_Quotation_Owner_CostCenter", "")
            .Add("CRMTag104", Calvetro.OfficeCore.Term.String(64, "Division"), "CRM_Quotation_Owner_Division", "")
            .Add("CRMTag105", Calvetro.OfficeCore.Term.String(5804, "E-mail"), "CRM_Quotation_Owner_Email", "")
            .Add("CRMTag106", Calvetro.OfficeCore.Term.String(5793, "Fax"), "CRM_Quotation_Owner_Fax", "")
            .Add("CRMTag107", Calvetro.OfficeCore.Term.String(1673, "First name"), "CRM_Quotation_Owner_FirstName", "")
            .Add("CRMTag108", Calvetro.OfficeCore.Term.String(23700, "Full name"), "CRM_Quotation_Owner", "")
            .Add("CRMTag109", Calvetro.OfficeCore.Term.String(1337, "Initials"), "CRM_Quotation_Owner_Initials", "")
            .Add("CRMTag110", Calvetro.OfficeCore.Term.String(29537, "Job title"), "CRM_Quotation_Owner_JobTitle", "")
            .Add("CRMTag111", Calvetro.OfficeCore.Term.String(207, "Last name"), "CRM_Quotation_Owner_LastName", "")
            .Add("CRMTag112", Calvetro.OfficeCore.Term.String(9610, "Location"), "CRM_Quotation_Owner_Location", "")
            .Add("CRMTag113", Calvetro.OfficeCore.Term.String(208, "Mobile"), "CRM_Quotation_Owner_Mobile", "")
            .Add("CRMTag114", Calvetro.OfficeCore.Term.String(31218, "Phone"), "CRM_Quotation_Owner_Phone", "")
            .Add("CRMTag115", Calvetro.OfficeCore.Term.String(19973, "Title"), "CRM_Quotation_Owner_Title", "")
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Load the free field definitions for accounts, addresses and contacts from the web site.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFreeFieldList()
        ' The base address is the configured default web site. A trailing "/" is added when
        ' missing, so the relative page path always joins after a single separator.
        Dim docXmlWordMergeUrl As String = OfficeCore.Setting.DefaultWebSite.ToString()
        ' Assigned only after the base address has a trailing slash.
        Dim freeFieldsUrl As String

        If Not docXmlWordMergeUrl.EndsWith("/") Then
            ' Example: a setting that ends in a site folder without a slash gains one, so the page
            ' path joins as folder/docs/... rather than folderdocs/...
            docXmlWordMergeUrl &= "/"
        End If

        ' The FreeFields topic returns XML whose Rows element holds one child per free field
        ' definition, with its type, code and description.
        freeFieldsUrl = docXmlWordMergeUrl & "docs/DocXMLWordMerge.aspx?Topic=FreeFields"
        ' There is no Try here. A failure to fetch or parse the XML therefore leaves this method,
        ' InitCRMFields and OnStart before any CRM list is built.
        Dim doc As XmlDocument = WebUtil.RetrieveXml(freeFieldsUrl)
        ' The XPath selects Rows elements that are direct children of the root element, whatever
        ' the root element is named.
        Dim rows As XmlNodeList = doc.SelectNodes("/*/Rows")

        ' Only the first Rows element is read. When the reply has none, the three arrays and
        ' the joined strings keep whatever they held before.
        If (rows.Count > 0) Then
            ' Every slot starts empty, not Nothing: InitCRMFields reads the length of each slot,
            ' also of those that no row fills.
            For Each slots As String(,) In {_freeAccount, _freeAddress, _freeContact}
                ' GetUpperBound(0) is the last row index, 54 for accounts and 19 for the other
                ' two. Every row of each array is reset, both the code and the description.
                For slot As Integer = 0 To slots.GetUpperBound(0)
                    slots(slot, 0) = String.Empty
                    slots(slot, 1) = String.Empty
                Next
            Next
            ' Working variables for the loop below. The code and description are read from fixed
            ' child positions of each row.
            Dim cfgType, descr, code As String
            Dim nodes As XmlNodeList
            Dim node As XmlNode
            ' There is a separate counter per type. Each one moves only when a row of its type is
            ' stored, so rows of the three types can arrive interleaved.
            Dim idxAcct As Integer = 0
            Dim idxAdrs As Integer = 0
            Dim idxCont As Integer = 0
            Dim i, n, k, m As Integer
            ' Every child of the first Rows element is taken as one definition row.
            nodes = rows.Item(0).ChildNodes
            For i = 0 To nodes.Count - 1
                node = nodes.Item(i)
                ' Each row holds the record type in child 0, the code in child 2 and the
                ' description in child 3. Child 1 is not read. A row with fewer than four
                ' children throws here.
                code = node.ChildNodes(2).InnerText
                ' InnerText gives the element text with any markup removed, so a description that
                ' contains child elements arrives as plain joined text.
                descr = node.ChildNodes(3).InnerText
                ' Types other than Account, Address and Contact match no Case and are skipped
                ' without moving any counter.
                Select Case node.ChildNodes(0).InnerText
                    Case "Account"
                        ' Rows past the cap for their type are skipped without notice. Slots
                        ' fill in the order the rows arrive, so the nth "Account" row always
                        ' lands in slot n-1.
                        If idxAcct < MAX_FREE_ACCOUNT_SIZE Then
                            ' Column 0 holds the code and column 1 the description.
                            ' InitCRMFields shows column 0 as the list label and tests only
                            ' its length.
                            _freeAccount(idxAcct, 0) = code
                            _freeAccount(idxAcct, 1) = descr
                            ' The counter rises only after a store. With 60 Account rows, slots 0
                            ' to 54 take the first 55 and the last 5 are dropped.
                            idxAcct += 1
                        End If
                    Case "Address"
                        If idxAdrs < MAX_FREE_ADDRESS_SIZE Then
                            ' Address rows fill _freeAddress in arrival order, up to the cap of
                            ' 20, in the same way as accounts.
                            _freeAddress(idxAdrs, 0) = code
                            _freeAddress(idxAdrs, 1) = descr

                            idxAdrs += 1
                        End If

                    Case "Contact"
                        If idxCont < MAX_FREE_CONTACT_SIZE Then
                            ' Contact rows fill _freeContact the same way. The nth Contact row
                            ' lands in slot n-1, and InitCRMFields binds that slot to a fixed
                            ' CRM_Person_ field.
                            _freeContact(idxCont, 0) = code
                            _freeContact(idxCont, 1) = descr
                            idxCont += 1
                        End If
                End Select
            Next

            ' Each slot adds its description and a ";" to the string. A slot with no
            ' description adds only the ";". The string is not cleared here, so each call
            ' appends to the earlier text.
            For n = 0 To _freeAccount.GetUpperBound(0) - 1
                ' GetUpperBound(0) - 1 is 53 for accounts, so n runs from 0 to 53. With + on
                ' strings, a Nothing field counts as empty, so the first pass works even though
                ' the string starts as Nothing.
                _freeAccountString += _freeAccount(n, 1) + ";"
                _freeAccountString.Remove(_freeAccountString.Length - 1, 1)
            Next
            ' GetUpperBound(0) - 1 is 18 for the address array, so m runs from 0 to 18 in this
            ' loop.
            For m = 0 To _freeAddress.GetUpperBound(0) - 1
                _freeAddressString += _freeAddress(m, 1) + ";"
                _freeAddressString.Remove(_freeAddressString.Length - 1, 1)
            Next
            ' The contact array has the same bounds, so k also runs from 0 to 18.
            For k = 0 To _freeContact.GetUpperBound(0) - 1
                _freeContactString += _freeContact(k, 1) + ";"
                _freeContactString.Remove(_freeContactString.Length - 1, 1)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Load the pane controls updating the layout.
    ''' </summary>
    Private Sub UpdatePlugInLayout(ByVal bRedraw As Boolean)
        ' When bRedraw is True and the pane has started, the layout position is reset to 0.
        ' When it has not started, the method returns without changes. When bRedraw is False,
        ' nothing happens.
        Try
            ' Any exception raised while checking the flags is caught and dropped, so a rebuild
            ' never fails because of this method.
            If (bRedraw) Then
                If (Me.Started) Then
                    ' _CurrentTop is the only state this method changes.
                    _CurrentTop = 0
                Else
                    Return
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Called when a drag from the field list ends. text is the merge field name, and result is
    ''' the drop effect reported by the list.
    ''' </summary>
    Private Sub listDragDropComplete(ByVal text As String, ByRef result As DragDropEffects)
        ' Determine if text must be merged or inserted
        Dim word As New Microsoft.Office.Interop.Word.Global

        ' The drop is handled only when the active Word document has the same Name as wordDoc
        ' and the effect is Move. Any other drop is ignored here.
        If word.ActiveWindow.Application.ActiveDocument.Name.Equals(Me.wordDoc.Name) AndAlso result = DragDropEffects.Move Then

            ' Starts False, so a failure inside the Try, or field codes that are already on, means
            ' there is no prompt later.
            Dim bViewMergeCodes As Boolean = False
            Try
                ' Field codes are turned on only when they are off. The flag records that this
                ' call turned them on. If the property can't be read or set, the exception is
                ' swallowed and the flag stays False.
                If wordDoc.MailMerge.ViewMailMergeFieldCodes = 0 Then
                    bViewMergeCodes = True
                    ' The property is numeric. This code reads 0 as off and writes 1 to turn the
                    ' codes on.
                    wordDoc.MailMerge.ViewMailMergeFieldCodes = 1
                End If

            Catch ex As Exception

            End Try

            ' The merge field named by the dragged text goes in at the current selection of
            ' wordDoc's application, not at the drop point.
            wordDoc.MailMerge.Fields.Add(wordDoc.Application.Selection.Range, text)
            ' The wrapper is told about the change after every insert, whether or not the
            ' prompt below is shown.
            MyBase.OfficeWrapper.OnDocumentChanged()
            ' The prompt to run the merge again appears only when this drop turned field codes
            ' on and a data source is attached. Field codes stay on afterwards, so later drops
            ' don't prompt again.
            If (bViewMergeCodes AndAlso wordDoc.MailMerge.DataSource.Name.Length > 0) Then
                ' The message joins three terms with spaces; in English it reads Perform Mail
                ' merge Again. The prompt only informs: its single OK button returns nothing that
                ' this code reads.
                Dim sb As StringBuilder = New StringBuilder()
                sb.Append(Calvetro.OfficeCore.Term.String(8468, "Perform"))
                sb.Append(" ")
                sb.Append(Calvetro.OfficeCore.Term.String(204, "Mail merge"))
                sb.Append(" ")
                ' The last term completes the message text before it is shown.
                sb.Append(Calvetro.OfficeCore.Term.String(6543, "Again"))
                ' The message is built from terms, so it follows the user's language. The
                ' caption joins the suite name and "Mail merge".
                MessageBox.Show(sb.ToString(), _
                 Calvetro.OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise") + " " + Calvetro.OfficeCore.Term.String(204, "Mail merge"), _
                 MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The plug in is being resized.
    ''' </summary>
    Private Sub MailMerge_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' The list takes the full pane width and the height less the top header panel. For
        ' example, a 388 x 552 pane gives a 388 x 532 list. Panel2 and the side panels are not
        ' subtracted.
        Me.ListBoxWithHeaderCollection1.Size = New System.Drawing.Size(Me.Size.Width, Me.Size.Height - Me.Panel1.Size.Height)
    End Sub

End Class
