' Keeps the save-as-document form's dependent fields consistent and copies control values into
' _saveDocumentParams.Data before saving. When the account, item or assortment changes, handlers
' compare the new value with one remembered in a form field and clear dependent controls that they
' look up by name. The Set…ToSaveDocumentParameters methods write publish, assortment and tag
' values into Data, and mark an empty value with IsNothing plus SetDirty so it is sent as having
' no value. The tagging panel loads corporate tag counts and values from server XML, and personal
' and popular tags from the layout XML. The follow-up and auto-map check boxes mirror their state
' into _saveDocumentParams, and auto-map also switches the account fields' visibility.
#Region " Imports "

Imports BrimeDor.Office.OfficeModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Data
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Controls.Free
Imports BrimeDor.Office.Client.Utils
Imports System.Collections.Generic
Imports System.DirectoryServices
Imports System.Text
Imports System.Xml
Imports System.Web
#End Region

Partial Public Class SaveAsDocument
    Inherits System.Windows.Forms.Form

#Region " Private methods "

    ''' <summary>
    ''' Succeeds when the typed level lies inside the document type's DefaultSecurityLevel to
    ''' DefaultSecurityLevelTo range, bounds included. With a range of 1 to 5, a 0 or a 6 fails and
    ''' 3 passes. When there is no type definition or the field is empty, it returns True and leaves
    ''' errorMessage untouched.
    ''' </summary>
    Private Function ValidateSecurityLevelControl(Optional ByRef errorMessage As String = "") As Boolean
        If _saveDocumentParams.Data.TypeDefinition IsNot Nothing AndAlso Not String.IsNullOrEmpty(dropdownSecurity.DropDownTextFieldText) Then
            ' Convert.ToInt32 is used rather than TryParse, so the field has to hold an integer by
            ' the time this runs.
            Dim securityLevel As Integer = Convert.ToInt32(dropdownSecurity.DropDownTextFieldText)
            If securityLevel < _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel OrElse securityLevel > _saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevelTo Then
                ' With a range of 1 to 5, the message joins these parts with spaces: the
                ' security-level term followed by a colon, the "only allows" term, the
                ' security-level term again, "1", the "to" term and "5".
                Dim sb As StringBuilder = New StringBuilder
                sb.Append(OfficeCore.Term.String(209, "Security level"))
                sb.Append(": ")
                sb.Append(OfficeCore.Term.String(35957, "This document type only allows"))
                sb.Append(" ")
                sb.Append(OfficeCore.Term.String(209, "Security level"))
                sb.Append(" ")
                sb.Append(_saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevel.ToString())
                sb.Append(" ")
                sb.Append(OfficeCore.Term.String(8166, "to"))
                sb.Append(" ")
                sb.Append(_saveDocumentParams.Data.TypeDefinition.DefaultSecurityLevelTo.ToString())
                errorMessage = sb.ToString()
                Return False
            Else
                errorMessage = ""
                Return True
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs after the user leaves the security field. A numeric value above _maxSecurityLevel is
    ''' lowered to it, so 9 becomes 7 when the maximum is 7. Lower values and non-numeric text are
    ''' left as they are. A _maxSecurityLevel of zero skips everything, including the revalidation
    ''' below.
    ''' </summary>
    Private Sub dropdownSecurity_ValueTextFieldValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dropdownSecurity.ValueTextFieldValidated
        If _maxSecurityLevel = 0 Then
            Return
        End If
        Dim value As Integer
        If Not String.IsNullOrEmpty(dropdownSecurity.DropDownTextFieldText) Then
            value = 0
            If Integer.TryParse(dropdownSecurity.DropDownTextFieldText, value) Then
                If value > _maxSecurityLevel Then
                    dropdownSecurity.DropDownTextFieldText = _maxSecurityLevel.ToString()
                End If
            End If
        End If

        Me.ValidateSecurityLevelControl(True)
        ' Mandatory controls are evaluated first and then refreshed across the whole form, so the
        ' required-field display reflects any clamped value.
        EvaluateMandatoryControls()
        RefreshMandatoryControls(Me)
    End Sub

    ''' <summary>
    ''' The handler acts only when the sender is becoming checked, so the event raised by the
    ''' previously selected option unchecking does nothing. Sender is late-bound, so Checked and
    ''' Name are resolved at run time.
    ''' </summary>
    Private Sub optFieldPublish_OptionsFieldChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFieldPublish.OptionsFieldChanged
        If sender.Checked Then
            Select Case sender.Name
                ' Normal and headline discard any summary text. Front page keeps it, since only
                ' that option uses the summary.
                Case "OptNormal"
                    textFieldSummary.Text = String.Empty
                Case "OptFrontPage"
                Case "OptHeadline"
                    textFieldSummary.Text = String.Empty
            End Select
            Dim valueChanged As Boolean
            ' The summary box is shown only for front page, and only while the publish options
            ' themselves are visible.
            Dim show As Boolean = (optFieldPublish.Visible AndAlso (sender.Name.Equals("OptFrontPage")))
            valueChanged = (Not textFieldSummary.Visible = show)
            textFieldSummary.Visible = show
            ' Only an actual change in visibility triggers the relayout. Collapsing and
            ' re-expanding the additional-fields panel, followed by ResizeForm, makes the panel
            ' and form fit the shown or hidden summary box.
            If valueChanged Then
                Freeze()
                xppnlAdditionalFields.PanelState = XPPanelState.Collapsed
                xppnlAdditionalFields.PanelState = XPPanelState.Expanded
                ResizeForm(False)
                Unfreeze(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the contact and opportunity when the account code is empty or differs from
    ''' _browseFieldAccountCurrentCode. Going from A to B clears them, B to B does nothing, and an
    ''' emptied account clears them on every call. The remembered code is updated in every case, so
    ''' the next call compares against this one.
    ''' </summary>
    Private Sub browseFieldAccount_BrowserField_OnChangeAfter(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim bAccount As BrowserFieldControl = CType(sender, BrowserFieldControl)
        If String.IsNullOrEmpty(bAccount.Code) OrElse Not bAccount.Code.Equals(_browseFieldAccountCurrentCode) Then
            ' Controls are found by name through all nested containers, and an absent control is
            ' skipped. DoNotClearResourceControl protects only the contact, not the opportunity.
            If Me.Controls.Find("AccContactID", True).Count > 0 AndAlso Not _saveDocumentParams.DoNotClearResourceControl Then
                Dim bContact As BrowserFieldControl = CType(Me.Controls.Find("AccContactID", True)(0), BrowserFieldControl)
                bContact.SetBrowseFieldValues(Guid.Empty.ToString(), "", "", Nothing)
            End If
            If Me.Controls.Find("Opportunity", True).Count > 0 Then
                ' The opportunity browser is reset to code "0", which is one of the two codes
                ' browseFieldOpportunity_ValuesChanged treats as having no opportunity.
                CType(Me.Controls.Find("Opportunity", True)(0), BrowserFieldControl).SetBrowseFieldValues("0", "", "", Nothing)
                _saveDocumentParams.Data.OpportunityID = 0
                _saveDocumentParams.Data.OpportunityDescription = String.Empty
                ' OpportunityCode is set to the empty-Guid text here, so it is not empty.
                ' SetIntegerFieldsToNothing's empty-code check therefore does not fire for it, but
                ' the IsNothing flags below are already set.
                _saveDocumentParams.Data.OpportunityCode = Guid.Empty.ToString()
                _saveDocumentParams.Data.MetadataProperties("OpportunityID").IsNothing = True
                _saveDocumentParams.Data.MetadataProperties("OpportunityDescription").IsNothing = True
                _saveDocumentParams.Data.MetadataProperties("OpportunityCode").IsNothing = True

                _saveDocumentParams.Data.SetDirty("OpportunityID", True)
                _saveDocumentParams.Data.SetDirty("OpportunityDescription", True)
                _saveDocumentParams.Data.SetDirty("OpportunityCode", True)
            End If
        End If
        _browseFieldAccountCurrentCode = bAccount.Code
        bAccount = Nothing
    End Sub

    ''' <summary>
    ''' The account's values also change when they are set without the browser (account mapping,
    ''' clearing the form); the contact and opportunity follow the account as they do after a
    ''' browse.
    ''' </summary>
    Private Sub browseFieldAccount_ValuesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles browseFieldAccount.ValuesChanged
        ' Routes value changes made without the browser through the same comparison, so the
        ' remembered code stays current whichever way the account changes.
        browseFieldAccount_BrowserField_OnChangeAfter(sender, e)
    End Sub

    ''' <summary>
    ''' An emptied opportunity is saved as none: its ID, description and code are cleared and
    ''' sent as Nothing, as when the account changes.
    ''' </summary>
    Private Sub browseFieldOpportunity_ValuesChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles browseFieldOpportunity.ValuesChanged
        ' Continues only for an empty code or "0". Any real code returns early and keeps the
        ' opportunity data.
        If Not String.IsNullOrEmpty(browseFieldOpportunity.Code) AndAlso browseFieldOpportunity.Code <> "0" Then Return
        _saveDocumentParams.Data.OpportunityID = 0
        _saveDocumentParams.Data.OpportunityDescription = String.Empty
        ' Unlike the account handler, this path stores an empty string rather than the empty-Guid
        ' text as the code.
        _saveDocumentParams.Data.OpportunityCode = String.Empty
        For Each name As String In {"OpportunityID", "OpportunityDescription", "OpportunityCode"}
            _saveDocumentParams.Data.MetadataProperties(name).IsNothing = True
            _saveDocumentParams.Data.SetDirty(name, True)
        Next
    End Sub

    ''' <summary>
    ''' Clears ReleaseFrom and ReleaseTo when the assortment description changes away from a
    ''' remembered non-empty one. The first call, when nothing is remembered yet, never clears, so
    ''' release values already present at load survive. Choosing an empty entry counts as a change.
    ''' </summary>
    Private Sub dropdownAssortment_ChangeListAfter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dds As DropDownFieldControl = CType(sender, DropDownFieldControl)
        If Not String.IsNullOrEmpty(_dropdownAssortmentCurrentDescription) Then
            Dim isDirty As Boolean = False
            isDirty = (String.IsNullOrEmpty(dds.SelectedDescription) OrElse (Not dds.SelectedDescription.Equals(_dropdownAssortmentCurrentDescription)))
            If isDirty Then
                If Me.Controls.Find("ReleaseFrom", True).Count > 0 Then
                    CType(Me.Controls.Find("ReleaseFrom", True)(0), BrowserFieldControl).SetBrowseFieldValues("", "", "", Nothing)
                End If
                If Me.Controls.Find("ReleaseTo", True).Count > 0 Then
                    CType(Me.Controls.Find("ReleaseTo", True)(0), BrowserFieldControl).SetBrowseFieldValues("", "", "", Nothing)
                End If
            End If
        End If
        _dropdownAssortmentCurrentDescription = dds.SelectedDescription
        dds = Nothing
    End Sub

    ''' <summary>
    ''' Follows the same remember-and-compare pattern as the account handler: a new or emptied item
    ''' code resets the serial-number browser to the empty-Guid code.
    ''' </summary>
    Private Sub browseFieldItem_BrowserField_OnChangeAfter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bItem As BrowserFieldControl = CType(sender, BrowserFieldControl)
        If String.IsNullOrEmpty(bItem.Code) OrElse Not bItem.Code.Equals(_browseFieldItemCurrentCode) Then
            If Me.Controls.Find("ItemSerialNumber", True).Count > 0 Then
                CType(Me.Controls.Find("ItemSerialNumber", True)(0), BrowserFieldControl).SetBrowseFieldValues(Guid.Empty.ToString(), "", "", Nothing)
            End If
        End If
        _browseFieldItemCurrentCode = bItem.Code
        bItem = Nothing
    End Sub

    ''' <summary>
    ''' Maps the selected option's name to NewsType: OptNormal gives 0, OptFrontPage 1 and
    ''' OptHeadline 2. Only front page copies the summary into FrontPageIntroductionText. A hidden
    ''' group or a missing selection leaves NewsType as it was.
    ''' </summary>
    Private Sub SetPublishValuesToSaveDocumentParameters()
        If optFieldPublish.Visible Then
            If optFieldPublish.SelectedItem IsNot Nothing Then
                Select Case optFieldPublish.SelectedItem.Name
                    Case "OptNormal"
                        _saveDocumentParams.Data.NewsType = 0
                    Case "OptFrontPage"
                        _saveDocumentParams.Data.NewsType = 1
                        _saveDocumentParams.Data.FrontPageIntroductionText = textFieldSummary.Text
                    Case "OptHeadline"
                        _saveDocumentParams.Data.NewsType = 2
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing is written when the Class_01 dropdown is missing or hidden.
    ''' </summary>
    Private Sub SetAssortmentValuesToSaveDocumentParameters()
        If Me.Controls.Find("Class_01", True).Count > 0 Then
            Dim myDropDown As DropDownFieldControl = CType(Me.Controls.Find("Class_01", True)(0), DropDownFieldControl)
            If myDropDown.Visible Then
                ' A SelectedIndex of 0 or -1 means no assortment, so all three properties are
                ' marked IsNothing. In both branches only AssortmentID is flagged dirty.
                If myDropDown.SelectedIndex <= 0 Then
                    _saveDocumentParams.Data.MetadataProperties("AssortmentCode").IsNothing = True
                    _saveDocumentParams.Data.MetadataProperties("AssortmentDescription").IsNothing = True
                    _saveDocumentParams.Data.MetadataProperties("AssortmentID").IsNothing = True
                    _saveDocumentParams.Data.SetDirty("AssortmentID", True)
                Else
                    _saveDocumentParams.Data.AssortmentCode = myDropDown.SelectedKey
                    _saveDocumentParams.Data.AssortmentDescription = myDropDown.SelectedDescription
                    ' CInt requires SelectedValue to be numeric.
                    _saveDocumentParams.Data.AssortmentID = CInt(myDropDown.SelectedValue)
                    _saveDocumentParams.Data.SetDirty("AssortmentID", True)
                End If
            End If
            myDropDown = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Marks integer IDs that carry no real value as IsNothing and dirty, so they are flagged as
    ''' having no value instead of holding 0. An opportunity counts as empty only when both its code
    ''' and its description are empty. A resource counts as empty when ResourceID is 0.
    ''' </summary>
    Private Sub SetIntegerFieldsToNothing()

        If String.IsNullOrEmpty(_saveDocumentParams.Data.OpportunityCode) AndAlso String.IsNullOrEmpty(_saveDocumentParams.Data.OpportunityDescription) Then
            _saveDocumentParams.Data.OpportunityID = 0
            _saveDocumentParams.Data.MetadataProperties("OpportunityID").IsNothing = True
            _saveDocumentParams.Data.SetDirty("OpportunityID", True)
        End If

        If _saveDocumentParams.Data.ResourceID = 0 Then
            _saveDocumentParams.Data.MetadataProperties("ResourceID").IsNothing = True
            _saveDocumentParams.Data.SetDirty("ResourceID", True)
        End If

    End Sub

