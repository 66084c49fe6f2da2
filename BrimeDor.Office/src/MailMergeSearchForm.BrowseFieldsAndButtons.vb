' Sets up the form's browse fields, saves the HRM search filters, limits what can be typed into
' the numeric boxes, and builds the download URL that the form hands back when it closes. Each
' browse field's Load handler gives it a localized caption, an entity and the shared sBrowseUrl.
' Dependent fields (subsector, state, cost center) copy their parent field's current text into
' ParamExtra when their button is clicked. The Download click checks its preconditions and joins a
' base URL, the query parameters and _xmlRequest into _completeUrl, then sets DialogResult to OK.
' bDownloading and bCancelled are shared between the Download and Cancel handlers.
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Client.Registry
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office.Client
Partial Public Class MailMergeSearchForm
  Inherits System.Windows.Forms.Form

#Region " BrowseForm Events "

  ''' <summary>
  ''' Every browse Load handler follows this pattern: TermManager supplies the caption from a term
  ''' number, with the English text as fallback; Entity chooses which list the browser offers; and
  ''' every field uses the same sBrowseUrl.
  ''' </summary>
  Private Sub bfRating_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfRating.Load
    With Me.bfRating
      .Caption = TermManager.GetString(263, "Rating")
      .Entity = StandardBrowser.Rating
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfSize_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfSize.Load
    With Me.bfSize
      .Caption = TermManager.GetString(5810, "Size")
      .Entity = StandardBrowser.Size
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfSource_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfSource.Load
    With Me.bfSource
      .Caption = TermManager.GetString(5809, "Source")
      .Entity = StandardBrowser.Source
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfSector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfSector.Load
    With Me.bfSector
      .Caption = TermManager.GetString(370, "Sector")
      .Entity = StandardBrowser.Sector
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  ''' <summary>
  ''' Runs before the subsector browse opens and passes the current sector text as the extra
  ''' parameter. The value is read at click time, so changing the sector afterwards does not touch a
  ''' subsector that was already chosen. GetEventControl is left as it is.
  ''' </summary>
  Private Sub bfSubsector_ButtonClick(ByVal Sender As Object, _
                  ByVal e As System.EventArgs, _
                  ByRef GetEventControl As Boolean) Handles bfSubsector.ButtonClick
    Me.bfSubsector.ParamExtra = Me.bfSector.Text
  End Sub

  Private Sub bfSubsector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfSubsector.Load
    With Me.bfSubsector
      .Caption = TermManager.GetString(254, "Subsector")
      .Entity = StandardBrowser.SubSector
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfLanguage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfLanguage.Load
    With Me.bfLanguage
      .Caption = TermManager.GetString(1675, "Language")
      .Entity = StandardBrowser.Language
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfHRMProjectName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfHRMProjectName.Load
    With Me.bfHRMProjectName
      .Caption = TermManager.GetString(8657, "Project")
      .Entity = StandardBrowser.Project
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfHRMLanguageName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfHRMLanguageName.Load
    With Me.bfHRMLanguageName
      .Caption = TermManager.GetString(1675, "Language")
      .Entity = StandardBrowser.Language
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  ''' <summary>
  ''' Nationality browses the same Country entity as bfHRMCountryName but adds a fixed ParamExtra of
  ''' "1", which the country field does not send.
  ''' </summary>
  Private Sub bfHRMNationalityName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfHRMNationalityName.Load
    With Me.bfHRMNationalityName
      .Caption = TermManager.GetString(29282, "Nationality")
      .Entity = StandardBrowser.Country
      .ParamExtra = "1"
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfHRMCountryName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfHRMCountryName.Load
    With Me.bfHRMCountryName
      .Caption = TermManager.GetString(2356, "Country")
      .Entity = StandardBrowser.Country
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  ''' <summary>
  ''' Passes the chosen country text to the state browse at click time, the same way the subsector
  ''' field depends on the sector.
  ''' </summary>
  Private Sub bfHRMStateName_ButtonClick(ByVal Sender As Object, _
                ByVal e As System.EventArgs, _
                ByRef GetEventControl As Boolean) Handles bfHRMStateName.ButtonClick
    Me.bfHRMStateName.ParamExtra = Me.bfHRMCountryName.Text
  End Sub

  Private Sub bfHRMStateName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfHRMStateName.Load
    With Me.bfHRMStateName
      .Caption = TermManager.GetString(23733, "State")
      .Entity = StandardBrowser.State
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  Private Sub bfHRMDivisionName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfHRMDivisionName.Load
    With Me.bfHRMDivisionName
      .Caption = TermManager.GetString(64, "Division")
      .Entity = StandardBrowser.Division
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  ''' <summary>
  ''' Passes the chosen division text to the cost center browse when its button is clicked.
  ''' </summary>
  Private Sub bfHRMCostCenterName_ButtonClick(ByVal Sender As Object, _
              ByVal e As System.EventArgs, _
              ByRef GetEventControl As Boolean) Handles bfHRMCostCenterName.ButtonClick
    Me.bfHRMCostCenterName.ParamExtra = Me.bfHRMDivisionName.Text
  End Sub

  Private Sub bfHRMCostCenterName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfHRMCostCenterName.Load
    With Me.bfHRMCostCenterName
      .Caption = TermManager.GetString(8494, "Cost Center")
      .Entity = StandardBrowser.CostCenter
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  ''' <summary>
  ''' ParamExtra is "HRMRes" when ShowHRMTemplate is True and "CRMSrch" otherwise. It is set only
  ''' once, at Load, so changing ShowHRMTemplate later does not update it.
  ''' </summary>
  Private Sub bfTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles bfTemplate.Load
    With Me.bfTemplate
      .Caption = TermManager.GetString(9844, "Template")
      .Entity = StandardBrowser.Template
      .ParamExtra = (IIf(ShowHRMTemplate, "HRMRes", "CRMSrch"))
      .BrowseUrl = sBrowseUrl
    End With
  End Sub

  ''' <summary>
  ''' Writes every HRM filter under section "HRM" of sRegGroup, and does nothing when ShowHRM is
  ''' False. Most keys are the control's Name. Each browse field is stored twice: its Text under a
  ''' key without the "Name" suffix (for example "bfHRMProject"), and its Description under the key
  ''' with the suffix ("bfHRMProjectName"). Code that reads these back must use the same keys.
  ''' </summary>
  Private Sub SaveHRMSettings()

    If ShowHRM = False Then
      Exit Sub
    End If

    SaveSetting(sRegGroup, "HRM", Me.bfHRMID.Name, Me.bfHRMID.Text)

    Call ComboBoxSaveSetting(Me.cmbHRMEmpOperator)

    ' Checked is a Boolean, so it is stored as its string form ("True" or "False").
    SaveSetting(sRegGroup, "HRM", Me.chkHRMType_E.Name, Me.chkHRMType_E.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMType_C.Name, Me.chkHRMType_C.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMType_S.Name, Me.chkHRMType_S.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMType_T.Name, Me.chkHRMType_T.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMType_A.Name, Me.chkHRMType_A.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMType_V.Name, Me.chkHRMType_V.Checked)

    SaveSetting(sRegGroup, "HRM", Me.chkHRMStatus_A.Name, Me.chkHRMStatus_A.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMStatus_H.Name, Me.chkHRMStatus_H.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMStatus_I.Name, Me.chkHRMStatus_I.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMStatus_F.Name, Me.chkHRMStatus_F.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMStatus_R.Name, Me.chkHRMStatus_R.Checked)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMStatus_T.Name, Me.chkHRMStatus_T.Checked)

    SaveSetting(sRegGroup, "HRM", Me.txtHRMName.Name, Me.txtHRMName.Text)
    Call ComboBoxSaveSetting(Me.cmbHRMNameSearchMode)
    SaveSetting(sRegGroup, "HRM", "bfHRMProject", Me.bfHRMProjectName.Text)

    Call ComboBoxSaveSetting(Me.cmbHRMIsBlocked)

    SaveSetting(sRegGroup, "HRM", "bfHRMLanguage", Me.bfHRMLanguageName.Text)
    SaveSetting(sRegGroup, "HRM", "bfHRMNationality", Me.bfHRMNationalityName.Text)
    Call ComboBoxSaveSetting(Me.cmbHRMGender)
    Call ComboBoxSaveSetting(Me.cmbHRMRole)
    SaveSetting(sRegGroup, "HRM", Me.chkHRMManagerEmpty.Name, Me.chkHRMManagerEmpty.Checked)
    Call ComboBoxSaveSetting(Me.cmbHRMAvailability)
    Call ComboBoxSaveSetting(Me.cmbHRMMarital)

    ' Date fields are requested in the yyyy-MM-dd pattern, so the saved value has one fixed
    ' layout.
    SaveSetting(sRegGroup, "HRM", Me.dfHRMDateOfBirthFrom.Name, Me.dfHRMDateOfBirthFrom.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMDateOfBirthTo.Name, Me.dfHRMDateOfBirthTo.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMDateMarriedFrom.Name, Me.dfHRMDateMarriedFrom.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMDateMarriedTo.Name, Me.dfHRMDateMarriedTo.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.txtHRMPlaceBirth.Name, Me.txtHRMPlaceBirth.Text)

    Call ComboBoxSaveSetting(Me.cmbHRMPhysicalLocation)

    SaveSetting(sRegGroup, "HRM", Me.txtHRMRoom.Name, Me.txtHRMRoom.Text)
    Call ComboBoxSaveSetting(Me.cmbHRMContractLocation)

    SaveSetting(sRegGroup, "HRM", Me.txtHRMPhone.Name, Me.txtHRMPhone.Text)
    SaveSetting(sRegGroup, "HRM", "bfHRMCountry", Me.bfHRMCountryName.Text)

    SaveSetting(sRegGroup, "HRM", Me.txtHRMPostcode.Name, Me.txtHRMPostcode.Text)
    SaveSetting(sRegGroup, "HRM", "bfHRMState", Me.bfHRMStateName.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMSkills.Name, Me.txtHRMSkills.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMCity.Name, Me.txtHRMCity.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMSocialNum.Name, Me.txtHRMSocialNum.Text)

    SaveSetting(sRegGroup, "HRM", Me.dfHRMEmpStartDateFrom.Name, Me.dfHRMEmpStartDateFrom.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMEmpStartDateTo.Name, Me.dfHRMEmpStartDateTo.Text("yyyy-MM-dd"))

    SaveSetting(sRegGroup, "HRM", Me.txtHRMRating.Name, Me.txtHRMRating.Text)
    SaveSetting(sRegGroup, "HRM", Me.dfHRMInactiveDateFrom.Name, Me.dfHRMInactiveDateFrom.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMInactiveDateTo.Name, Me.dfHRMInactiveDateTo.Text("yyyy-MM-dd"))

    SaveSetting(sRegGroup, "HRM", Me.txtHRMProbation.Name, Me.txtHRMProbation.Text)
    SaveSetting(sRegGroup, "HRM", Me.dfHRMContractEndDateFrom.Name, Me.dfHRMContractEndDateFrom.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMContractEndDateTo.Name, Me.dfHRMContractEndDateTo.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMProbationEndDateFrom.Name, Me.dfHRMProbationEndDateFrom.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.dfHRMProbationEndDateTo.Name, Me.dfHRMProbationEndDateTo.Text("yyyy-MM-dd"))
    SaveSetting(sRegGroup, "HRM", Me.txtHRMFTEFrom.Name, Me.txtHRMFTEFrom.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMFTETo.Name, Me.txtHRMFTETo.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMJobTitle.Name, Me.txtHRMJobTitle.Text)

    Call ComboBoxSaveSetting(Me.cmbHRMDivisionGroup)
    Call ComboBoxSaveSetting(Me.cmbHRMJobGroup)
    SaveSetting(sRegGroup, "HRM", "bfHRMDivision", Me.bfHRMDivisionName.Text)
    Call ComboBoxSaveSetting(Me.cmbHRMJobActivity)
    SaveSetting(sRegGroup, "HRM", "bfHRMCostCenter", Me.bfHRMCostCenterName.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMFocus.Name, Me.txtHRMFocus.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMManager.Name, Me.txtHRMManager.Text)

    SaveSetting(sRegGroup, "HRM", Me.txtHRMJobLevel02From.Name, Me.txtHRMJobLevel02From.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMJobLevel02To.Name, Me.txtHRMJobLevel02To.Text)

    SaveSetting(sRegGroup, "HRM", Me.txtHRMAssistant.Name, Me.txtHRMAssistant.Text)

    SaveSetting(sRegGroup, "HRM", Me.txtHRMSecurityLevelFrom.Name, Me.txtHRMSecurityLevelFrom.Text)
    SaveSetting(sRegGroup, "HRM", Me.txtHRMSecurityLevelTo.Name, Me.txtHRMSecurityLevelTo.Text)

    SaveSetting(sRegGroup, "HRM", "bfHRMProjectName", Me.bfHRMProjectName.Description)
    SaveSetting(sRegGroup, "HRM", "bfHRMLanguageName", Me.bfHRMLanguageName.Description)
    SaveSetting(sRegGroup, "HRM", "bfHRMNationalityName", Me.bfHRMNationalityName.Description)
    SaveSetting(sRegGroup, "HRM", "bfHRMCountryName", Me.bfHRMCountryName.Description)
    SaveSetting(sRegGroup, "HRM", "bfHRMStateName", Me.bfHRMStateName.Description)
    SaveSetting(sRegGroup, "HRM", "bfHRMDivisionName", Me.bfHRMDivisionName.Description)
    SaveSetting(sRegGroup, "HRM", "bfHRMCostCenterName", Me.bfHRMCostCenterName.Description)

  End Sub

  ''' <summary>
  ''' Stores the trimmed key that GetHRMKeyByDesc returns for the displayed text, not the visible
  ''' text itself. The saved value is therefore a key, and it has to be mapped back to a description
  ''' when restored.
  ''' </summary>
  Private Sub ComboBoxSaveSetting(ByRef Ctrl As ComboBox)
    Dim sState As String = Trim(GetHRMKeyByDesc(Ctrl, Ctrl.Text))
    SaveSetting(sRegGroup, "HRM", Ctrl.Name, sState)
  End Sub

