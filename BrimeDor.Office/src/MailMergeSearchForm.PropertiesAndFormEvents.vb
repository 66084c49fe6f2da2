' Holds the settings a caller puts on the mail merge search form, and prepares the form when it
' loads. The Load handler reads the backing fields directly: _useTemplate, _searchType,
' _domainName and _language. These settings must therefore be assigned before the form is shown.
' On load, the form picks CRM, HRM or template mode, sizes the layout and removes the tab pages
' that do not belong to that mode. In HRM mode it downloads lookup rows from the server to fill
' the filter combos and their code dictionaries, then restores saved settings, which are saved
' again on every close.
Imports BrimeDor.Office.OfficeModel.DocumentModel.WordDocumentHelper
Imports BrimeDor.Office.Client.Utils
Imports System.Xml

Partial Public Class MailMergeSearchForm
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Private Members"

#End Region

#Region "public properties"
    Public Property SearchType() As MailMergeGroups
        Get
            Return _searchType
        End Get
        Set(ByVal value As MailMergeGroups)
            _searchType = value
        End Set
    End Property
    Public Property UseTemplate() As Boolean
        Get
            Return _useTemplate
        End Get
        Set(ByVal value As Boolean)
            _useTemplate = value
        End Set
    End Property
    Public Property PageSize() As String
        Get
            Return _pageSize
        End Get
        Set(ByVal value As String)
            _pageSize = value
        End Set
    End Property
    Public Property AddressType() As String
        Get
            Return _addressType
        End Get
        Set(ByVal value As String)
            _addressType = value
        End Set
    End Property
    Public Property DomainName() As String
        Get
            Return _domainName
        End Get
        Set(ByVal value As String)
            _domainName = value
            ' The trailing slash lets GetHRMSearch append "docs/..." directly, so "srv" is stored
            ' as "srv/". A Nothing value makes EndsWith throw, so callers must pass a string.
            If Not _domainName.EndsWith("/") Then
                _domainName += "/"
            End If
        End Set
    End Property
    Public Property Language() As String
        Get
            Return _language
        End Get
        Set(ByVal value As String)
            _language = value
        End Set
    End Property
    Public Property MailMergeFields() As String
        Get
            Return _mailMergeFields
        End Get
        Set(ByVal value As String)
            _mailMergeFields = value
        End Set
    End Property
    Public Property XmlRequest() As String
        Get
            Return _xmlRequest
        End Get
        Set(ByVal value As String)
            _xmlRequest = value
        End Set
    End Property
    Public ReadOnly Property CompleteUrl() As String
        Get
            Return _completeUrl
        End Get
    End Property
    Public ReadOnly Property BasicUrl() As String
        Get
            Return _basicUrl
        End Get
    End Property
#End Region

#Region " Methods "

