Imports Microsoft.Win32
Imports System.Globalization
Imports Calvetro.SOI.Diag
Imports System.Threading
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO

Public Class frmWizard
    Public resManager As Resources.ResourceManager

#Region "Stage enum"
    Private Enum Stages
        Welcome = 1
        Url = 2
        Check = 3
        CheckFail = 4
        Congratulations = 5
        Sorry = 6
    End Enum
#End Region

#Region "constanten"
    Private Const FILE_SERVERPROFILES = "BrimeDor.Office.ServerProfiles.db"
    Private Const XML_FirstTimeUse = "OA_FirstTimeRun"
    Private Const XML_ClientPreRequisites = "OA_ClientPreRequisites"
    Private Const XML_DefaultWebSite = "OA_DefaultWebSite"
    Private Const XML_ExchangeServerVersion = "OA_ExchangeServerVersion"
    Private Const XML_RequestTypeSetting = "OA_RequestTypeSetting"
    Private Const REGKEY_WebAddress = "Software\Calvetro Software\SOI"
    Private Const REGKEY_FullStoredUrl = "FullStoredURL"
#End Region

#Region "parameters"
    Private stage As Stages
    Private diag As SOIDiagnostics
    Private t As Thread
    Private serverUrl As String
    Private showWelcome As Boolean
    Private showCongrat As Boolean
    Private showSorry As Boolean
    Private dirName As String = IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Calvetro Synergy Enterprise\Client")
    Private settingsFileName As String = IO.Path.Combine(dirName, "BrimeDor.Office.Settings.xml")
    Private SOAInstalled As Boolean
    Private docStruc As String
    Private trustedSite As Boolean
    Private formAuth As Boolean
    Private checkFail As Boolean
    Private exchangeServerVersion As String
    Private requestTypeSetting As String