#End Region

  ''' <summary>
  ''' The assignment replaces the class style from the base class instead of adding to it, so the
  ''' result is exactly &amp;H208. In Win32, CS_NOCLOSE disables Close on the window menu, and
  ''' CS_DBLCLKS lets the window receive double-click messages.
  ''' </summary>
  Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
    Get
      Const CS_DBLCLKS As Integer = &H8
      Const CS_NOCLOSE As Integer = &H200
      Dim cp As CreateParams = MyBase.CreateParams
      cp.ClassStyle = CS_DBLCLKS Or CS_NOCLOSE
      Return cp
    End Get
  End Property

#Region "Text Fields Validation"
  ''' <summary>
  ''' FTE boxes use NumberOnly, which, unlike IntegerOnly, also accepts a single decimal point.
  ''' </summary>
  Private Sub txtHRMFTEFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHRMFTEFrom.KeyPress
    e.Handled = NumberOnly(e.KeyChar, Me.txtHRMFTEFrom)
  End Sub
  Private Sub txtHRMFTETo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHRMFTETo.KeyPress
    e.Handled = NumberOnly(e.KeyChar, Me.txtHRMFTETo)
  End Sub

#Region "Restrict Numeric Inputs Only"

  ''' <summary>
  ''' The return value goes into e.Handled, so True discards the key. Backspace always gets through.
  ''' Any other character is kept only if IsNumeric accepts it: '5' gives False and is kept, while
  ''' 'a' or '.' gives True and is dropped.
  ''' </summary>
  Private Function IntegerOnly(ByVal pstrChar As Char, ByVal oTextBox As TextBox) As Boolean

    If pstrChar = vbBack Then Return False
    Return IIf(IsNumeric(pstrChar), False, True)

  End Function

  ''' <summary>
  ''' A '.' is dropped when the text already holds one, because InStr returns a position greater
  ''' than zero. With "1.5" in the box, typing '.' gives 2, which counts as True, so the key is
  ''' discarded. For other characters except backspace, only digits are kept. A first '.' and
  ''' backspace fall through without an explicit Return, so the function returns its default of
  ''' False and accepts them.
  ''' </summary>
  Private Function NumberOnly(ByVal pstrChar As Char, ByVal oTextBox As TextBox) As Boolean

    If System.Convert.ToString(pstrChar) = "." And _
          InStr(oTextBox.Text, ".") Then Return True
    If System.Convert.ToString(pstrChar) <> "." And _
        pstrChar <> vbBack Then Return IIf(IsNumeric(pstrChar), False, True)

  End Function

  ''' <summary>
  ''' Works like NumberOnly, but ':' and backspace fall through to the default False and are
  ''' accepted, and any other non-numeric character is dropped.
  ''' </summary>
  Private Function DateOnly(ByVal pstrChar As Char, ByVal oTextBox As TextBox) As Boolean

    If System.Convert.ToString(pstrChar) <> ":" And _
        pstrChar <> vbBack Then Return IIf(IsNumeric(pstrChar), False, True)

  End Function