#Region " Corporate Tags "

    ''' <summary>
    ''' Sets up the tagging panel
    ''' </summary>
    Private Sub PrepareTaggingPanel()

        ' The panel starts collapsed each time it is prepared.
        xppnlTagging.PanelState = XPPanelState.Collapsed

        ' A value of -1 means the count has not been fetched yet, so the server is asked once and
        ' the result is cached in _corpTagsCount. TryParse writes 0 on failure, so the count is
        ' set back to -1: the inner panel stays hidden and the next call asks again. The response
        ' must contain eCalvetro/tagscount with a Count attribute.
        If _corpTagsCount = -1 Then
            Dim dctTagXml As XmlDocument = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL & "docs/DocXMLWordMerge.aspx?TOPIC=GETDOCUMENTTYPETAGSCOUNT&DocumentType=" & _saveDocumentParams.Data.Type.ToString())
            If Not Integer.TryParse(dctTagXml.SelectSingleNode("eCalvetro/tagscount").Attributes("Count").Value, _corpTagsCount) Then
                _corpTagsCount = -1
            End If
        End If
        ' Corporate tags are offered only when the document type has at least one of them.
        pnlCorporateTags_Inner.Visible = (_corpTagsCount > 0)

        'setting up values.
        tagManagerCorporate.MaximumNumberOfLines = 3
        tagManagerCorporate.ParentPanel = pnlCorporateTagsTop
        ' The stored list and the server values that GetCorporateTagValues returns are both split
        ' on commas, and AddTags pairs the two arrays by position.
        Dim corpTags As String = _saveDocumentParams.Data.CorporateTags
        If Not String.IsNullOrEmpty(corpTags) Then
            Dim corpTagsNames As String = GetCorporateTagValues(corpTags)
            tagManagerCorporate.AddTags(corpTags.Split(","c), corpTagsNames.Split(","c))

        End If

        ' The whole tagging panel and the personal-tag area follow the type's EnableTagging flag,
        ' but the corporate tags above are loaded whatever its value.
        xppnlTagging.Visible = _saveDocumentParams.Data.TypeDefinition.EnableTagging
        pnlMyTags_Inner.Visible = _saveDocumentParams.Data.TypeDefinition.EnableTagging
        If _saveDocumentParams.Data.UserTags IsNot Nothing AndAlso _saveDocumentParams.Data.UserTags.Length > 0 Then
            ctlTagsToUse.AddTag(_saveDocumentParams.Data.UserTags.Split(","c))
        End If

        ' Reads the PersonalTags field of the layout XML. The caption is built from TermId,
        ' Caption, TermSuffixId and the separator plus CaptionSuffix. Each child named "tag",
        ' matched in any case, is HTML-decoded and joined with commas. A decoded tag that contains
        ' a comma becomes two tags after the split.
        Dim xNodeMyTags As XmlNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='PersonalTags']")
        Dim tagsMyList As New StringBuilder
        ctlMyTags.Caption = OfficeCore.Term.ConstructTerm( _
                            XmlUtil.GetAttributeValue("TermId", xNodeMyTags, Nothing), _
                            XmlUtil.GetAttributeValue("Caption", xNodeMyTags, Nothing), _
                            XmlUtil.GetAttributeValue("TermSuffixId", xNodeMyTags, Nothing), _
                            _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", xNodeMyTags, Nothing))
        For Each node As XmlNode In xNodeMyTags.ChildNodes
            Select Case node.Name.ToLower
                Case "tag"
                    tagsMyList.Append(HttpUtility.HtmlDecode(node.InnerText))
                    tagsMyList.Append(",")
            End Select
        Next
        ' Drops the trailing comma. With no tags the string is empty, and splitting it yields one
        ' empty string, which is still passed to AddTag.
        If tagsMyList.Length > 0 Then
            tagsMyList.Remove(tagsMyList.Length - 1, 1)
        End If
        ctlMyTags.AddTag(tagsMyList.ToString.Split(","c))


        ' Repeats the personal-tag steps for the PopularTags field.
        Dim xNodePopularTags As XmlNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecDefinition']/Field[@Name='PopularTags']")
        Dim tagsPopList As New StringBuilder
        ctlPopularTags.Caption = OfficeCore.Term.ConstructTerm(XmlUtil.GetAttributeValue("TermId", xNodePopularTags, Nothing), XmlUtil.GetAttributeValue("Caption", xNodePopularTags, Nothing), XmlUtil.GetAttributeValue("TermSuffixId", xNodePopularTags, Nothing), _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", xNodePopularTags, Nothing))
        For Each nodePop As XmlNode In xNodePopularTags.ChildNodes
            Select Case nodePop.Name.ToLower
                Case "tag"
                    tagsPopList.Append(HttpUtility.HtmlDecode(nodePop.InnerText))
                    tagsPopList.Append(",")
            End Select
        Next
        If tagsPopList.Length > 0 Then
            tagsPopList.Remove(tagsPopList.Length - 1, 1)
        End If
        ctlPopularTags.AddTag(tagsPopList.ToString.Split(","c))

        'setting up the size for the tagging panel.
        ilpnlTagging.Height = 200
        xppnlTagging.Height = 228

        ' The width is multiplied rather than set, so each call shrinks it by another tenth, for
        ' example 500 to 450 and then 405.
        tagManagerCorporate.TagListWidth *= 0.9

    End Sub

    ''' <summary>
    ''' _linkLabelClicked blocks a second click from opening another popup while Browse is still
    ''' running. The URL carries DocType and IsModal=1. When the manager already holds tags, it also
    ''' carries DocumentType and SelectedCorpTagID, which is set to the server values of those tags.
    ''' </summary>
    Private Sub linkLabelAddCorporateTag_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkLabelAddCorporateTag.LinkClicked
        If _linkLabelClicked Then
            Return
        End If
        _linkLabelClicked = True
        '/Docs/DocAddCorpTagPopup.aspx
        Dim returnString As String
        Dim url As String = _saveDocumentParams.Data.ServerURL & "docs/DocAddCorpTagPopup.aspx" & _
                            "?DocType=" & _saveDocumentParams.Data.Type.ToString()

        returnString = GetCorporateTagValues(tagManagerCorporate.GetTagsList)
        Dim lblCorpTags As String
        Dim corpTagsList() As String
        Dim corpTags As String
        Dim corpTagsNames() As String
        If Not String.IsNullOrEmpty(returnString) Then
            url &= "&DocumentType=" & _saveDocumentParams.Data.Type.ToString() & "&SelectedCorpTagID=" & returnString
        End If
        url &= "&IsModal=1"

        browseCorporateTags.Browse(url)
        ' A result is used only when the popup was not cancelled, returned at least one value and
        ' has the ID SelectedCorpTag.
        If Not browseCorporateTags.IsCanceled Then
            If browseCorporateTags.Value.Values IsNot Nothing Then
                If browseCorporateTags.Value.Values.Count > 0 Then
                    If browseCorporateTags.Value.ID = "SelectedCorpTag" Then
                        ' Values(1) is HTML-decoded and becomes the tag list, while Values(0)
                        ' supplies the values paired with it by position, matching the argument
                        ' order used in PrepareTaggingPanel.
                        lblCorpTags = HttpUtility.HtmlDecode(CStr(browseCorporateTags.Value.Values(1)))
                        corpTags = CStr(browseCorporateTags.Value.Values(0))

                        If Not String.IsNullOrEmpty(lblCorpTags) Then
                            Me.Freeze()
                            corpTagsList = lblCorpTags.Split(","c)
                            corpTagsNames = corpTags.Split(","c)
                            tagManagerCorporate.AddTags(corpTagsList, corpTagsNames)
                            Me.Unfreeze(False)
                        End If
                    End If
                End If
            End If
        End If
        _linkLabelClicked = False
    End Sub


    ''' <summary>
    ''' Gets the values of the corp tags
    ''' </summary>
    Private Function GetCorporateTagValues(ByVal corpTags As String) As String
        ' An empty input returns an empty string without any request. Otherwise the URL-encoded
        ' list goes to the GETDOCUMENTTAGVALUES topic, and the Value attribute of each returned
        ' eCalvetro/tag node is joined in document order. If the server returns tags with values A
        ' and B, the result is "A,B".
        If String.IsNullOrEmpty(corpTags) Then
            Return String.Empty
        End If
        Dim values As XmlDocument = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL & "docs/DocXMLWordMerge.aspx?TOPIC=GETDOCUMENTTAGVALUES&TagNames=" & HttpUtility.UrlEncode(corpTags) & "&DocumentType=" & _saveDocumentParams.Data.Type.ToString())
        Dim corpTagsList As New StringBuilder
        Dim xNodeTag As XmlNodeList = values.SelectNodes("eCalvetro/tag")
        For Each node As XmlNode In xNodeTag
            corpTagsList.Append(node.Attributes("Value").Value)
            corpTagsList.Append(",")
        Next
        If corpTagsList.Length > 0 Then
            corpTagsList.Remove(corpTagsList.ToString.Length - 1, 1)
        End If
        Return corpTagsList.ToString()
    End Function

    ''' <summary>
    ''' Gets the corp tags name
    ''' </summary>
    Private Function GetCorporateTagNames(ByVal corpValues As String) As String
        ' Fetches every tag definition for the document type, with no TagNames filter, and maps
        ' each comma-separated, trimmed entry of corpValues to its Name. Blank and unknown entries
        ' are skipped. With 7 mapped to Sales and 9 to Legal, " 7, ,9,x" gives "Sales,Legal".
        If String.IsNullOrEmpty(corpValues) Then
            Return String.Empty
        End If
        Dim values As XmlDocument = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL & "docs/DocXMLWordMerge.aspx?TOPIC=GETDOCUMENTTAGVALUES&DocumentType=" & _saveDocumentParams.Data.Type.ToString())

        Dim corpTagValues As Dictionary(Of String, String) = New Dictionary(Of String, String)

        Dim xNodeTag As XmlNodeList = values.SelectNodes("eCalvetro/tag")
        For Each node As XmlNode In xNodeTag
            ' The server's Value attributes must be unique, because Dictionary.Add throws
            ' ArgumentException on a repeated key.
            corpTagValues.Add(node.Attributes("Value").Value, node.Attributes("Name").Value)
        Next

        Dim realValues As StringBuilder = New StringBuilder()

        For Each val As String In corpValues.Split(","c)
            If Not String.IsNullOrEmpty(val.Trim()) AndAlso corpTagValues.ContainsKey(val.Trim()) Then
                realValues.Append(corpTagValues(val.Trim()).Trim())
                realValues.Append(",")
            End If
        Next

        If realValues.Length > 0 Then
            realValues.Remove(realValues.Length - 1, 1)
        End If
        Return realValues.ToString()
    End Function

    ''' <summary>
    ''' Returns every tag definition for the document type as Name-to-Value pairs, in server order.
    ''' Duplicates are kept, and the list is empty when the server returns no tag nodes.
    ''' </summary>
    Private Function GetCorporateTagList() As List(Of KeyValuePair(Of String, String))
        Dim values As XmlDocument = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL & "docs/DocXMLWordMerge.aspx?TOPIC=GETDOCUMENTTAGVALUES&DocumentType=" & _saveDocumentParams.Data.Type.ToString())

        Dim tagList As List(Of KeyValuePair(Of String, String)) = New List(Of KeyValuePair(Of String, String))

        Dim xNodeTags As XmlNodeList = values.SelectNodes("eCalvetro/tag")
        For Each node As XmlNode In xNodeTags
            tagList.Add(New KeyValuePair(Of String, String)(node.Attributes("Name").Value, node.Attributes("Value").Value))
        Next
        Return tagList
    End Function