#End Region

    Private Sub btnLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLater.Click
        ' Esc also ends up here, because btnLater is the CancelButton. The form has no control
        ' box.
        frmLater.ShowDialog(Me)
        Me.Close()
    End Sub

    ''' <summary>
    ''' ControlText must run before the showWelcome test below, because it calls ReadXML, which sets
    ''' showWelcome.
    ''' </summary>
    Private Sub Wizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' get the resource manager for the texts and images
        resManager = New System.Resources.ResourceManager("SOIConfWizard.WizRes", GetType(frmWizard).Assembly)
        ' initial: no timer 
        Timer1.Enabled = False
        ' fill the controls with texts
        ControlText()
        ' initial: no moreinfo link
        link_MoreInfo.Visible = False
        ' initial : no url error lbl
        lblUrl_Error.Visible = False
        ' fixed size of the form
        Me.Size = New Size(537, 382)

        ' depending on firstTimeRun-setting, show welcome or url panel
        If showWelcome Then
            stage = Stages.Welcome

        Else
            ' Passing through the Welcome stage makes ShowPanel call WriteXML, so the first-run
            ' flag is set to "0" even when the welcome panel is skipped.
            stage = Stages.Welcome
            ShowPanel()
            stage = Stages.Url
        End If
        ShowPanel()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Select Case stage
            Case Stages.Welcome
                ' welcome screen -> check url
                stage = Stages.Url
                ShowPanel()

            Case Stages.Url
                ' if url is correct
                If CheckWebAddress() Then
                    ' then check url prerequisites
                    checkFail = CheckPreRequisites()
                    ' show 'check'-panel for 10 seconds
                    Timer1.Enabled = True
                    stage = Stages.Check
                    ShowPanel()
                Else
                    ' url is not correct
                    stage = Stages.Url
                    ShowPanel()
                End If

            Case Stages.CheckFail
                ' check failed -> congratulations or sorry screen
                stage = IIf(showCongrat, Stages.Congratulations, Stages.Sorry)
                ShowPanel()

            Case Stages.Congratulations
                Me.Close()

            Case Stages.Sorry
                Me.Close()
        End Select
    End Sub

    Private Sub ControlText()
        Me.Text = resManager.GetString("wizard_title")              ' wizard title in the caption bar
        lblHeader.Text = ""                                            ' no header text
        btnLater.Text = resManager.GetString("button_later")        ' button 'later'  
        btnNext.Text = resManager.GetString("button_next")          ' button 'next'

        ' welcome screen
        lblWelcome_thankyou.Text = resManager.GetString("welcome_thankyou")             ' thankyou text
        lblWelcome_Instruction.Text = resManager.GetString("welcome_instruction")       ' what will wizard do

        ' get firstimerun setting from xml
        ReadXML()

        ' url screen
        lblUrl_WebAdd.Text = resManager.GetString("url_webaddress")             ' web address lbl
        lblUrl_Username.Text = resManager.GetString("url_username")             ' in username lbl
        lblUrl_Password.Text = resManager.GetString("url_password")             ' in password lbl
        lblUrl_Error.Text = ""                                                  ' no error message 
        chkUrl_RememberMe.Text = resManager.GetString("url_rememberme")         ' savePassword checkbox 
        txtUrl_WebAdd.Text = GetServerUrl()                                     ' fill server address textbox with the url from the registry


        ' check screen 
        lblCheck_Message.Text = resManager.GetString("check_message")           ' checking group lbl
        lblCheck_PleaseWait.Text = resManager.GetString("check_pleasewait")     ' checking lbl

        ' check fail screen
        lblCheckFail_Message.Text = resManager.GetString("checkfail_message")   ' check failed lbl
        link_MoreInfo.Text = resManager.GetString("checkfail_moreinfo")         ' more info text
        ' grid  texts see FillGrid()

        ' congrat screen
        lblHeader.Text = resManager.GetString("congrat_header")
        lblCongrat_Message.Text = resManager.GetString("congrat_message")

        ' sorry screen
        lblSorry.Text = resManager.GetString("sorry")                           ' checkfail but all standard lbl
        lblSorry_Message.Text = resManager.GetString("sorry_message")           ' explanation           

    End Sub

    Private Sub ShowPanel()
        ' link to more info is not visible by intitial
        link_MoreInfo.Visible = False
        ' initial: show groupbox
        GroupBox1.Visible = True

        Call HideAllPanels()

        Select Case stage
            Case Stages.Welcome
                ' The designer places the panels outside the 531x357 client area. Each stage moves
                ' its panel in: narrow panels go to x=156, right of the side image that spans x 19
                ' to 141.
                panel_welcome.Location = New Point(156, 40)
                panel_welcome.BringToFront()
                btnNext.Select()
                btnNext.Focus()

                ' write firstimerun setting to xml
                WriteXML()

            Case Stages.Url
                lblHeader.Text = resManager.GetString("header_url")
                panel_url.Location = New Point(156, 40)
                panel_url.BringToFront()
                txtUrl_WebAdd.Select()
                txtUrl_WebAdd.Focus()

                ' define which error message to show 
                If diag IsNot Nothing Then
                    lblUrl_Error.Visible = diag.ErrorMessageID <> SOIDiagnostics.ErrorID.none
                    Select Case diag.ErrorMessageID
                        Case SOIDiagnostics.ErrorID.Server, SOIDiagnostics.ErrorID.Url, SOIDiagnostics.ErrorID.InvalidSynergyUrl
                            lblUrl_Error.Text = resManager.GetString("url_error_wedaddress")
                            txtUrl_WebAdd.Focus()
                        Case SOIDiagnostics.ErrorID.Credentials, SOIDiagnostics.ErrorID.DomainName
                            lblUrl_Error.Text = resManager.GetString("url_error_username")
                            txtUrl_Username.Focus()
                        Case SOIDiagnostics.ErrorID.none
                            lblUrl_Error.Text = ""
                    End Select
                End If

            Case Stages.Check
                lblHeader.Text = resManager.GetString("header_check")
                ' don't show the cancel/ next buttons while checking
                btnLater.Visible = False
                btnNext.Visible = False
                ' don't show the groupbox
                GroupBox1.Visible = False

                panel_check.Location = New Point(156, 40)
                panel_check.BringToFront()

            Case Stages.Congratulations
                ' show only congrat label (blue)
                lblHeader.Visible = False
                lblHeader_Congrat.Visible = True
                lblHeader_Congrat.Text = resManager.GetString("header_congrat")    ' Congratulations
                btnNext.Text = resManager.GetString("button_finish")
                GroupBox1.Visible = True
                btnLater.Visible = False
                btnNext.Visible = True

                ' Wide panels start at x=19 and overlap the side image, so BringToFront keeps them
                ' on top.
                panel_congrat.Location = New Point(19, 40)
                panel_congrat.BringToFront()
                btnNext.Select()
                btnNext.Focus()

                ' write clientprerequisites, defaultwebsite, exchageserverversion and firstimerun xml-setting
                WriteXML()

                ' save url setting
                SaveSetting()

            Case Stages.CheckFail
                lblHeader.Text = resManager.GetString("header_check")
                btnLater.Visible = False
                btnNext.Visible = True
                link_MoreInfo.Visible = True
                link_MoreInfo.Location = New Point(19, 321)

                panel_CheckFail.Location = New Point(19, 40)
                panel_CheckFail.BringToFront()
                btnNext.Select()
                btnNext.Focus()

            Case Stages.Sorry
                btnNext.Text = resManager.GetString("button_close")
                lblHeader.Text = ""
                btnLater.Visible = False

                ' Moves the grid panel outside the client area, out of the Sorry panel's way.
                panel_CheckFail.Location = New Point(745, 527)

                panel_sorry.Location = New Point(156, 40)
                panel_sorry.BringToFront()
        End Select
    End Sub

    Private Function GetServerUrl() As String
        ' get last stored server url from the registry
        Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(REGKEY_WebAddress)
            If regKey IsNot Nothing Then
                ' A missing value gives Nothing, which Convert.ToString turns into an empty string.
                Return Convert.ToString(regKey.GetValue(REGKEY_FullStoredUrl))
            End If
        End Using
        Return String.Empty
    End Function

    Private Function CheckPreRequisites() As Boolean
        ' check url prerequisites
        If diag Is Nothing Then
            diag = New SOIDiagnostics(txtUrl_WebAdd.Text, GetUserName(), txtUrl_Password.Text, GetDomain)
        End If

        Dim detailError As String = ""

        ' check soa is installed, standard document structure, is trusted site and form authentication is off
        SOAInstalled = diag.SOAInstalled()
        docStruc = diag.DocumentStructure
        trustedSite = diag.TrustedSite(detailError)
        formAuth = diag.FormAuth

        ' if the site is trusted and form authentication is off, the other checks don't abort the connection
        If (SOAInstalled OrElse docStruc <> "standard") AndAlso trustedSite AndAlso Not formAuth Then
            showCongrat = True
            showSorry = False
        Else
            showCongrat = False
            showSorry = True
        End If

        ' if one of the preconditions fails
        If SOAInstalled OrElse docStruc <> "standard" OrElse Not trustedSite OrElse formAuth Then
            Return False
        Else
            ' checks pass
            Return True
        End If

    End Function

    ' the url check
    Private Function CheckWebAddress() As Boolean
        Cursor.Current = Cursors.WaitCursor
        Dim detailError As String = Nothing

        ' create new diag with textboxes
        diag = New SOIDiagnostics(txtUrl_WebAdd.Text, GetUserName(), txtUrl_Password.Text, GetDomain)

        If Not diag.ValidateURL(detailError) Then
            Cursor.Current = Cursors.Arrow
            Return False
        End If
        If Not diag.ValidateSynergyURL(detailError) Then
            Cursor.Current = Cursors.Arrow
            Return False
        End If

        ' fill variables with values for xml  
        exchangeServerVersion = diag.ExchangeServerVersion
        requestTypeSetting = diag.RequestTypeSetting
        Cursor.Current = Cursors.Arrow
        Return True
    End Function

    Private Function GetDomain() As String
        If String.IsNullOrEmpty(txtUrl_Username.Text) Then
            Return String.Empty
        End If

        Dim userName As String = txtUrl_Username.Text
        ' LastIndexOf > 0 splits at the last backslash: "EU\jdoe" gives "EU", "a\b\c" gives "a\b".
        ' With no backslash, or one only at index 0, there is no domain.
        If userName.LastIndexOf("\") > 0 Then
            Return userName.Substring(0, userName.LastIndexOf("\"))
        Else
            Return String.Empty
        End If
    End Function

    Private Function GetUserName() As String
        If String.IsNullOrEmpty(txtUrl_Username.Text) Then
            Return String.Empty
        End If

        Dim userName As String = txtUrl_Username.Text
        ' "EU\jdoe": length 7, backslash at 2, so Substring(3, 4) gives "jdoe". Without a split,
        ' the whole text is the user name.
        If userName.LastIndexOf("\") > 0 Then
            Return userName.Substring(userName.LastIndexOf("\") + 1, userName.Length - userName.LastIndexOf("\") - 1)
        Else
            Return userName
        End If
    End Function

    ' calculate the checksum
    Private Function CalculateCheckSum(ByVal initialVector As String, ByVal key As String) As String
        Dim checkSum As Integer = 0
        ' only the 5th byte will be used to calculate the checksum.
        ' These steps are implemented to maintain backward compatibility.
        Try
            ' Mid is 1-based, so 9 + 1 reads the two characters starting at the tenth, parsed as
            ' hex. The sum is at most 510 and is padded to three digits, so 7 becomes "007". Text
            ' that is too short or not hex is swallowed, and the sum so far is returned.
            checkSum += Convert.ToInt32("0x" & Mid(initialVector, 9 + 1, 2), 16)
            checkSum += Convert.ToInt32("0x" & Mid(key, 9 + 1, 2), 16)
        Catch ex As Exception

        End Try
        Return checkSum.ToString.PadLeft(3, "0")
    End Function

    Private Function StripSpecialCharactersFromGUID(ByVal guid As String) As String

        ' Only dashes are removed, so "ab-cd" becomes "abcd". Braces and other characters stay.
        Return Replace(guid, "-", "")

    End Function

    ' hide all panels
    Private Sub HideAllPanels()
        ' Besides hiding, this shows the panel for the current stage, so stage must be set before
        ' ShowPanel calls it.
        panel_welcome.Visible = False
        panel_url.Visible = False
        panel_check.Visible = False
        panel_CheckFail.Visible = False
        panel_sorry.Visible = False
        panel_congrat.Visible = False

        Select Case stage
            Case Stages.Welcome
                panel_welcome.Visible = True
            Case Stages.Url
                panel_url.Visible = True
            Case Stages.Check
                panel_check.Visible = True
            Case Stages.CheckFail
                panel_CheckFail.Visible = True
            Case Stages.Sorry
                panel_sorry.Visible = True
            Case Stages.Congratulations
                panel_congrat.Visible = True
        End Select
    End Sub

    ' read firsttimerun setting
    Private Sub ReadXML()
        If Not IO.File.Exists(settingsFileName) Then
            showWelcome = True
            serverUrl = String.Empty
            Return
        End If

        Dim readerSettings As New XmlReaderSettings()
        ' The settings file is parsed without processing its DTD or resolving external resources.
        readerSettings.DtdProcessing = DtdProcessing.Ignore
        readerSettings.XmlResolver = Nothing
        Dim xmlDoc As XPathDocument
        Using reader As XmlReader = XmlReader.Create(settingsFileName, readerSettings)
            xmlDoc = New XPathDocument(reader)
        End Using
        Dim xmlNavigator As XPathNavigator = xmlDoc.CreateNavigator
        Dim itr As XPathNodeIterator

        ' first time use
        itr = xmlNavigator.Select("/sdc/sd[@n='OA_FirstTimeRun']/v")
        itr.MoveNext()
        ' Only the value "1" shows the welcome panel. Any other value goes straight to the Url
        ' stage.
        showWelcome = itr.Current.Value.ToString = "1"
    End Sub

    ' write xmlsetting
    Private Sub WriteXML()
        ' The wizard never creates the settings file. Without it nothing is stored, and ReadXML
        ' keeps showing the welcome panel on every run.
        If Not IO.File.Exists(settingsFileName) Then
            Return
        End If

        Dim xdoc As New XmlDocument
        xdoc.XmlResolver = Nothing
        Try
            ' A missing sd node throws before Save, and the exception is swallowed, so the file is
            ' then left unchanged. Stages other than Welcome and Congratulations save the file as
            ' loaded.
            xdoc.Load(settingsFileName)
            Select Case stage
                ' write firstimerun setting to xml
                Case Stages.Welcome
                    ' This runs with stage Welcome, so stage must be set before ShowPanel, which
                    ' calls this.
                    xdoc.DocumentElement.SelectSingleNode("sd[@n='OA_FirstTimeRun']/v").InnerText = "0"

                Case Stages.Congratulations
                    ' write the prerequisite settings
                    xdoc.DocumentElement.SelectSingleNode("sd[@n='OA_ClientPreRequisites']/v").InnerText = "1"
                    xdoc.DocumentElement.SelectSingleNode("sd[@n='OA_DefaultWebSite']/v").InnerText = Me.txtUrl_WebAdd.Text
                    xdoc.DocumentElement.SelectSingleNode("sd[@n='OA_ExchangeServerVersion']/v").InnerText = Me.exchangeServerVersion
                    xdoc.DocumentElement.SelectSingleNode("sd[@n='OA_RequestTypeSetting']/v").InnerText = Me.requestTypeSetting
            End Select

            ' save xml file
            xdoc.Save(settingsFileName)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fires once, Interval 10000 ms after the Url stage enabled it. Disabling it here keeps it
    ''' from firing again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' show panel
        If Not checkFail Then
            stage = Stages.CheckFail
            FillGrid()
        Else
            stage = Stages.Congratulations
        End If
        ' stop timer
        Timer1.Enabled = False
        ' show panel
        ShowPanel()
    End Sub

    Private Sub SaveSetting()
        'save setting to server profile manager
        Dim profiles As New BrimeDor.Office.Client.Security.ServerProfileManager
        Dim profileSetting As New BrimeDor.Office.Client.Security.ServerProfileSetting
        With profileSetting
            ' The profile is named by the address as the add-ins sign in to it, without a trailing
            ' slash. User and domain are split from the user-name box, and IsPersist follows the
            ' remember-me box. LastUsedUserName below keeps the unsplit text.
            .Name = Me.txtUrl_WebAdd.Text.TrimEnd("/"c)
            .User = New BrimeDor.Office.Client.Security.User(GetUserName(), txtUrl_Password.Text, GetDomain)
            .IsPersist = Me.chkUrl_RememberMe.Checked
        End With
        profiles.ServerProfiles.Add(profileSetting)

        profiles.Save()

        ' last used username in the office settings
        BrimeDor.Office.OfficeCore.Setting.LastUsedUserName = Me.txtUrl_Username.Text
        BrimeDor.Office.OfficeCore.Setting.Save()

    End Sub

    ' fill grid on check failed
    Private Sub FillGrid()
        Dim detailError As String
        Dim checkmark As Bitmap
        ' set details to ok
        detailError = resManager.GetString("grid_details_ok")
        ' get checkmark image
        checkmark = New Bitmap(My.Resources.checkOrg)

        Dim resizedImage As Bitmap
        Dim rowIndex As Integer
        With dgCheckFail
            'add row for docstructure
            rowIndex = .Rows.Add()
            ' Cell 0 is the image column, 1 Item and 2 Details, as set in the designer. Each row
            ' starts as the OK text with a checkmark.
            .Rows(rowIndex).Cells(1).Value = resManager.GetString("grid_item_docstruc")   ' add row heading to item column
            .Rows(rowIndex).Cells(2).Value = detailError
            resizedImage = checkmark
            ' if document structure is not standard
            If docStruc <> "standard" Then
                ' change image to info icon
                resizedImage = My.Resources.info
                ' and change details to show type of structure
                .Rows(rowIndex).Cells(2).Value = resManager.GetString("grid_details_docstruc")
            End If
            ' add image to row
            .Rows(rowIndex).Cells(0).Value = New Bitmap(resizedImage)

            ' add row for soa (same as docstructure)
            rowIndex = .Rows.Add()                                      ' add row
            .Rows(rowIndex).Cells(1).Value = resManager.GetString("grid_item_soa")           ' add row heading to item
            .Rows(rowIndex).Cells(2).Value = detailError
            resizedImage = checkmark                                                                ' set to checkmark
            If SOAInstalled = True Then                                                             ' if soa installed
                resizedImage = My.Resources.info                                                    ' set to info
                .Rows(rowIndex).Cells(2).Value = resManager.GetString("grid_details_soa")       ' add details
            End If
            .Rows(rowIndex).Cells(0).Value = New Bitmap(resizedImage)                               ' add icon

            'add row for IE
            rowIndex = .Rows.Add()
            .Rows(rowIndex).Cells(1).Value = resManager.GetString("grid_item_ie")         ' add heading
            .Rows(rowIndex).Cells(2).Value = detailError                                            ' add details
            resizedImage = checkmark
            If trustedSite = False Then
                resizedImage = My.Resources.crossOrg      ' <- info wordt cross
                .Rows(rowIndex).Cells(2).Value = resManager.GetString("grid_details_ie")    ' set when fail
            End If
            .Rows(rowIndex).Cells(0).Value = New Bitmap(resizedImage)

            ' add row for formauth
            rowIndex = .Rows.Add()
            .Rows(rowIndex).Cells(1).Value = resManager.GetString("grid_item_formauth")   ' form authentication
            .Rows(rowIndex).Cells(2).Value = detailError
            resizedImage = checkmark
            If formAuth = True Then
                resizedImage = My.Resources.crossOrg      ' <- info wordt cross
                .Rows(rowIndex).Cells(2).Value = resManager.GetString("grid_details_formauth")
            End If
            .Rows(rowIndex).Cells(0).Value = New Bitmap(resizedImage)

        End With

    End Sub
    
    Private Sub txtUrl_WebAdd_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrl_WebAdd.GotFocus
        ' select all text
        txtUrl_WebAdd.Select(0, txtUrl_WebAdd.Text.Length)
    End Sub

    Private Sub txtUrl_Username_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrl_Username.GotFocus
        ' select all text
        txtUrl_Username.Select(0, txtUrl_Username.Text.Length)
    End Sub

    Private Sub txtUrl_Password_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrl_Password.GotFocus
        ' select all text
        txtUrl_Password.Select(0, txtUrl_Password.Text.Length)
    End Sub

    Public Sub New()
        Dim strLanguageName As String
        ' get current culture
        strLanguageName = Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName
        ' check if its an supported language (if not, use english)
        Select Case strLanguageName
            Case Is = "nl"
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("nl-NL")
            Case Is = "fr"
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR")
            Case Is = "de"
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("de-DE")
            Case Else
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        End Select

        InitializeComponent()

    End Sub

    ' go to help site
    Private Sub link_MoreInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles link_MoreInfo.LinkClicked
        Dim link As String = "http://www.vendor.example/docs/DocView.aspx?DocumentID={a6a21cb0-168c-46e0-bd93-0aeb8282c090}"
        System.Diagnostics.Process.Start(link)
    End Sub
End Class