#End Region

#Region "Restrict Numeric Inputs and Values"

  ''' <summary>
  ''' Keystroke filtering does not catch pasted text or a lone ".", so on leaving the box any
  ''' non-empty, non-numeric value is reset. From falls back to "0" and To falls back to "1". For
  ''' example, "." becomes "0". An empty box is left empty.
  ''' </summary>
  Private Sub txtHRMFTEFrom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHRMFTEFrom.LostFocus
    If Len(txtHRMFTEFrom.Text) > 0 And Not (IsNumeric(txtHRMFTEFrom.Text)) Then txtHRMFTEFrom.Text = "0"
  End Sub
  Private Sub txtHRMFTETo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHRMFTETo.LostFocus
    If Len(txtHRMFTETo.Text) > 0 And Not (IsNumeric(txtHRMFTETo.Text)) Then txtHRMFTETo.Text = "1"
  End Sub

  ''' <summary>
  ''' Job level and security level boxes accept only digits and backspace, with no decimal point.
  ''' </summary>
  Private Sub txtHRMJobLevel02From_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHRMJobLevel02From.KeyPress
    e.Handled = IntegerOnly(e.KeyChar, Me.txtHRMJobLevel02From)
  End Sub
  Private Sub txtHRMJobLevel02To_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHRMJobLevel02To.KeyPress
    e.Handled = IntegerOnly(e.KeyChar, Me.txtHRMJobLevel02To)
  End Sub

  Private Sub txtHRMSecurityLevelFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHRMSecurityLevelFrom.KeyPress
    e.Handled = IntegerOnly(e.KeyChar, Me.txtHRMSecurityLevelFrom)
  End Sub

  Private Sub txtHRMSecurityLevelTo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHRMSecurityLevelTo.KeyPress
    e.Handled = IntegerOnly(e.KeyChar, Me.txtHRMSecurityLevelTo)
  End Sub

