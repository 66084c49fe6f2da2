' Builds the query-string parameters the form sends for its searches, together with the helpers
' those parameters depend on. BuildHRMURLParam reads the page size and the language. Unless the
' HRM template is shown, it also reads every filled HRM search control, escapes each value through
' URLEncodePost and turns combo box descriptions back into keys through GetHRMKeyByDesc. StatParam
' folds the status check boxes into one comma-separated value by calling AddCheckedParam once per
' box. The remaining handlers wire control events: resource type check boxes forward to
' ResourceTypeClick, and each browse field's Load handler sets its caption, its entity and the
' shared browse URL sBrowseUrl.
Imports System.Text
Imports System.Web
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office.Controls

Partial Public Class MailMergeSearchForm
    Inherits System.Windows.Forms.Form

#Region "CalvetroOnline"

    ''' <summary>
    ''' Returns the parameters with no leading "?" and always starts with the action and XML output
    ''' flags; each optional filter is appended as "&amp;Name=value" only when its control holds
    ''' something, so an untouched form yields just the fixed part, page size and language.
    ''' </summary>
    Private Function BuildHRMURLParam() As String

        Dim strURLParam As String = "SCAction=1&XMLOutput=1"

        ' An empty or "0" page size falls back to 5, so _pageSize "" gives "&XML_PageSize=5" while
        ' "20" gives "&XML_PageSize=20".
        If _pageSize <> "" And _pageSize <> "0" Then
            strURLParam += "&XML_PageSize=" & _pageSize
        Else
            strURLParam += "&XML_PageSize=5"

        End If


        ' The language is added only when set and goes in as stored, without passing through
        ' URLEncodePost.
        If Not _language = "" Then
            strURLParam += "&XML_Language=" & _language
        End If

        '====== Template fields for HRM
        If Me.ShowHRMTemplate Then
        Else ' Search Parameters for HRM proposed fields
            'FieldControls 
            If Len(bfHRMID.Text) > 0 Then strURLParam += "&ResID=" & Me.URLEncodePost(bfHRMID.Text)

            ' Combo boxes send the key matching the displayed description, not the text itself;
            ' when no key matches, GetHRMKeyByDesc returns "" and the parameter is still appended
            ' with an empty value, e.g. "&EmpOperator=".
            If cmbHRMEmpOperator.Text <> "" Then strURLParam += "&EmpOperator=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMEmpOperator, cmbHRMEmpOperator.Text))

            'CheckBox Controls
            If chkHRMType_E.Checked Then strURLParam += "&Type_E=1"
            ' Type check boxes are independent flags sent as "=1" only when checked; an unchecked
            ' type is left out rather than sent as 0.
            If chkHRMType_C.Checked Then strURLParam += "&Type_C=1"
            If chkHRMType_S.Checked Then strURLParam += "&Type_S=1"
            If chkHRMType_T.Checked Then strURLParam += "&Type_T=1"
            If chkHRMType_A.Checked Then strURLParam += "&Type_A=1"
            If chkHRMType_V.Checked Then strURLParam += "&Type_V=1"
            ' Status
            If chkHRMStatus_A.Checked Then strURLParam += "&Status_A=1"
            ' Status flags follow the same rule, so any combination of the six can be sent
            ' together.
            If chkHRMStatus_H.Checked Then strURLParam += "&Status_H=1"
            If chkHRMStatus_I.Checked Then strURLParam += "&Status_I=1"
            If chkHRMStatus_F.Checked Then strURLParam += "&Status_F=1"
            If chkHRMStatus_R.Checked Then strURLParam += "&Status_R=1"
            If chkHRMStatus_T.Checked Then strURLParam += "&Status_T=1"

            'TextBox Controls
            If txtHRMName.Text <> "" Then strURLParam += "&Name=" & Me.URLEncodePost(txtHRMName.Text)

            ' The search mode for the name is sent separately from the name and even when the name
            ' box is empty.
            If cmbHRMNameSearchMode.Text <> "" Then strURLParam += "&NameSearchMode=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMNameSearchMode, cmbHRMNameSearchMode.Text))

            'BrowseFields for HRM
            If Len(bfHRMProjectName.Text) > 0 Then strURLParam += "&Project=" & Me.URLEncodePost(bfHRMProjectName.Text)
            ' IsBlocked uses the same description-to-key lookup as the other combos.
            If cmbHRMIsBlocked.Text <> "" Then strURLParam += "&IsBlocked=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMIsBlocked, cmbHRMIsBlocked.Text))

            ' Browse fields are tested with Len, so text made only of spaces still counts as
            ' filled and is sent, each space becoming "+".
            If Len(bfHRMLanguageName.Text) > 0 Then strURLParam += "&Language=" & Me.URLEncodePost(bfHRMLanguageName.Text)
            If Len(bfHRMNationalityName.Text) > 0 Then strURLParam += "&Nationality=" & Me.URLEncodePost(bfHRMNationalityName.Text)

            '============ Page 2 ============
            If cmbHRMGender.Text <> "" Then strURLParam += "&Gender=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMGender, cmbHRMGender.Text))

            ' This parameter is spelled in lower case as "role", unlike the other names.
            If cmbHRMRole.Text <> "" Then strURLParam += "&role=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMRole, cmbHRMRole.Text))

            'CheckBox Controls

            If chkHRMManagerEmpty.Checked Then strURLParam += "&ManagerEmpty=1"

            ' Availability and marital status are sent as dictionary keys looked up from the combo
            ' text.
            If cmbHRMAvailability.Text <> "" Then strURLParam += "&Availability=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMAvailability, cmbHRMAvailability.Text))

            If cmbHRMMarital.Text <> "" Then strURLParam += "&Marital=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMMarital, cmbHRMMarital.Text))

            'Date Controls
            If Not (dfHRMDateOfBirthFrom.Value Is Nothing) Then strURLParam += "&DateOfBirth:From=" & Me.URLEncodePost(dfHRMDateOfBirthFrom.Text("yyyy-MM-dd"))
            ' Date ranges are open-ended: each bound is sent only when its control has a Value, so
            ' setting only From gives e.g. "&DateOfBirth:From=1980-01-01"; the hyphens survive
            ' because URLEncodePost leaves "-" alone.
            If Not (dfHRMDateOfBirthTo.Value Is Nothing) Then strURLParam += "&DateOfBirth:To=" & Me.URLEncodePost(dfHRMDateOfBirthTo.Text("yyyy-MM-dd"))

            If Not (dfHRMDateMarriedFrom.Value Is Nothing) Then strURLParam += "&DateMarried:From=" & Me.URLEncodePost(dfHRMDateMarriedFrom.Text("yyyy-MM-dd"))
            ' The marriage date range follows the same per-bound rule as the birth date range.
            If Not (dfHRMDateMarriedTo.Value Is Nothing) Then strURLParam += "&DateMarried:To=" & Me.URLEncodePost(dfHRMDateMarriedTo.Text("yyyy-MM-dd"))

            'TextBox Controls
            If txtHRMPlaceBirth.Text <> "" Then strURLParam += "&PlaceBirth=" & Me.URLEncodePost(txtHRMPlaceBirth.Text) & "&PlaceBirthSearchMode=6"


            ' Physical location goes through the combo key lookup, while the room just below is
            ' sent as typed.
            If cmbHRMPhysicalLocation.Text <> "" Then strURLParam += "&PhysicalLocation=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMPhysicalLocation, cmbHRMPhysicalLocation.Text))

            'TextBox Controls

            If txtHRMRoom.Text <> "" Then strURLParam += "&Room=" & Me.URLEncodePost(txtHRMRoom.Text)

            ' Contract location also uses the combo key lookup.
            If cmbHRMContractLocation.Text <> "" Then strURLParam += "&ContractLocation=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMContractLocation, cmbHRMContractLocation.Text))

            'TextBox Controls
            If txtHRMPhone.Text <> "" Then strURLParam += "&Phone=" & Me.URLEncodePost(txtHRMPhone.Text) & "&PhoneSearchMode=6"

            If Len(bfHRMCountryName.Text) > 0 Then strURLParam += "&Country=" & Me.URLEncodePost(bfHRMCountryName.Text)
            ' Free-text fields paired with "SearchMode=6" add that mode only alongside a value,
            ' e.g. postcode "12 34" becomes "&Postcode=12+34&PostcodeSearchMode=6".
            If txtHRMPostcode.Text <> "" Then strURLParam += "&Postcode=" & Me.URLEncodePost(txtHRMPostcode.Text) & "&PostcodeSearchMode=6"
            If Len(bfHRMStateName.Text) > 0 Then strURLParam += "&State=" & Me.URLEncodePost(bfHRMStateName.Text)

            'TextBox Controls
            If txtHRMSkills.Text <> "" Then strURLParam += "&Skills=" & Me.URLEncodePost(txtHRMSkills.Text) & "&SkillsSearchMode=6"
            If txtHRMCity.Text <> "" Then strURLParam += "&City=" & Me.URLEncodePost(txtHRMCity.Text) & "&CitySearchMode=6"
            ' City and social number follow the same value-plus-mode pattern as the postcode.
            If txtHRMSocialNum.Text <> "" Then strURLParam += "&SocialNum=" & Me.URLEncodePost(txtHRMSocialNum.Text) & "&SocialNumSearchMode=6"

            'Date Controls
            If Not (dfHRMEmpStartDateFrom.Value Is Nothing) Then strURLParam += "&EmpStartDate:From=" & Me.URLEncodePost(dfHRMEmpStartDateFrom.Text("yyyy-MM-dd"))
            ' The employment start date bounds are sent independently, like the other date ranges.
            If Not (dfHRMEmpStartDateTo.Value Is Nothing) Then strURLParam += "&EmpStartDate:To=" & Me.URLEncodePost(dfHRMEmpStartDateTo.Text("yyyy-MM-dd"))

            'TextBox Controls
            If txtHRMRating.Text <> "" Then strURLParam += "&Rating=" & Me.URLEncodePost(txtHRMRating.Text)

            'Date Controls
            If Not (dfHRMInactiveDateFrom.Value Is Nothing) Then strURLParam += "&InactiveDate:From=" & Me.URLEncodePost(dfHRMInactiveDateFrom.Text("yyyy-MM-dd"))
            ' Inactive date bounds are each optional, with the same year-month-day format.
            If Not (dfHRMInactiveDateTo.Value Is Nothing) Then strURLParam += "&InactiveDate:To=" & Me.URLEncodePost(dfHRMInactiveDateTo.Text("yyyy-MM-dd"))

            'TextBox Controls
            If txtHRMProbation.Text <> "" Then strURLParam += "&Probation=" & Me.URLEncodePost(txtHRMProbation.Text) & "&ProbationSearchMode=6"

            'Date Controls
            If Not (dfHRMContractEndDateFrom.Value Is Nothing) Then strURLParam += "&ContractEndDate:From=" & Me.URLEncodePost(dfHRMContractEndDateFrom.Text("yyyy-MM-dd"))
            ' Contract end date bounds follow the same rule.
            If Not (dfHRMContractEndDateTo.Value Is Nothing) Then strURLParam += "&ContractEndDate:To=" & Me.URLEncodePost(dfHRMContractEndDateTo.Text("yyyy-MM-dd"))

            If Not (dfHRMProbationEndDateFrom.Value Is Nothing) Then strURLParam += "&ProbationEndDate:From=" & Me.URLEncodePost(dfHRMProbationEndDateFrom.Text("yyyy-MM-dd"))
            ' Probation end date bounds are separate from the Probation text field above, which
            ' carries its own search mode.
            If Not (dfHRMProbationEndDateTo.Value Is Nothing) Then strURLParam += "&ProbationEndDate:To=" & Me.URLEncodePost(dfHRMProbationEndDateTo.Text("yyyy-MM-dd"))

            'TextBox Controls
            If txtHRMFTEFrom.Text <> "" Then strURLParam += "&FTE:From=" & Me.URLEncodePost(txtHRMFTEFrom.Text)
            ' FTE bounds are sent as typed, with no numeric check here; a comma decimal such as
            ' "0,5" becomes "0%2C5" because "," is in the escaped list, while "0.5" passes
            ' unchanged.
            If txtHRMFTETo.Text <> "" Then strURLParam += "&FTE:To=" & Me.URLEncodePost(txtHRMFTETo.Text)

            ' The job title gets the same value-plus-mode pair as the other free-text fields.
            If txtHRMJobTitle.Text <> "" Then strURLParam += "&JobTitle=" & Me.URLEncodePost(txtHRMJobTitle.Text) & "&JobTitleSearchMode=6"

            If cmbHRMDivisionGroup.Text <> "" Then strURLParam += "&DivisionGroup=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMDivisionGroup, cmbHRMDivisionGroup.Text))


            ' Division group and job group both go through the combo key lookup.
            If cmbHRMJobGroup.Text <> "" Then strURLParam += "&JobGroup=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMJobGroup, cmbHRMJobGroup.Text))

            'BrowseFields for HRM
            If Len(bfHRMDivisionName.Text) > 0 Then strURLParam += "&Division=" & Me.URLEncodePost(bfHRMDivisionName.Text)

            ' Job activity uses the combo key lookup, while division and cost center are browse
            ' texts sent as typed.
            If cmbHRMJobActivity.Text <> "" Then strURLParam += "&JobActivity=" & Me.URLEncodePost(Me.GetHRMKeyByDesc(cmbHRMJobActivity, cmbHRMJobActivity.Text))

            If Len(bfHRMCostCenterName.Text) > 0 Then strURLParam += "&CostCenter=" & Me.URLEncodePost(bfHRMCostCenterName.Text)

            'TextBox Controls
            If txtHRMFocus.Text <> "" Then strURLParam += "&Focus=" & Me.URLEncodePost(txtHRMFocus.Text) & "&FocusSearchMode=6"
            ' Focus and manager each add their search mode next to the value.
            If txtHRMManager.Text <> "" Then strURLParam += "&Manager=" & Me.URLEncodePost(txtHRMManager.Text) & "&ManagerSearchMode=6"
            If txtHRMJobLevel02From.Text <> "" Then strURLParam += "&JobLevel02:From=" & Me.URLEncodePost(txtHRMJobLevel02From.Text)
            ' Job level bounds are independent, so a single From or To may be sent alone.
            If txtHRMJobLevel02To.Text <> "" Then strURLParam += "&JobLevel02:To=" & Me.URLEncodePost(txtHRMJobLevel02To.Text)

            ' Assistant uses the value-plus-mode pair.
            If txtHRMAssistant.Text <> "" Then strURLParam += "&Assistant=" & Me.URLEncodePost(txtHRMAssistant.Text) & "&AssistantSearchMode=6"

            If txtHRMSecurityLevelFrom.Text <> "" Then strURLParam += "&SecurityLevel:From=" & Me.URLEncodePost(txtHRMSecurityLevelFrom.Text)
            ' Security level bounds, like FTE, are sent as typed, one or both.
            If txtHRMSecurityLevelTo.Text <> "" Then strURLParam += "&SecurityLevel:To=" & Me.URLEncodePost(txtHRMSecurityLevelTo.Text)
        End If

        ' When ShowHRMTemplate is set, only the fixed part, page size and language are returned.
        Return strURLParam
    End Function
#End Region

    ''' <summary>
    ''' When _addressType is null or empty, DefAddr is returned unchanged; otherwise the first three
    ''' characters of AddrStr are returned, e.g. "ABCDE" gives "ABC", and an AddrStr shorter than
    ''' three such as "AB" gives "" rather than DefAddr.
    ''' </summary>
    Public Function GetAddrType(ByVal DefAddr As String, ByVal AddrStr As String) As String
        Dim ReturnStr As String = DefAddr
        Dim IsInv As Boolean = String.IsNullOrEmpty(_addressType)

        If Not (IsInv) Then
            If AddrStr.Length >= 3 Then
                Return AddrStr.Substring(0, 3)
            End If
            Return ""
        Else
            Return ReturnStr
        End If
    End Function

    ''' <summary>
    ''' Post mode escapes spaces, control codes 0 to 15 and a fixed list of reserved characters;
    ''' everything else passes through.
    ''' </summary>
    Public Function URLEncodePost(URLString As String) As String
        Return URLEncode(URLString, True)
    End Function

    ''' <summary>
    ''' Letters and digits are kept; other characters are rewritten in place, and Post selects which
    ''' escaping rules apply.
    ''' </summary>
    Public Function URLEncode(URLString As String, Optional Post As Boolean = False) As String
        ' Any run-time error jumps to L1 and returns the string as far as it was processed,
        ' possibly only partly encoded.
        On Error GoTo L1
        Dim Offset As Integer
        Dim [Char] As String
        Dim Temp As String
        Dim ReturnStr As String
        Dim ch As Integer

        ReturnStr = URLString
        ' Walks from the last character to the first, so replacing one character with a longer
        ' escape never shifts positions still to be visited; a forward walk would reach the
        ' inserted "%xx" text.
        For Offset = Len(ReturnStr) To 1 Step -1
            [Char] = Mid$(ReturnStr, Offset, 1)
            ' UCase folds lower-case letters into 65 to 90, so one range test covers both cases;
            ' ch is used only to classify the character.
            ch = Asc(UCase([Char]))
            'Is the character in the range a...z, A...Z or 0...9 (otherwise it's encoded "%xx")
            If Not ((ch >= Asc("0") And ch <= Asc("9")) Or (ch >= 65 And ch <= 90)) Then   '  65...90 corresponds to A...Z
                ' A space is overwritten with "+" through the Mid$ statement, which keeps the
                ' length, so no splicing is needed.
                If ch = Asc(" ") Then
                    'Convert Space to a '+'
                    Mid$(ReturnStr, Offset, 1) = "+"
                Else
                    ' Codes 0 to 15 get a leading zero because Hex gives one digit below 16, so a
                    ' tab (9) becomes "%09"; codes 16 to 31 fall through to the branches below.
                    If ch >= 0 And ch <= 15 Then
                        Temp = ReturnStr.Substring(0, Offset - 1) + "%0" & Hex(Asc([Char])) + Mid$(ReturnStr, Offset + 1)
                        ReturnStr = Temp
                    Else
                        ' In Post mode only the listed characters are escaped, e.g. "a&b" becomes
                        ' "a%26b"; "-", "." and accented letters pass through unchanged.
                        If Post = True Then
                            Select Case [Char]
                                Case "$", "&", "+", ",", "/", ":", ";", "=", "?", "@", "<", ">", "#", "%", "{", "}", "|", "\", "^", "~", "[", "]", "`"
                                    Temp = ReturnStr.Substring(0, Offset - 1) + "%" & Hex(Asc([Char])) + Mid$(ReturnStr, Offset + 1)
                                    ReturnStr = Temp
                                Case Else
                            End Select
                        Else
                            ' In the other mode, a character whose ANSI code from Asc differs from
                            ' its Unicode code from AscW is written as "<^", its Unicode hex and
                            ' "^>", instead of in percent form.
                            If (Asc([Char]) <> AscW([Char])) Then
                                Dim escapedChar As String
                                escapedChar = "<^" & Hex(AscW([Char])) & "^>"
                                Temp = ReturnStr.Substring(0, Offset - 1) + escapedChar + Mid$(ReturnStr, Offset + 1)
                                ReturnStr = Temp
                            Else
                                ' Otherwise the ANSI code goes out in percent form, e.g. "-"
                                ' becomes "%2D" and "." becomes "%2E".
                                Temp = ReturnStr.Substring(0, Offset - 1) + "%" & Hex(Asc([Char])) + Mid$(ReturnStr, Offset + 1)
                                ReturnStr = Temp
                            End If
                        End If
                    End If
                End If
            End If
        Next

        'Return URL encoded string
        Return ReturnStr
' Reached only through the error handler, since the normal path has already returned above.
L1:
        Return ReturnStr
    End Function

    ''' <summary>
    ''' Returns ParamName when Checked, with a comma before it if StrLen shows the caller's list
    ''' already holds something; an unchecked box returns "".
    ''' </summary>
    Private Function AddCheckedParam(Checked As Boolean, ParamName As String, StrLen As Integer) As String
        AddCheckedParam = ""
        If Checked = True Then
            If StrLen > 0 Then AddCheckedParam = ","
            AddCheckedParam = AddCheckedParam + ParamName
        End If
    End Function

    ''' <summary>
    ''' Letters are added in the fixed order A, B, E, N, S, P, R; with Act and Ina checked the list
    ''' grows "A" then ",E", giving "&amp;Status=A,E", and with none checked the result is "" so no
    ''' Status parameter is added.
    ''' </summary>
    Private Function StatParam() As String
        Dim StatParamStr As String
        Dim StrStatParam As String

        StatParamStr = String.Empty
        StrStatParam = ""
        StatParamStr = StatParamStr + AddCheckedParam(chkStat_Act.Checked, "A", Len(StatParamStr))
        StatParamStr = StatParamStr + AddCheckedParam(chkStat_Bloc.Checked, "B", Len(StatParamStr))
        StatParamStr = StatParamStr + AddCheckedParam(chkStat_Ina.Checked, "E", Len(StatParamStr))
        StatParamStr = StatParamStr + AddCheckedParam(chkStat_NV.Checked, "N", Len(StatParamStr))
        StatParamStr = StatParamStr + AddCheckedParam(chkStat_Pass.Checked, "S", Len(StatParamStr))
        StatParamStr = StatParamStr + AddCheckedParam(chkStat_Pil.Checked, "P", Len(StatParamStr))
        StatParamStr = StatParamStr + AddCheckedParam(chkStat_Ref.Checked, "R", Len(StatParamStr))

        If Len(StatParamStr) > 0 Then StrStatParam = "&Status=" + StatParamStr + ""
    
        Return StrStatParam
    End Function

    ''' <summary>
    ''' Reverse lookup from a combo's displayed description to its key in the dictionary
    ''' GetHRMDictionaryByCtrlName returns for the control's Name; both sides are trimmed before an
    ''' exact comparison, the first match wins, and "" is returned when there is no dictionary or no
    ''' match.
    ''' </summary>
    Private Function GetHRMKeyByDesc(ByRef Ctrl As ComboBox, strDesc As String) As String
        strDesc = Trim(strDesc)
        Dim C As System.Collections.Generic.Dictionary(Of String, Object) = GetHRMDictionaryByCtrlName(Ctrl.Name)
        Dim S As String
        Dim i As Long
        Dim values As System.Collections.Generic.Dictionary(Of String, Object).ValueCollection
        Dim keys As System.Collections.Generic.Dictionary(Of String, Object).KeyCollection
        Dim result As String = ""

        If C IsNot Nothing Then
            values = C.Values
            keys = C.Keys
            ' The value at position i is paired with the key at position i, which holds because a
            ' Dictionary enumerates Keys and Values in the same order; if key "1" maps to "Yes",
            ' the text "Yes " returns "1".
            For i = 0 To values.Count - 1 Step 1
                S = Trim(values(i))
                If strDesc = S And Len(strDesc) = Len(S) Then
                    result = Trim(keys(i))
                    Exit For
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Each resource type check box passes itself to ResourceTypeClick whenever its state changes,
    ''' including changes made from code.
    ''' </summary>
    Private Sub chkHRMType_E_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHRMType_E.CheckedChanged
        ResourceTypeClick(chkHRMType_E)
    End Sub

    Private Sub chkHRMType_C_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHRMType_C.CheckedChanged
        ResourceTypeClick(chkHRMType_C)
    End Sub

    Private Sub chkHRMType_S_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHRMType_S.CheckedChanged
        ResourceTypeClick(chkHRMType_S)
    End Sub

    Private Sub chkHRMType_T_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHRMType_T.CheckedChanged
        ResourceTypeClick(chkHRMType_T)
    End Sub

    Private Sub chkHRMType_A_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHRMType_A.CheckedChanged
        ResourceTypeClick(chkHRMType_A)
    End Sub

    Private Sub chkHRMType_V_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHRMType_V.CheckedChanged
        ResourceTypeClick(chkHRMType_V)
    End Sub

    ''' <summary>
    ''' Each browse field's Load handler sets a caption from TermManager using a term number and
    ''' default text, the entity it browses and the shared sBrowseUrl.
    ''' </summary>
    Private Sub bfAcctManager_Load(sender As Object, e As EventArgs) Handles bfAcctManager.Load
        bfAcctManager.Caption = TermManager.GetString(29906, "Manager")
        bfAcctManager.Entity = StandardBrowser.AccountManager
        bfAcctManager.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfClassification_Load(sender As Object, e As EventArgs) Handles bfClassification.Load
        bfClassification.Caption = TermManager.GetString(440, "Classification")
        bfClassification.Entity = StandardBrowser.Classification
        bfClassification.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfCountry_Load(sender As Object, e As EventArgs) Handles bfCountry.Load
        bfCountry.Caption = TermManager.GetString(2356, "Country")
        bfCountry.Entity = StandardBrowser.Country
        bfCountry.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfCRMID_Load(sender As Object, e As EventArgs) Handles bfCRMID.Load
        bfCRMID.Caption = TermManager.GetString(4138, "Code")
        ' The entity is chosen once, at load, from bfDivision's text: Val("12") is 12, giving a
        ' division browser, while empty or non-numeric text gives 0 and an account browser; later
        ' edits to bfDivision do not change it here.
        If Val(bfDivision.Text) <> 0 Then
            bfCRMID.Entity = StandardBrowser.Division
        Else
            bfCRMID.Entity = StandardBrowser.Account
        End If
        bfCRMID.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfHRMID_Load(sender As Object, e As EventArgs) Handles bfHRMID.Load
        bfHRMID.Caption = TermManager.GetString(31212, "ID")
        bfHRMID.Entity = StandardBrowser.Resource
        bfHRMID.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfDivision_Load(sender As Object, e As EventArgs) Handles bfDivision.Load
        bfDivision.Caption = TermManager.GetString(64, "Division")
        bfDivision.Entity = StandardBrowser.Division
        bfDivision.BrowseUrl = sBrowseUrl
    End Sub

    ''' <summary>
    ''' Copies the current country text into ParamExtra at each button click, so the state browse
    ''' receives the country chosen at that moment rather than at load.
    ''' </summary>
    Private Sub bfState_ButtonClick(ByVal Sender As System.Object, ByVal e As System.EventArgs, ByRef GetEventControl As Boolean) Handles bfState.ButtonClick
        bfState.ParamExtra = bfCountry.Text
    End Sub

    Private Sub bfState_Load(sender As Object, e As EventArgs) Handles bfState.Load
        bfState.Caption = TermManager.GetString(23733, "State")
        bfState.Entity = StandardBrowser.State
        bfState.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfReseller_Load(sender As Object, e As EventArgs) Handles bfReseller.Load
        bfReseller.Caption = TermManager.GetString(24870, "Reseller")
        bfReseller.Entity = StandardBrowser.Reseller
        bfReseller.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfProject_Load(sender As Object, e As EventArgs) Handles bfProject.Load
        bfProject.Caption = TermManager.GetString(8657, "Project")
        bfProject.Entity = StandardBrowser.Project
        bfProject.BrowseUrl = sBrowseUrl
    End Sub


End Class