#End Region

#Region " Tagging "

    ''' <summary>
    ''' Fills the save parameters for the tagging information
    ''' </summary>
    Private Sub SetTaggingValuesToSaveDocumentParameters()
        ' Without a type definition nothing is written, not even the corporate tags.
        If _saveDocumentParams.Data.TypeDefinition Is Nothing Then
            Return
        End If


        ' Corporate tags are always copied. User tags are written only when the type enables
        ' tagging.
        _saveDocumentParams.Data.CorporateTags = tagManagerCorporate.GetTagsList

        If _saveDocumentParams.Data.TypeDefinition.EnableTagging Then
            If ctlTagsToUse.ToString().Length > 0 Then
                Dim tagsStr As String() = ctlTagsToUse.ToString().Split(","c)
                ' Keeps only the first MaximumTagsPerDocument tags. With a limit of 3, "a,b,c,d,e"
                ' becomes "a,b,c". A list at or under the limit is copied unchanged.
                If tagsStr.Count > OfficeCore.Setting.MaximumTagsPerDocument Then
                    Dim StrWithoutTruncationChar As StringBuilder = New StringBuilder()
                    For iloop As Integer = 0 To OfficeCore.Setting.MaximumTagsPerDocument - 1
                        StrWithoutTruncationChar.Append(tagsStr(iloop))
                        StrWithoutTruncationChar.Append(",")
                    Next
                    StrWithoutTruncationChar.Remove(StrWithoutTruncationChar.ToString.Length - 1, 1)
                    _saveDocumentParams.Data.UserTags = StrWithoutTruncationChar.ToString()
                Else
                    _saveDocumentParams.Data.UserTags = ctlTagsToUse.ToString()
                End If
            Else
                ' An empty tag control still writes its empty string, so tags the user removed are
                ' cleared in Data.
                _saveDocumentParams.Data.UserTags = ctlTagsToUse.ToString()
            End If
        End If
    End Sub

#End Region

#Region " Followup "
    ''' <summary>
    ''' Sets up the follow up control
    ''' </summary>
    Private Sub PrepareFollowUpPanel()
        ' Together with the handler below, this keeps the check box and
        ' _saveDocumentParams.FollowUp in step in both directions.
        checkFieldFollowUp.Checked = _saveDocumentParams.FollowUp
    End Sub

    Private Sub checkFieldFollowUp_CheckBoxStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkFieldFollowUp.CheckBoxStateChanged
        _saveDocumentParams.FollowUp = checkFieldFollowUp.Checked
    End Sub