#End Region
#End Region

#Region "Download Button"

  ''' <summary>
  ''' With On Error GoTo, both a normal run and a failure end at LineError. The normal path simply
  ''' falls through into it, so the reset of buttons, cursor and status always happens. The form has
  ''' no other way out except the two early Exit Subs.
  ''' </summary>
  Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

    'There's also a 'CRM Search In SRe' tab > refer to ShowHRMTemplate 

    On Error GoTo LineError
    Me.btnDownload.Enabled = False
    Me.btnColumns.Enabled = False
    bDownloading = True
    bCancelled = False
    Me.SslStatus.Text = ""
    Me.Refresh()
    ' In template mode a template must be chosen. If none is, the buttons and flag are restored
    ' here before the early exit, because that exit skips the LineError cleanup.
    If (ShowCRMTemplate = True Or ShowHRMTemplate = True) AndAlso bfTemplate.Text = "" Then
      MessageBox.Show(TermManager.GetString("09844", "Template") & ": " & _
                      TermManager.GetString("08872", "None"), _
                        TermManager.GetString("09844", "Template"), _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
      Me.btnDownload.Enabled = True
      If Me.btnColumns.Visible Then Me.btnColumns.Enabled = True
      bDownloading = False
      Me.Cursor = System.Windows.Forms.Cursors.Default
      Exit Sub
    End If
    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
    ' DoEvents lets the wait cursor and cleared status paint before the work starts.
    System.Windows.Forms.Application.DoEvents()
    btnCancel.Focus()

    ' Without a domain the form shows a warning and closes itself. It does not return OK with a
    ' URL.
    If Len(_domainName) = 0 Then
      MsgBox(TermManager.GetString("20006", "Invalid") & " " & _
              TermManager.GetString("00325", "Web site") & ".", _
              MsgBoxStyle.Exclamation)
      bDownloading = False
      Me.Close()
      Exit Sub
    End If

    ' Both base URLs are built, but only one is used. The parameters come from the first flag that
    ' is set, in this order: ShowCRM, ShowHRM, ShowHRMTemplate. If none of them is set, the form
    ' falls back to CRM template mode and sets ShowCRMTemplate as a side effect, which the branch
    ' below depends on. Both template modes add "&Template=" followed by the chosen template text.
    Dim sXMLCRMURL As String = BuildCRMURL()
    'Add From CRM Functionality to the HRM 
    Dim sXMLHRMURL As String = BuildHRMURL()
    If ShowCRM Then
      sCRMURLParam = BuildCRMURLParam()
    ElseIf ShowHRM Then
      sHRMURLParam = BuildHRMURLParam()
    ElseIf ShowHRMTemplate Then
      sHRMURLParam = BuildHRMURLParam()
      sHRMURLParam = sHRMURLParam & "&Template=" & bfTemplate.Text
    Else
      ShowCRMTemplate = True
      sCRMURLParam = BuildCRMURLParam()
      sCRMURLParam = sCRMURLParam & "&Template=" & bfTemplate.Text
    End If

    Me.SslStatus.Text = "Setting up the data file"
    Me.Refresh()

    On Error GoTo LineError

    ' Because of the Else above, one of these two branches always runs.
    If ShowCRM Or ShowCRMTemplate Then
      sXMLURL = sXMLCRMURL
      sXMLURLParam = sCRMURLParam
    ElseIf ShowHRM Or ShowHRMTemplate Then
      sXMLURL = sXMLHRMURL
      sXMLURLParam = sHRMURLParam
    End If

    ' _basicUrl keeps the URL without a query string. The full URL is base + "?" + parameters +
    ' _xmlRequest, and _xmlRequest is added with no separator of its own. For example, base "b",
    ' parameters "p=1" and request "&r" give "b?p=1&r".
    _basicUrl = sXMLURL
    sXMLURL = sXMLURL + "?"
    sXMLURL += sXMLURLParam
    sXMLURL += Me._xmlRequest
    Me.SslStatus.Text = TermManager.GetString("32572", "Download") & _
                        ": " & TermManager.GetString("34430", "Calvetro Synergy Enterprise") & " " & _
                        TermManager.GetString("08515", "Data")
    Me.Refresh()
    _completeUrl = sXMLURL
    ' When the form is shown with ShowDialog, setting DialogResult closes it, and the caller can
    ' then read _completeUrl.
    Me.DialogResult = Windows.Forms.DialogResult.OK

LineError:

    Me.btnDownload.Enabled = True
    Me.Cursor = System.Windows.Forms.Cursors.Default
    System.Windows.Forms.Application.DoEvents()
    Me.SslStatus.Text = ""
    Me.Refresh()

    ' Err.Number is zero on the normal path. After an error, the status strip shows the error
    ' number and description in place of the message that was just cleared.
    If Err.Number <> 0 Then
      Me.SslStatus.Text = Err.Number & " " & Err.Description
      Me.Refresh()
    End If
    bDownloading = False
  End Sub

#End Region

#Region "Columns Button"

  Private Sub btnColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumns.Click
  End Sub

#End Region

#Region "Cancel Button"

  ''' <summary>
  ''' bCancelled is raised only while a download is running. Setting DialogResult to Cancel closes
  ''' the form either way when it is shown modally.
  ''' </summary>
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    If bDownloading = True Then
      bCancelled = True
    End If
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

#End Region

End Class
