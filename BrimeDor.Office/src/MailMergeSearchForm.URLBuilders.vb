' Builds the CRM and HRM search page URLs and the CRM query string from the form's filter
' controls, and keeps the HRM status check boxes consistent with the chosen resource types and the
' user's role. BuildCRMURL and BuildHRMURL join _domainName with a fixed page path.
' BuildCRMURLParam reads the CRM filter controls and turns each non-empty one into a URL-encoded
' name=value pair. InitializeHRMSearch runs ResourceTypeClick once per HRM type check box. For
' users outside UserRole.HR, HRAssistant and GeneralManager, it then clears and locks the
' restricted HRM filters. ResourceTypeClick enables, disables and unchecks chkHRMStatus_F, _R and
' _T from the current mix of chkHRMType boxes, so the outcome depends on all six type boxes, not
' only the clicked one.
Partial Public Class MailMergeSearchForm
    Inherits System.Windows.Forms.Form

#Region "Member variables"

#End Region


#Region "HRM URL Builder Functions"

    ''' <summary>
    ''' Brings the HRM filter panel into a consistent starting state. The six ResourceTypeClick
    ''' calls replay the type rules for whatever type boxes are already checked. They change nothing
    ''' for users outside the three roles, because ResourceTypeClick returns at once for them. For
    ''' those users, the block below instead blanks and disables every restricted field.
    ''' </summary>
    Private Sub InitializeHRMSearch()

        ' Order matters, since each call may re-enable or disable status boxes set by an earlier
        ' one. The V call runs last, and its branch reads A, E, C, S and T as well as V, so it
        ' decides the final enabled state of chkHRMStatus_R and _F.
        ResourceTypeClick(chkHRMType_E)
        ResourceTypeClick(chkHRMType_C)
        ResourceTypeClick(chkHRMType_S)
        ResourceTypeClick(chkHRMType_T)
        ResourceTypeClick(chkHRMType_A)
        ResourceTypeClick(chkHRMType_V)

        ' Each restricted field is emptied as well as disabled, so its value is blank rather than
        ' only greyed out.
        If Not (OfficeCore.Resource.IsUserInRole(Common.UserRole.HR) Or OfficeCore.Resource.IsUserInRole(Common.UserRole.HRAssistant) Or OfficeCore.Resource.IsUserInRole(Common.UserRole.GeneralManager)) Then
            chkHRMStatus_A.Checked = False
            chkHRMStatus_A.Enabled = False

            chkHRMStatus_H.Checked = False
            chkHRMStatus_H.Enabled = False

            chkHRMStatus_I.Checked = False
            chkHRMStatus_I.Enabled = False

            chkHRMStatus_F.Checked = False
            chkHRMStatus_F.Enabled = False

            chkHRMStatus_R.Checked = False
            chkHRMStatus_R.Enabled = False

            chkHRMStatus_T.Checked = False
            chkHRMStatus_T.Enabled = False

            ' SelectedIndex = 0 on a ComboBox with no items throws ArgumentOutOfRangeException, so
            ' the reset is guarded and an empty box is only disabled.
            If (cmbHRMIsBlocked.Items.Count > 0) Then
                cmbHRMIsBlocked.SelectedIndex = 0
            End If
            cmbHRMIsBlocked.Enabled = False

            chkHRMManagerEmpty.Checked = False
            chkHRMManagerEmpty.Enabled = False

            If (cmbHRMMarital.Items.Count > 0) Then
                cmbHRMMarital.SelectedIndex = 0
            End If
            cmbHRMMarital.Enabled = False

            dfHRMDateOfBirthFrom.Enabled = False
            dfHRMDateOfBirthFrom.Value = Nothing

            dfHRMDateOfBirthTo.Enabled = False
            dfHRMDateOfBirthTo.Value = Nothing

            dfHRMDateMarriedFrom.Enabled = False
            dfHRMDateMarriedFrom.Value = Nothing

            dfHRMDateMarriedTo.Enabled = False
            dfHRMDateMarriedTo.Value = Nothing

            txtHRMPlaceBirth.Text = ""
            txtHRMPlaceBirth.Enabled = False

            txtHRMSocialNum.Text = ""
            txtHRMSocialNum.Enabled = False

            dfHRMEmpStartDateFrom.Enabled = False
            dfHRMEmpStartDateFrom.Value = Nothing

            dfHRMEmpStartDateTo.Enabled = False
            dfHRMEmpStartDateTo.Value = Nothing

            txtHRMRating.Text = ""
            txtHRMRating.Enabled = False

            dfHRMInactiveDateFrom.Enabled = False
            dfHRMInactiveDateFrom.Value = Nothing

            dfHRMInactiveDateTo.Enabled = False
            dfHRMInactiveDateTo.Value = Nothing

            txtHRMProbation.Text = ""
            txtHRMProbation.Enabled = False

            dfHRMContractEndDateFrom.Enabled = False
            dfHRMContractEndDateFrom.Value = Nothing

            dfHRMContractEndDateTo.Enabled = False
            dfHRMContractEndDateTo.Value = Nothing

            dfHRMProbationEndDateFrom.Enabled = False
            dfHRMProbationEndDateFrom.Value = Nothing

            dfHRMProbationEndDateTo.Enabled = False
            dfHRMProbationEndDateTo.Value = Nothing

            txtHRMFTEFrom.Text = ""
            txtHRMFTEFrom.Enabled = False

            txtHRMFTETo.Text = ""
            txtHRMFTETo.Enabled = False

            txtHRMJobLevel02From.Text = ""
            txtHRMJobLevel02From.Enabled = False

            txtHRMJobLevel02To.Text = ""
            txtHRMJobLevel02To.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the rules that tie the HRM status boxes to the chosen resource types. The type is
    ''' read from the last character of the check box name, so only names ending in E, C, S, T, A or
    ''' V have an effect; any other ending changes nothing, and an empty name makes Substring throw.
    ''' Wherever a status box is disabled here it is also unchecked, so a disabled status can never
    ''' stay selected.
    ''' </summary>
    Private Sub ResourceTypeClick(ByRef clickedType As System.Windows.Forms.CheckBox)

        ' Returning early keeps the status boxes that InitializeHRMSearch cleared and disabled for
        ' these users that way; running the rules below would re-enable some of them.
        If Not (OfficeCore.Resource.IsUserInRole(Common.UserRole.HR) Or OfficeCore.Resource.IsUserInRole(Common.UserRole.HRAssistant) Or OfficeCore.Resource.IsUserInRole(Common.UserRole.GeneralManager)) Then
            Return
        End If

        ' Example: for chkHRMType_C, Length - 1 points at the final character, giving "C".
        Dim strSuffix As String = clickedType.Name.Substring((clickedType.Name.Length - 1))
        If strSuffix = "E" Then
            ' There are four cases. If the clicked type is checked and neither A nor V is, F, R
            ' and T are all disabled and cleared. If A is also checked and V is not, only F and T
            ' are turned off and R is left alone. If the clicked type is unchecked and only A
            ' remains among the others, R and T return. If every type is off, F, R and T all
            ' return. Any other mix, such as another type still checked or V checked, leaves the
            ' boxes unchanged.
            If clickedType.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_R.Enabled = False
                Me.chkHRMStatus_R.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf clickedType.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                ' All employee status are available, except Former and Temporary
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf Not clickedType.Checked And Not Me.chkHRMType_C.Checked And Not Me.chkHRMType_S.Checked And Not Me.chkHRMType_T.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            ElseIf Not clickedType.Checked And Not Me.chkHRMType_C.Checked And Not Me.chkHRMType_S.Checked And Not Me.chkHRMType_T.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_F.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            End If
        ElseIf strSuffix = "C" Then
            ' Same four cases as for E, with C as the clicked type and E counted among the other
            ' types.
            If clickedType.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_R.Enabled = False
                Me.chkHRMStatus_R.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf clickedType.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf Not Me.chkHRMType_E.Checked And Not clickedType.Checked And Not Me.chkHRMType_S.Checked And Not Me.chkHRMType_T.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            ElseIf Not Me.chkHRMType_E.Checked And Not clickedType.Checked And Not Me.chkHRMType_S.Checked And Not Me.chkHRMType_T.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_F.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            End If
        ElseIf strSuffix = "S" Then
            ' Same four cases again. The second test reads chkHRMType_S directly, which is the
            ' clicked box when this runs for S.
            If clickedType.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_R.Enabled = False
                Me.chkHRMStatus_R.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf Me.chkHRMType_S.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf Not Me.chkHRMType_E.Checked And Not Me.chkHRMType_C.Checked And Not clickedType.Checked And Not Me.chkHRMType_T.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            ElseIf Not Me.chkHRMType_E.Checked And Not Me.chkHRMType_C.Checked And Not clickedType.Checked And Not Me.chkHRMType_T.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_F.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            End If
        ElseIf strSuffix = "T" Then
            ' Same four cases for T, with the first two tests reading chkHRMType_T directly.
            If Me.chkHRMType_T.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_R.Enabled = False
                Me.chkHRMStatus_R.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf Me.chkHRMType_T.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_T.Checked = False
                Me.chkHRMStatus_T.Enabled = False
            ElseIf Not Me.chkHRMType_E.Checked And Not Me.chkHRMType_C.Checked And Not Me.chkHRMType_S.Checked And Not clickedType.Checked And Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            ElseIf Not Me.chkHRMType_E.Checked And Not Me.chkHRMType_C.Checked And Not Me.chkHRMType_S.Checked And Not clickedType.Checked And Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_F.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            End If
        ElseIf strSuffix = "A" Then
            ' With A checked and V not, F and T are turned off but R is brought back, unchecked if
            ' it had been disabled. So A, alone or together with E, C, S or T, allows R.
            If clickedType.Checked And Not Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False

                If Me.chkHRMStatus_R.Enabled = False Then
                    Me.chkHRMStatus_R.Enabled = True
                    Me.chkHRMStatus_R.Checked = False
                End If

                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            ElseIf Not clickedType.Checked And Not Me.chkHRMType_V.Checked And Not Me.chkHRMType_E.Checked And Not Me.chkHRMType_C.Checked And Not Me.chkHRMType_S.Checked And Not Me.chkHRMType_T.Checked Then
                Me.chkHRMStatus_F.Enabled = True
                Me.chkHRMStatus_T.Enabled = True
            ElseIf Not clickedType.Checked And Not Me.chkHRMType_V.Checked And (Me.chkHRMType_E.Checked Or Me.chkHRMType_C.Checked Or Me.chkHRMType_S.Checked Or Me.chkHRMType_T.Checked) Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False

                Me.chkHRMStatus_R.Enabled = False
                Me.chkHRMStatus_R.Checked = False

                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            End If
        ElseIf strSuffix = "V" Then

            ' V is worked out from the whole set of type boxes. R and F are first re-enabled and
            ' left unchecked, then narrowed again by the A and other-type tests, and T is allowed
            ' whenever V is checked. Example: with V and E checked and A unchecked, R and F are
            ' enabled here, both later tests fail, and T is enabled, so all three statuses are
            ' open.
            If Me.chkHRMStatus_R.Enabled = False Then
                Me.chkHRMStatus_R.Enabled = True
                Me.chkHRMStatus_R.Checked = False
            End If

            If Me.chkHRMStatus_F.Enabled = False Then
                Me.chkHRMStatus_F.Enabled = True
                Me.chkHRMStatus_F.Checked = False
            End If

            ' V just unchecked with A still checked gives the A-only result: F and T off, R kept.
            If Me.chkHRMType_A.Checked And Not clickedType.Checked Then
                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False
                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            End If

            ' With neither A nor V and some other type still on, all three statuses are closed
            ' again, as in the first E/C/S/T case.
            If Not Me.chkHRMType_A.Checked And Not Me.chkHRMType_V.Checked And (Me.chkHRMType_E.Checked Or Me.chkHRMType_C.Checked Or Me.chkHRMType_S.Checked Or Me.chkHRMType_T.Checked) Then
                Me.chkHRMStatus_R.Enabled = False
                Me.chkHRMStatus_R.Checked = False

                Me.chkHRMStatus_F.Enabled = False
                Me.chkHRMStatus_F.Checked = False

                Me.chkHRMStatus_T.Enabled = False
                Me.chkHRMStatus_T.Checked = False
            End If

            If Me.chkHRMType_V.Checked Then
                Me.chkHRMStatus_T.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Joins _domainName and the CRM search page path, adding the separating slash only when the
    ''' domain value lacks one, so a value with or without a trailing slash yields the same URL.
    ''' _domainName must not be Nothing, or EndsWith throws.
    ''' </summary>
    Private Function BuildCRMURL() As String
        Dim strURL As String

        strURL = _domainName
        If Not strURL.EndsWith("/") Then
            strURL &= "/"
        End If

        strURL &= "docs/CRMSearch.aspx"

        Return strURL
    End Function

    ''' <summary>
    ''' Same joining rule as BuildCRMURL, pointing at the HRM resource search page instead.
    ''' </summary>
    Private Function BuildHRMURL() As String
        Dim strURL As String

        strURL = _domainName
        If Not strURL.EndsWith("/") Then
            strURL &= "/"
        End If

        strURL &= "docs/HRMResourceSearch.aspx"

        Return strURL
    End Function

    ''' <summary>
    ''' Builds the CRM search query string, starting with SCAction=1 and with no leading question
    ''' mark. Each text filter is added only when its control's Text is not empty, and its value
    ''' goes through URLEncodePost. A value of only spaces is not trimmed and is still sent.
    ''' </summary>
    Private Function BuildCRMURLParam() As String
        Dim strURLParam As String

        strURLParam = "SCAction=1&XMLOutput=1"

        Dim strCRMID As String
        strCRMID = Me.bfCRMID.Text

        ' _pageSize is a string. An empty value, Nothing (which VB string comparison treats as
        ' empty) or "0" falls back to a page size of 5. Anything else, such as "20", is appended
        ' as it is, without encoding.
        If (_pageSize <> "") And (_pageSize <> "0") Then
            strURLParam += "&XML_PageSize=" + _pageSize
        Else
            strURLParam += "&XML_PageSize=" + "5"
        End If

        strURLParam += "&AddressType=" + GetAddrType("VIS", _addressType)
        If (Me.bfProject.Text <> "") Then
            strURLParam += "&Account_Project=" + URLEncodePost(Me.bfProject.Text)
        End If

        If (Me.bfDivision.Text <> "") Then
            strURLParam += "&Account_Division=" + URLEncodePost(Me.bfDivision.Text)
        End If

        ' Len returns 0 for Nothing as well as for an empty string, so either one skips the
        ' account code filter.
        If Len(strCRMID) > 0 Then
            strURLParam += "&Account_Code=" + URLEncodePost(strCRMID)
        End If

        ' Checked account types are collected into one comma-separated Type parameter in a fixed
        ' order (A, P, C, S, R, D, B, N, L, T), whatever order they were ticked in. The first adds
        ' the &Type= prefix and each later one only a comma. Example: chkType_Pros and chkType_Sup
        ' checked give "&Type=P,S". With none checked, no Type parameter is sent.
        Dim strTypes As String = ""
        If (Me.chkType_Ass.Checked = True) Then
            strTypes = "&Type=A"
        End If

        If (Me.chkType_Pros.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=P"
            Else
                strTypes = strTypes + ",P"
            End If
        End If

        If (Me.chkType_Cust.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=C"
            Else
                strTypes = strTypes + ",C"
            End If
        End If

        If (Me.chkType_Sup.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=S"
            Else
                strTypes = strTypes + ",S"
            End If
        End If

        If (Me.chkType_Resl.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=R"
            Else
                strTypes = strTypes + ",R"
            End If
        End If

        If (Me.chkType_Div.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=D"
            Else
                strTypes = strTypes + ",D"
            End If
        End If

        If (Me.chkType_Bank.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=B"
            Else
                strTypes = strTypes + ",B"
            End If
        End If

        If (Me.chkType_NV.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=N"
            Else
                strTypes = strTypes + ",N"
            End If
        End If

        If (Me.chkType_Lead.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=L"
            Else
                strTypes = strTypes + ",L"
            End If
        End If

        If (Me.chkType_Suspect.Checked = True) Then
            If (Len(strTypes) = 0) Then
                strTypes = "&Type=T"
            Else
                strTypes = strTypes + ",T"
            End If
        End If

        ' StatParam's output goes in before the type list, and both are appended as they come,
        ' without URL encoding.
        strURLParam += StatParam()
        strURLParam += strTypes


        If (Me.txtName.Text <> "") Then
            strURLParam += "&Account_Name=" + URLEncodePost(Me.txtName.Text)
            ' AccountNameSearch is 6 only when cmbNameSearch shows SearchCont. SearchStrt and any
            ' other text, including empty, give 5. The mode is sent only together with a name.
            If (cmbNameSearch.Text = SearchStrt) Then
                strURLParam += "&AccountNameSearch=5"
            ElseIf (cmbNameSearch.Text = SearchCont) Then
                strURLParam += "&AccountNameSearch=6"
            Else
                strURLParam += "&AccountNameSearch=5"
            End If
        End If

        If (Me.txtCity.Text <> "") Then
            strURLParam += "&Address_City=" + URLEncodePost(Me.txtCity.Text)
        End If

        If (Me.txtZip.Text <> "") Then
            strURLParam += "&Address_Zip=" + URLEncodePost(Me.txtZip.Text)
        End If

        If (Me.bfState.Text <> "") Then
            strURLParam += "&Address_State=" + URLEncodePost(Me.bfState.Text)
        End If

        If (Me.bfCountry.Text <> "") Then
            strURLParam += "&Address_Country=" + URLEncodePost(Me.bfCountry.Text)
        End If

        If (Me.bfAcctManager.Text <> "") Then
            strURLParam += "&Account_Manager=" + URLEncodePost(Me.bfAcctManager.Text)
        End If

        If (Me.bfReseller.Text <> "") Then
            strURLParam += "&Account_Reseller=" + URLEncodePost(Me.bfReseller.Text)
        End If

        If (Me.bfRating.Text <> "") Then
            strURLParam += "&Marketing_Rating=" + URLEncodePost(Me.bfRating.Text)
        End If

        If (Me.bfSize.Text <> "") Then
            strURLParam += "&Marketing_Size=" + URLEncodePost(Me.bfSize.Text)
        End If

        If (Me.bfSource.Text <> "") Then
            strURLParam += "&Marketing_Source=" + URLEncodePost(Me.bfSource.Text)
        End If

        If (Me.bfSector.Text <> "") Then
            strURLParam += "&Marketing_Sector=" + URLEncodePost(Me.bfSector.Text)
        End If

        If (Me.bfSubsector.Text <> "") Then
            strURLParam += "&Marketing_SubSector=" + URLEncodePost(Me.bfSubsector.Text)
        End If

        If (Me.bfLanguage.Text <> "") Then
            strURLParam += "&Contact_Language=" + URLEncodePost(Me.bfLanguage.Text)
        End If

        If (Me.bfClassification.Text <> "") Then
            strURLParam += "&Marketing_Classification=" + URLEncodePost(Me.bfClassification.Text)
        End If

        If (Me.txtJobTitle.Text <> "") Then
            strURLParam += "&Contact_JobTitle=" + URLEncodePost(Me.txtJobTitle.Text)
        End If

        If (Me.txtLastName.Text <> "") Then
            strURLParam += "&Contact_LastName=" + URLEncodePost(Me.txtLastName.Text)
            ' A last name is always sent with LastNameSearch=1, since this search has no mode
            ' selector.
            strURLParam += "&LastNameSearch=1"
        End If

        ' Contact parameters are added only when no template is chosen, and a template of only
        ' spaces counts as none. OrElse stops before Trim when Text is Nothing, so Trim is not
        ' called on a null string.
        If IsNothing(bfTemplate.Text) OrElse bfTemplate.Text.Trim = "" Then
            ' Including contacts sends Contact_Main=0 together with Contact_Inactive=0. Leaving it
            ' unchecked sends Contact_Main=1 alone.
            If (Me.chkIncludeContact.Checked = True) Then
                strURLParam = strURLParam & "&Contact_Main=0&Contact_Inactive=0"
            Else
                strURLParam = strURLParam & "&Contact_Main=1"
            End If
        End If

        Return strURLParam

    End Function


#End Region

End Class