#Region "1 Form"
    ''' <summary>
    ''' Each time the form is activated in HRM mode, the HRM ID field gets the focus again.
    ''' </summary>
    Private Sub MailMergeSeachForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If ShowHRM Then
            bfHRMID.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Runs on every close, whatever the mode. It is the counterpart of GetHRMSettings in Load.
    ''' </summary>
    Private Sub MailMergeSeachForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call SaveHRMSettings()
    End Sub
    Private Sub MailMergeSeachForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        bDownloading = False
        Call SetCaptions()
        Call ResizeForm()
        ' Exactly one mode flag is set here. A CRM search type gives a CRM flag, and any other
        ' group value gives an HRM flag. Template mode uses a compact 663x219 window, and the
        ' normal modes use 877x717.
        If _useTemplate Then
            If _searchType = MailMergeGroups.CRM Then
                ShowCRMTemplate = True
            Else
                ShowHRMTemplate = True
            End If
            ' Only the compact layout moves the Download and Cancel buttons to the left, so they
            ' stay inside the narrower 641-wide bottom panel.
            tcMerge.Size = New Size(645, 112)
            pnlBottom.Location = New Point(6, 126)
            pnlBottom.Size = New Size(641, 57)
            btnDownload.Location = New Point(381, 4)
            btnCancel.Location = New Point(507, 4)
            Me.Size = New Size(663, 219)
        Else
            If _searchType = MailMergeGroups.CRM Then
                ShowCRM = True
            Else
                ShowHRM = True
            End If
            tcMerge.Size = New Size(857, 608)
            pnlBottom.Location = New Point(6, 622)
            pnlBottom.Size = New Size(853, 57)
            Me.Size = New Size(877, 717)
        End If
        ' Centering happens after the final size is set, so the parent-relative position uses the
        ' new size.
        CenterToParent()

        ' ShowCRM is tested first. In template mode this handler sets only a template flag, so the
        ' last branch runs and keeps only the template tab.
        If ShowCRM Then

            tcMerge.TabPages.Remove(tpHRM)
            tcMerge.TabPages.Remove(tpTemplate)

            ' The name search combo offers exactly two choices and starts on the first one.
            With cmbNameSearch
                .Items.Clear()
                .Items.Add(SearchStrt)
                .Items.Add(SearchCont)
                .Text = SearchStrt
            End With

        ElseIf ShowHRM Then

            tcMerge.TabPages.Remove(tpCRM)
            tcMerge.TabPages.Remove(tpTemplate)
            ' Get descriptions and codes from Search proposes 
            GetHRMSearch(_domainName, _language, True)

            Call GetHRMSettings()
            Call InitializeHRMSearch()
        Else
            tcMerge.TabPages.Remove(tpCRM)
            tcMerge.TabPages.Remove(tpHRM)
        End If
        ' Hidden in all three modes.
        btnColumns.Visible = False

    End Sub