#End Region

#Region " Automatically map "

    ''' <summary>
    ''' Builds the auto-map check box in code, starting unchecked and docked to the top. Its handler
    ''' reads checkFieldAutoMap rather than the sender, so the returned control has to be the one
    ''' stored in that field.
    ''' </summary>
    Private Function CreateAutoMapCheckField() As CheckFieldControl
        Dim ctrView As CheckFieldControl = New CheckFieldControl

        With ctrView
            .AutoSize = True
            .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            .Caption = OfficeCore.Term.String(14952, "Map to known contacts")
            .CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
            .CaptionFont = New System.Drawing.Font("Segoe UI", CType(8.25!, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
            .Checked = False
            .Dock = System.Windows.Forms.DockStyle.Top
            .Font = New System.Drawing.Font("Segoe UI", CType(8.25!, Single))
            .ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
            .ID = Nothing
            .Location = New System.Drawing.Point(0, 0)
            .Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
            .Name = "checkFieldAutoMap"
            .ShowCaption = True
            .Size = New System.Drawing.Size(534, 14)
            .TabIndex = 0
            .UseLeftLabel = False

            AddHandler ctrView.CheckBoxStateChanged, AddressOf checkFieldAutoMap_CheckBoxStateChanged
        End With

        Return ctrView
    End Function

    ''' <summary>
    ''' Sets up the behaviour for the automap control
    ''' </summary>
    Private Sub PrepareAutoMapControl()
        ' Does nothing when the auto-map control was never created.
        If checkFieldAutoMap Is Nothing Then
            Return
        End If
        If Not IsNothing(_saveDocumentParams.Data.TypeDefinition) Then
            ' The check box is visible and checked only when the parameters allow it and the
            ' type's UseAccount is nonzero. The account fields are hidden while the box is
            ' checked.
            checkFieldAutoMap.Visible = _saveDocumentParams.ShowAutomaticallyMapAccountControl And (Not _saveDocumentParams.Data.TypeDefinition.UseAccount = 0)
            checkFieldAutoMap.Checked = _saveDocumentParams.AutomaticallyMapAccounts And (Not _saveDocumentParams.Data.TypeDefinition.UseAccount = 0)
            SetAccountFieldsVisibility(Not checkFieldAutoMap.Checked)
        Else
            'saas item 4736403
            checkFieldAutoMap.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the account browser and the first control named AccContactID together. Either
    ''' one is skipped when absent.
    ''' </summary>
    Private Sub SetAccountFieldsVisibility(ByVal visible As Boolean)

        If Not IsNothing(browseFieldAccount) Then
            browseFieldAccount.Visible = visible
        End If

        Dim contactBrowserCloneCollection As System.Windows.Forms.Control() = Me.Controls.Find("AccContactID", True)

        If contactBrowserCloneCollection.Length > 0 Then
            contactBrowserCloneCollection(0).Visible = visible
        End If

    End Sub

    ''' <summary>
    ''' Stores the choice in the parameters. The known-recipients panel follows the check box only
    ''' when there is more than one account mapping; with zero or one mapping its visibility is left
    ''' unchanged.
    ''' </summary>
    Private Sub checkFieldAutoMap_CheckBoxStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        _saveDocumentParams.AutomaticallyMapAccounts = checkFieldAutoMap.Checked
        Me.Freeze()
        If _saveDocumentParams.Data.AccountMappingDataList.Count > 1 Then
            pnlKnownRecipients.Visible = checkFieldAutoMap.Checked
        End If

        SetAccountFieldsVisibility(Not checkFieldAutoMap.Checked)

        ' The main and additional field panels are laid out again so that hidden account fields
        ' leave no gap. Freeze and Unfreeze wrap the changes.
        ilpnlMainFields.PerformLayout()
        ilpnlAdditionalFields.PerformLayout()

        Me.Unfreeze(False)
    End Sub

#End Region

#End Region
End Class
