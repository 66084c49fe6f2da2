' Restores the HRM filter controls of the mail-merge search form from saved settings, sizes the
' form around the template panel, and fills in translated captions for the CRM, template and HRM
' controls. Text boxes, check boxes and date fields are read directly by key from the "HRM"
' section of the sRegGroup settings. Combo boxes go through a chain instead: ComboBoxGetSetting
' reads a stored key under the control's own name, GetHRMDescByKey looks that key up in the
' dictionary chosen by GetHRMDictionaryByCtrlName, and the resulting description is matched
' against the combo's item text. For a combo to come back selected, its items and its lookup
' dictionary must already be filled when GetHRMSettings runs.
Partial Class MailMergeSearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each read passes a default, so a key that was never saved yields an empty text, an unchecked
    ''' box, a cleared date or an unchanged combo. The key strings must match the ones the saving
    ''' side writes. Several keys differ from the control names, such as "bfHRMProject" for
    ''' bfHRMProjectName and "txt…" keys for "df…" date fields, so renaming a control must not
    ''' change its key.
    ''' </summary>
    Private Sub GetHRMSettings()
        bfHRMID.Text = GetSetting(sRegGroup, "HRM", "bfHRMID", "")
        ' The combo is restored from its stored code, not its text, and the lookup uses the
        ' control's Name as the settings key.
        Me.ComboBoxGetSetting(Me.cmbHRMEmpOperator)

        ' GetSetting returns a string, and the default False becomes "False". The assignment then
        ' converts that text back to Boolean, so the stored value must be text that converts to
        ' Boolean, such as "True", "False" or a number.
        chkHRMType_E.Checked = GetSetting(sRegGroup, "HRM", "chkHRMType_E", False)
        chkHRMType_C.Checked = GetSetting(sRegGroup, "HRM", "chkHRMType_C", False)
        chkHRMType_S.Checked = GetSetting(sRegGroup, "HRM", "chkHRMType_S", False)
        chkHRMType_T.Checked = GetSetting(sRegGroup, "HRM", "chkHRMType_T", False)
        chkHRMType_A.Checked = GetSetting(sRegGroup, "HRM", "chkHRMType_A", False)
        chkHRMType_V.Checked = GetSetting(sRegGroup, "HRM", "chkHRMType_V", False)

        chkHRMStatus_A.Checked = GetSetting(sRegGroup, "HRM", "chkHRMStatus_A", False)
        chkHRMStatus_H.Checked = GetSetting(sRegGroup, "HRM", "chkHRMStatus_H", False)
        chkHRMStatus_I.Checked = GetSetting(sRegGroup, "HRM", "chkHRMStatus_I", False)
        chkHRMStatus_F.Checked = GetSetting(sRegGroup, "HRM", "chkHRMStatus_F", False)
        chkHRMStatus_R.Checked = GetSetting(sRegGroup, "HRM", "chkHRMStatus_R", False)
        chkHRMStatus_T.Checked = GetSetting(sRegGroup, "HRM", "chkHRMStatus_T", False)
        txtHRMName.Text = GetSetting(sRegGroup, "HRM", "txtHRMName", "")
        Me.ComboBoxGetSetting(Me.cmbHRMNameSearchMode)
        bfHRMProjectName.Text = GetSetting(sRegGroup, "HRM", "bfHRMProject", "")
        Me.ComboBoxGetSetting(Me.cmbHRMIsBlocked)
        bfHRMLanguageName.Text = GetSetting(sRegGroup, "HRM", "bfHRMLanguage", "")
        bfHRMNationalityName.Text = GetSetting(sRegGroup, "HRM", "bfHRMNationality", "")
        Me.ComboBoxGetSetting(Me.cmbHRMGender)
        Me.ComboBoxGetSetting(Me.cmbHRMRole)
        chkHRMManagerEmpty.Checked = GetSetting(sRegGroup, "HRM", "chkHRMManagerEmpty", False)
        Me.ComboBoxGetSetting(Me.cmbHRMAvailability)
        Me.ComboBoxGetSetting(Me.cmbHRMMarital)
        ' dtTemp is reused for every date below. TryParse overwrites it on each call, so no
        ' earlier date leaks into a later field.
        Dim dtTemp As Date
        ' Dates are saved as text and parsed with the current culture's rules. An empty or
        ' unparsable value takes the Else branch, which sets the field to Nothing rather than
        ' leaving whatever it showed before.
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMDateOfBirthFrom", ""), dtTemp) = True Then
            dfHRMDateOfBirthFrom.Value = dtTemp
        Else
            dfHRMDateOfBirthFrom.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMDateOfBirthTo", ""), dtTemp) = True Then
            dfHRMDateOfBirthTo.Value = dtTemp
        Else
            dfHRMDateOfBirthTo.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMDateMarriedFrom", ""), dtTemp) = True Then
            dfHRMDateMarriedFrom.Value = dtTemp
        Else
            dfHRMDateMarriedFrom.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMDateMarriedTo", ""), dtTemp) = True Then
            dfHRMDateMarriedTo.Value = dtTemp
        Else
            dfHRMDateMarriedTo.Value = Nothing
        End If
        txtHRMPlaceBirth.Text = GetSetting(sRegGroup, "HRM", "txtHRMPlaceBirth", "")
        Me.ComboBoxGetSetting(Me.cmbHRMPhysicalLocation)
        txtHRMRoom.Text = GetSetting(sRegGroup, "HRM", "txtHRMRoom", "")
        Me.ComboBoxGetSetting(Me.cmbHRMContractLocation)
        txtHRMPhone.Text = GetSetting(sRegGroup, "HRM", "txtHRMPhone", "")
        bfHRMCountryName.Text = GetSetting(sRegGroup, "HRM", "bfHRMCountry", "")
        txtHRMPostcode.Text = GetSetting(sRegGroup, "HRM", "txtHRMPostcode", "")
        bfHRMStateName.Text = GetSetting(sRegGroup, "HRM", "bfHRMState", "")
        txtHRMSkills.Text = GetSetting(sRegGroup, "HRM", "txtHRMSkills", "")
        txtHRMCity.Text = GetSetting(sRegGroup, "HRM", "txtHRMCity", "")
        txtHRMSocialNum.Text = GetSetting(sRegGroup, "HRM", "txtHRMSocialNum", "")
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMEmpStartDateFrom", ""), dtTemp) = True Then
            dfHRMEmpStartDateFrom.Value = dtTemp
        Else
            dfHRMEmpStartDateFrom.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMEmpStartDateTo", ""), dtTemp) = True Then
            dfHRMEmpStartDateTo.Value = dtTemp
        Else
            dfHRMEmpStartDateTo.Value = Nothing
        End If
        txtHRMRating.Text = GetSetting(sRegGroup, "HRM", "txtHRMRating", "")
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMInactiveDateFrom", ""), dtTemp) = True Then
            dfHRMInactiveDateFrom.Value = dtTemp
        Else
            dfHRMInactiveDateFrom.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMInactiveDateTo", ""), dtTemp) = True Then
            dfHRMInactiveDateTo.Value = dtTemp
        Else
            dfHRMInactiveDateTo.Value = Nothing
        End If
        txtHRMProbation.Text = GetSetting(sRegGroup, "HRM", "txtHRMProbation", "")
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMContractEndDateFrom", ""), dtTemp) = True Then
            dfHRMContractEndDateFrom.Value = dtTemp
        Else
            dfHRMContractEndDateFrom.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMContractEndDateTo", ""), dtTemp) = True Then
            dfHRMContractEndDateTo.Value = dtTemp
        Else
            dfHRMContractEndDateTo.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMProbationEndDateFrom", ""), dtTemp) = True Then
            dfHRMProbationEndDateFrom.Value = dtTemp
        Else
            dfHRMProbationEndDateFrom.Value = Nothing
        End If
        If Date.TryParse(GetSetting(sRegGroup, "HRM", "txtHRMProbationEndDateTo", ""), dtTemp) = True Then
            dfHRMProbationEndDateTo.Value = dtTemp
        Else
            dfHRMProbationEndDateTo.Value = Nothing
        End If
        txtHRMFTEFrom.Text = GetSetting(sRegGroup, "HRM", "txtHRMFTEFrom", "")
        txtHRMFTETo.Text = GetSetting(sRegGroup, "HRM", "txtHRMFTETo", "")
        txtHRMJobTitle.Text = GetSetting(sRegGroup, "HRM", "txtHRMJobTitle", "")
        Me.ComboBoxGetSetting(Me.cmbHRMDivisionGroup)
        Me.ComboBoxGetSetting(Me.cmbHRMJobGroup)
        bfHRMDivisionName.Text = GetSetting(sRegGroup, "HRM", "bfHRMDivision", "")
        Me.ComboBoxGetSetting(Me.cmbHRMJobActivity)
        bfHRMCostCenterName.Text = GetSetting(sRegGroup, "HRM", "bfHRMCostCenter", "")
        txtHRMFocus.Text = GetSetting(sRegGroup, "HRM", "txtHRMFocus", "")
        txtHRMManager.Text = GetSetting(sRegGroup, "HRM", "txtHRMManager", "")
        txtHRMJobLevel02From.Text = GetSetting(sRegGroup, "HRM", "txtHRMJobLevel02From", "")
        txtHRMJobLevel02To.Text = GetSetting(sRegGroup, "HRM", "txtHRMJobLevel02To", "")
        txtHRMAssistant.Text = GetSetting(sRegGroup, "HRM", "txtHRMAssistant", "")
        txtHRMSecurityLevelFrom.Text = GetSetting(sRegGroup, "HRM", "txtHRMSecurityLevelFrom", "")
        txtHRMSecurityLevelTo.Text = GetSetting(sRegGroup, "HRM", "txtHRMSecurityLevelTo", "")
        ' Each lookup field keeps two saved values: the Text restored above under the shorter key,
        ' and its Description restored here under a key ending in "Name". Both must be written by
        ' the saving side for the field to reappear complete.
        bfHRMProjectName.Description = GetSetting(sRegGroup, "HRM", "bfHRMProjectName", "")
        bfHRMLanguageName.Description = GetSetting(sRegGroup, "HRM", "bfHRMLanguageName", "")
        bfHRMNationalityName.Description = GetSetting(sRegGroup, "HRM", "bfHRMNationalityName", "")
        bfHRMCountryName.Description = GetSetting(sRegGroup, "HRM", "bfHRMCountryName", "")
        bfHRMStateName.Description = GetSetting(sRegGroup, "HRM", "bfHRMStateName", "")
        bfHRMDivisionName.Description = GetSetting(sRegGroup, "HRM", "bfHRMDivisionName", "")
        bfHRMCostCenterName.Description = GetSetting(sRegGroup, "HRM", "bfHRMCostCenterName", "")
    End Sub

    ''' <summary>
    ''' The size changes only when a CRM or HRM template is shown. The buttons are re-aligned in
    ''' every case.
    ''' </summary>
    Private Sub ResizeForm()
        If Me.ShowCRMTemplate = True Or Me.ShowHRMTemplate = True Then
            ' The tab control is made just tall enough to reach the bottom of the template panel
            ' plus a 40-pixel margin. For example, tcMerge.Top = 10, pnlTemplate.Top = 30 and
            ' pnlTemplate.Height = 200 give 10 − 30 + 200 + 40 = 220.
            tcMerge.Height = tcMerge.Top - pnlTemplate.Top + pnlTemplate.Height + 40
            ' The order matters: the bottom panel goes 20 pixels below the tab control's new
            ' height, and the form height is then built from both. Moving this line after the next
            ' one would size the form from the old layout.
            pnlBottom.Top = tcMerge.Top + tcMerge.Height + 20
            Me.Height = tcMerge.Top + tcMerge.Height + pnlBottom.Height + 55

            ' The width follows the same pattern with a 20-pixel margin. For example, tcMerge.Left
            ' = 5, pnlTemplate.Left = 15 and pnlTemplate.Width = 400 give 5 − 15 + 400 + 20 = 410.
            ' The bottom panel then takes that width, and the form is 20 pixels wider.
            tcMerge.Width = tcMerge.Left - pnlTemplate.Left + pnlTemplate.Width + 20
            pnlBottom.Width = tcMerge.Width
            Me.Width = tcMerge.Width + 20
        End If
        ' Cancel is pinned to the bottom panel's right edge, and Merge (btnDownload) sits directly
        ' to its left with no gap. Cancel must be placed first, because Merge's position is
        ' computed from it.
        btnCancel.Left = pnlBottom.Width - btnCancel.Width
        btnDownload.Left = btnCancel.Left - btnDownload.Width
    End Sub

    Private Sub SetCaptions()
        ' Every caption comes from OfficeCore.Term.String with a numbered term and English text
        ' passed alongside. The window title joins two terms with no separator between them.
        Me.Text = OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise") & OfficeCore.Term.String(7353, "Merge")
        btnDownload.Text = OfficeCore.Term.String(7353, "Merge")
        btnCancel.Text = OfficeCore.Term.String(1021, "Cancel")
        ' The ellipsis is appended outside the term, so translations of "Columns" do not need to
        ' include it.
        btnColumns.Text = OfficeCore.Term.String(20624, "Columns") & "..."

        lblHRMProjectName.Text = OfficeCore.Term.String(8657, "Project")
        lblHRMDivisionName.Text = OfficeCore.Term.String(64, "Division")

        bfCRMID.Caption = OfficeCore.Term.String(4138, "Code")
        gbType.Text = OfficeCore.Term.String(3801, "Type")
        gbStatus.Text = OfficeCore.Term.String(4332, "Status")
        gbAccount.Text = OfficeCore.Term.String(8, "Account")
        gbAddress.Text = OfficeCore.Term.String(6817, "Address")
        gbMarketing.Text = OfficeCore.Term.String(6436, "Marketing")
        gbContact.Text = OfficeCore.Term.String(19654, "Contact")

        chkType_Ass.Text = OfficeCore.Term.String(24820, "Associate")
        chkType_Pros.Text = OfficeCore.Term.String(24822, "Prospect")
        chkType_Cust.Text = OfficeCore.Term.String(14006, "Customer")
        chkType_Sup.Text = OfficeCore.Term.String(5098, "Supplier")
        chkType_Div.Text = OfficeCore.Term.String(64, "Division")
        chkType_Resl.Text = OfficeCore.Term.String(24870, "Reseller")
        chkType_Bank.Text = OfficeCore.Term.String(8371, "Bank")
        chkType_NV.Text = OfficeCore.Term.String(29, "Not Validated")
        chkType_Lead.Text = OfficeCore.Term.String(25454, "Lead")
        chkType_Suspect.Text = OfficeCore.Term.String(15235, "Suspect")

        chkStat_Act.Text = OfficeCore.Term.String(2212, "Active")
        chkStat_Bloc.Text = OfficeCore.Term.String(1267, "Blocked")
        chkStat_Ina.Text = OfficeCore.Term.String(29544, "Inactive")
        chkStat_NV.Text = OfficeCore.Term.String(29, "Not Validated")
        chkStat_Pass.Text = OfficeCore.Term.String(38, "Passive")
        chkStat_Pil.Text = OfficeCore.Term.String(41, "Pilot")
        chkStat_Ref.Text = OfficeCore.Term.String(20344, "Reference")

        lblName.Text = OfficeCore.Term.String(206, "Name")
        lblNameSearch.Text = OfficeCore.Term.String(206, "Name") & ": " & OfficeCore.Term.String(8788, "Search")
        bfAcctManager.Caption = OfficeCore.Term.String(29906, "Manager")
        lblReseller.Text = OfficeCore.Term.String(24870, "Reseller")

        lblZip.Text = OfficeCore.Term.String(1664, "Zip code")
        lblCity.Text = OfficeCore.Term.String(10869, "City")
        bfCountry.Caption = OfficeCore.Term.String(2356, "Country")
        bfState.Caption = OfficeCore.Term.String(23733, "State")

        lblRating.Text = OfficeCore.Term.String(263, "Rating")
        lblSize.Text = OfficeCore.Term.String(5810, "Size")
        lblSource.Text = OfficeCore.Term.String(5809, "Source")
        bfSector.Caption = OfficeCore.Term.String(370, "Sector")
        bfSubsector.Caption = OfficeCore.Term.String(254, "Subsector")
        bfClassification.Caption = OfficeCore.Term.String(440, "Classification")

        lblLastName.Text = OfficeCore.Term.String(207, "Last name")
        lblJobTitle.Text = OfficeCore.Term.String(29537, "Job title")
        bfLanguage.Caption = OfficeCore.Term.String(1675, "Language")

        bfTemplate.Caption = OfficeCore.Term.String(9844, "Template")
        ' The contact checkbox caption is assembled from three separate terms plus literal
        ' punctuation, giving text like "Include: Contacts (All)".
        chkIncludeContact.Text = OfficeCore.Term.String(31397, "Include") & ": " & OfficeCore.Term.String(291, "Contacts") & " (" & OfficeCore.Term.String(5614, "All") & ")"

        ' The captions from here down cover the tab pages and the HRM filter controls. Some labels
        ' that appear in both CRM and HRM use different term numbers, for example Inactive and
        ' City, so changing one caption does not change the other.
        Me.tpCRM.Text = OfficeCore.Term.String(1, "CRM")
        Me.tpTemplate.Text = OfficeCore.Term.String(6317, "Templates")
        Me.tpHRM.Text = OfficeCore.Term.String(32656, "HRM")
        Me.lblHRMEmpOperator.Text = OfficeCore.Term.String(5886, "Operator")
        Me.gbHRMType.Text = OfficeCore.Term.String(3801, "Type")
        Me.gbHRMStatus.Text = OfficeCore.Term.String(4332, "Status")
        Me.gbHRMGeneral.Text = OfficeCore.Term.String(8606, "General")
        Me.gbHRMOffice.Text = OfficeCore.Term.String(24121, "Office")
        Me.gbHRMPersonal.Text = OfficeCore.Term.String(30004, "Personal")
        Me.gbHRMEmployment.Text = OfficeCore.Term.String(10424, "Employment")
        Me.gbHRMOrganization.Text = OfficeCore.Term.String(10457, "Organization")
        Me.chkHRMType_E.Text = OfficeCore.Term.String(9551, "Employee")
        Me.chkHRMType_C.Text = OfficeCore.Term.String(24081, "Contractor")
        Me.chkHRMType_S.Text = OfficeCore.Term.String(29493, "Student")
        Me.chkHRMType_T.Text = OfficeCore.Term.String(29542, "Temporary")
        Me.chkHRMType_A.Text = OfficeCore.Term.String(35, "Applicant")
        Me.chkHRMType_V.Text = OfficeCore.Term.String(8148, "Vacancy")
        Me.chkHRMStatus_A.Text = OfficeCore.Term.String(2212, "Active")
        Me.chkHRMStatus_H.Text = OfficeCore.Term.String(29541, "Hired")
        Me.chkHRMStatus_I.Text = OfficeCore.Term.String(18580, "Inactive")
        Me.chkHRMStatus_F.Text = OfficeCore.Term.String(1141, "Fulfilled")
        Me.chkHRMStatus_R.Text = OfficeCore.Term.String(16265, "Rejected")
        Me.chkHRMStatus_T.Text = OfficeCore.Term.String(47, "Future")
        Me.lblHRMName.Text = OfficeCore.Term.String(206, "Name")
        Me.lblHRMProjectName.Text = OfficeCore.Term.String(8657, "Project")
        Me.lblHRMLanguageName.Text = OfficeCore.Term.String(1675, "Language")
        Me.lblHRMGender.Text = OfficeCore.Term.String(30718, "Gender")
        ' The caption combines two terms, such as "Manager: Empty", to describe the
        ' chkHRMManagerEmpty filter.
        Me.lblHRMManagerEmpty.Text = OfficeCore.Term.String(29906, "Manager") & ": " & OfficeCore.Term.String(17392, "Empty")
        Me.lblHRMMarital.Text = OfficeCore.Term.String(13288, "Marital status")
        Me.lblHRMDateMarried.Text = OfficeCore.Term.String(31250, "Date married")
        Me.lblHRMNameSearch.Text = OfficeCore.Term.String(206, "Name") & ": " & OfficeCore.Term.String(8788, "Search")
        Me.lblHRMBlocked.Text = OfficeCore.Term.String(1267, "Blocked")
        Me.lblHRMNationalityName.Text = OfficeCore.Term.String(29282, "Nationality")
        Me.lblHRMRole.Text = OfficeCore.Term.String(27454, "Role")
        Me.lblHRMAvailability.Text = OfficeCore.Term.String(30166, "Availability")
        Me.lblHRMDateOfBirth.Text = OfficeCore.Term.String(3026, "Date of birth")
        Me.lblHRMPlaceBirth.Text = OfficeCore.Term.String(23695, "Place of birth")
        Me.lblHRMPLocation.Text = OfficeCore.Term.String(13249, "Physical location")
        Me.lblHRMCLocation.Text = OfficeCore.Term.String(13235, "Contractual location")
        Me.lblHRMRoom.Text = OfficeCore.Term.String(14561, "Room")
        ' One label covers phone, fax and extension, because txtHRMPhone is a single search field
        ' for all three.
        Me.lblHRMPhone.Text = OfficeCore.Term.String(31218, "Phone") & "/" & OfficeCore.Term.String(5793, "Fax") & "/" & OfficeCore.Term.String(3025, "Extension")
        Me.lblHRMCountryName.Text = OfficeCore.Term.String(2356, "Country")
        Me.lblHRMStateName.Text = OfficeCore.Term.String(23733, "State")
        Me.lblHRMCity.Text = OfficeCore.Term.String(1889, "City")
        Me.lblHRMPostcode.Text = OfficeCore.Term.String(1664, "Postcode")
        Me.lblHRMSkills.Text = OfficeCore.Term.String(29984, "Skills")
        Me.lblHRMSocialNum.Text = OfficeCore.Term.String(7655, "Social security number")
        Me.lblHRMEmpStartDate.Text = OfficeCore.Term.String(3392, "Start date")
        Me.lblHRMInactiveDate.Text = OfficeCore.Term.String(18580, "Inactive")
        Me.lblHRMContractEndDate.Text = OfficeCore.Term.String(30514, "Contract end date")
        Me.lblHRMFTE.Text = OfficeCore.Term.String(30024, "FTE")
        Me.lblHRMRating.Text = OfficeCore.Term.String(263, "Rating")
        Me.lblHRMProPeriod.Text = OfficeCore.Term.String(29491, "Probation period")
        Me.lblHRMProbationEndDate.Text = OfficeCore.Term.String(29516, "Probation end date")
        Me.lblHRMJobTitle.Text = OfficeCore.Term.String(29537, "Job title")
        Me.lblHRMJobGroup.Text = OfficeCore.Term.String(29538, "Job group")
        Me.lblHRMJobActivity.Text = OfficeCore.Term.String(352, "Job activity")
        Me.lblHRMFocus.Text = OfficeCore.Term.String(210, "Focus")
        Me.lblHRMJobLevel02.Text = OfficeCore.Term.String(23643, "Job level")
        Me.lblHRMDivisionGroup.Text = OfficeCore.Term.String(656, "Group")
        Me.lblHRMDivisionName.Text = OfficeCore.Term.String(64, "Division")
        Me.lblHRMCostCenterName.Text = OfficeCore.Term.String(8494, "Cost center")
        Me.lblHRMManager.Text = OfficeCore.Term.String(29906, "Manager")
        Me.lblHRMAssistant.Text = OfficeCore.Term.String(54, "Assistant")
        Me.lblHRMSecurityLevel.Text = OfficeCore.Term.String(209, "Security level")
    End Sub

    ''' <summary>
    ''' The control's Name serves two purposes: it is the settings key, and it selects the lookup
    ''' dictionary. Renaming a combo therefore loses its saved selection and its lookup unless both
    ''' places are updated.
    ''' </summary>
    Private Sub ComboBoxGetSetting(ByRef Ctrl As System.Windows.Forms.ComboBox)
        ' The stored value is a code. It is translated to the display description that appears in
        ' the combo's items, and both sides are trimmed before comparison.
        Dim strKey As String = Trim(Me.GetHRMDescByKey(Ctrl, GetSetting(sRegGroup, "HRM", Ctrl.Name, "")))

        Dim strItem As String
        ' The search is linear and stops at the first item whose trimmed text equals the
        ' description. For example, a stored code "K1" that maps to "Desc1" selects an item whose
        ' text is " Desc1 ". If nothing matches, SelectedIndex is left as it was.
        For i As Integer = 0 To Ctrl.Items.Count - 1
            ' Items are Objects and are converted to strings here, so each item must convert to
            ' text.
            strItem = Trim(Ctrl.Items(i))
            ' The match requires both the string comparison and equal lengths to hold.
            If strItem = strKey And Len(strItem) = Len(strKey) Then
                Ctrl.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the trimmed description for a trimmed code. The result is "" when the control has no
    ''' mapped dictionary, when that dictionary is Nothing, or when no key matches. An empty result
    ''' can still select an item whose text trims to "".
    ''' </summary>
    Private Function GetHRMDescByKey(ByRef Ctrl As System.Windows.Forms.ComboBox, ByVal strKey As String) As String
        strKey = Trim(strKey)

        Dim dicTemp As Dictionary(Of String, Object)
        dicTemp = GetHRMDictionaryByCtrlName(Ctrl.Name)

        Dim strResult As String = ""

        If dicTemp IsNot Nothing Then
            Dim iCount As Long
            Dim strTemp As String
            Dim valuesColl As Dictionary(Of String, Object).ValueCollection
            Dim keysColl As Dictionary(Of String, Object).KeyCollection
            ' Keys and values are read from the same dictionary without changing it in between, so
            ' they enumerate in the same order. The value at position iCount therefore belongs to
            ' the key at position iCount.
            valuesColl = dicTemp.Values
            keysColl = dicTemp.Keys
            ' Keys are compared after trimming, so a stored code with surrounding spaces still
            ' finds its entry. The first match wins.
            For iCount = 0 To keysColl.Count - 1
                strTemp = Trim(keysColl(iCount))
                If strKey = strTemp And Len(strKey) = Len(strTemp) Then
                    ' Values are Objects and are converted to text before trimming, so every
                    ' dictionary value must convert to a string.
                    strResult = Trim(valuesColl(iCount))
                    Exit For
                End If
            Next
        End If

        Return strResult
    End Function

    ''' <summary>
    ''' Maps a combo's Name to its lookup dictionary of code-to-description pairs. Physical and
    ''' contractual location share m_dicLocation, so both combos resolve codes the same way.
    ''' </summary>
    Private Function GetHRMDictionaryByCtrlName(ByVal strCtrlName As String) As Dictionary(Of String, Object)
        Select Case strCtrlName
            Case "cmbHRMEmpOperator"
                Return m_dicEmpOperator
            Case "cmbHRMNameSearchMode"
                Return m_dicNameSearchMode
            Case "cmbHRMIsBlocked"
                Return m_dicIsBlocked
            Case "cmbHRMGender"
                Return m_dicGender
            Case "cmbHRMRole"
                Return m_dicRole
            Case "cmbHRMAvailability"
                Return m_dicAvailability
            Case "cmbHRMMarital"
                Return m_dicMarital
            Case "cmbHRMPhysicalLocation", "cmbHRMContractLocation"
                Return m_dicLocation
            Case "cmbHRMJobGroup"
                Return m_dicJG
            Case "cmbHRMJobActivity"
                Return m_dicJA
            Case "cmbHRMDivisionGroup"
                Return m_dicDG
            ' Any name not listed, including a renamed combo, returns Nothing. GetHRMDescByKey
            ' then yields "" and the combo's saved selection is not restored.
            Case Else
                Return Nothing
        End Select
    End Function

End Class