#End Region
#Region "2 Reporting"
#Region "2.2 HRM Search"
    ''' <summary>
    ''' Downloads the HRM lookup rows and sorts them into per-field dictionaries and combos. In each
    ''' row, Col2 names the target list, Col4 is the display text and Col5 is the code key. For
    ''' example, a row with Gender, Female and F adds key F with text Female to m_dicGender, and
    ''' adds Female to cmbHRMGender.
    ''' </summary>
    Private Sub GetHRMSearch(ByVal DomainName As String, ByVal CurrentLang As String, ByVal Force As Boolean)
        'Retrieve dataset from the server and fill combos
        Dim iCount As Integer
        Dim xNode As XmlNode
        Dim xnListHRMSearch As XmlNodeList = Nothing
        Dim i As Integer
        Dim sUrl As String
        Dim MyXmlDoc As XmlDocument
        Dim bNew As Boolean = True

        ' Any error ends the method and is shown in a message. Whatever was added before the error stays:
        ' lists filled up to the failing row, later lists empty or only blank.
        On Error GoTo ErrorCatch

        ' An empty domain leaves before anything is cleared, so the previous dictionaries and
        ' combo items stay as they were.
        If Len(DomainName) = 0 Then Exit Sub

        'Change. Force redownloading from Server on every search call 
        If bNew Or Force Then
            sUrl = DomainName & "docs/DocXMLWordMerge.aspx?Topic=HRMSEARCH"
            ' The language is added only when it is non-empty. For example, "srv/" with "EN" gives
            ' "srv/docs/DocXMLWordMerge.aspx?Topic=HRMSEARCH&Language=EN".
            If Len(CurrentLang) > 0 Then
                sUrl = sUrl & "&Language=" & CurrentLang
            End If
            If Len(DomainName) > 0 Then
                MyXmlDoc = New XmlDocument()
                MyXmlDoc = WebUtil.RetrieveXml(sUrl)
                ' Selects Row elements under Rows beneath whatever the root element is called.
                xnListHRMSearch = MyXmlDoc.SelectNodes("/*/Rows/Row")
            End If
        End If

        ' With no node list, iCount stays 0, so the loop is skipped. The combos then hold only
        ' their blank entries.
        If xnListHRMSearch IsNot Nothing Then iCount = xnListHRMSearch.Count

        ' New dictionaries on every call keep codes from an earlier download from lingering.
        m_dicEmpOperator = New Dictionary(Of String, Object)
        m_dicNameSearchMode = New Dictionary(Of String, Object)
        m_dicIsBlocked = New Dictionary(Of String, Object)
        m_dicGender = New Dictionary(Of String, Object)
        m_dicRole = New Dictionary(Of String, Object)
        m_dicAvailability = New Dictionary(Of String, Object)
        m_dicMarital = New Dictionary(Of String, Object)
        m_dicLocation = New Dictionary(Of String, Object)
        m_dicJG = New Dictionary(Of String, Object)
        m_dicJA = New Dictionary(Of String, Object)
        m_dicDG = New Dictionary(Of String, Object)

        ' EmpOperator and NameSearchMode get no blank entry, so a value from the server must be
        ' chosen. Every other combo starts with an empty item, so the first server item sits at
        ' index 1.
        cmbHRMEmpOperator.Items.Clear()
        cmbHRMNameSearchMode.Items.Clear()
        cmbHRMIsBlocked.Items.Clear()
        cmbHRMIsBlocked.Items.Add("")
        cmbHRMGender.Items.Clear()
        cmbHRMGender.Items.Add("")
        cmbHRMRole.Items.Clear()
        cmbHRMRole.Items.Add("")
        cmbHRMAvailability.Items.Clear()
        cmbHRMAvailability.Items.Add("")
        cmbHRMMarital.Items.Clear()
        cmbHRMMarital.Items.Add("")
        cmbHRMPhysicalLocation.Items.Clear()
        cmbHRMPhysicalLocation.Items.Add("")
        cmbHRMContractLocation.Items.Clear()
        cmbHRMContractLocation.Items.Add("")
        cmbHRMJobGroup.Items.Clear()
        cmbHRMJobGroup.Items.Add("")
        cmbHRMJobActivity.Items.Clear()
        cmbHRMJobActivity.Items.Add("")
        cmbHRMDivisionGroup.Items.Clear()
        cmbHRMDivisionGroup.Items.Add("")

        For i = 0 To iCount - 1

            xNode = xnListHRMSearch.Item(i)
            ' Rows whose Col2 matches no case are ignored. A row without Col2, Col4 or Col5 makes
            ' SelectSingleNode return Nothing, and reading InnerText then raises an error. The
            ' same code appearing twice in one group makes Dictionary.Add fail. Both failures jump
            ' to ErrorCatch.
            Select Case xNode.SelectSingleNode("Col2").InnerText
                Case Is = "EmpOperator"
                    ' The EmpOperator text is upper-cased both in the dictionary value and in the
                    ' combo item, so they match each other.
                    m_dicEmpOperator.Add(xNode.SelectSingleNode("Col5").InnerText, UCase(xNode.SelectSingleNode("Col4").InnerText))
                    cmbHRMEmpOperator.Items.Add(UCase(xNode.SelectSingleNode("Col4").InnerText))
                Case Is = "NameSearchMode"
                    m_dicNameSearchMode.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMNameSearchMode.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "IsBlocked"
                    m_dicIsBlocked.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMIsBlocked.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "Gender"
                    m_dicGender.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMGender.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "Role"
                    m_dicRole.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMRole.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "Availability"
                    m_dicAvailability.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMAvailability.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "Marital"
                    m_dicMarital.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMMarital.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "Location"
                    ' A single Location list feeds both the physical and the contract location
                    ' combos. Both combos decode through m_dicLocation.
                    m_dicLocation.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMPhysicalLocation.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMContractLocation.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "JobGroup"
                    m_dicJG.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMJobGroup.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "JobActivity"
                    m_dicJA.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMJobActivity.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
                Case Is = "DivisionGroup"
                    m_dicDG.Add(xNode.SelectSingleNode("Col5").InnerText, xNode.SelectSingleNode("Col4").InnerText)
                    cmbHRMDivisionGroup.Items.Add(xNode.SelectSingleNode("Col4").InnerText)
            End Select
        Next i

        xnListHRMSearch = Nothing
        xNode = Nothing
        MyXmlDoc = Nothing

        ' Without this exit, a successful run would fall through into the error handler and show
        ' an empty message box.
        Exit Sub

' Reached only on error; the method shows the error and ends.
ErrorCatch:
        ' The form caption is used as the message box title.
        MessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region
#End Region
#End Region

End Class
