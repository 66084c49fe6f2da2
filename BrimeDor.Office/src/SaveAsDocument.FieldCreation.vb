' Builds the save dialog's input fields from XML layout nodes and checks them before saving. Each
' Populate routine gives its control the same caption styling and an optional ID. It builds the
' caption through OfficeCore.Term.ConstructTerm and copies "databinding" children into
' DataPropertyAndFieldList. The Create functions construct a control, pass it to the matching
' Populate routine, then set widths and event handlers. PopulateLayoutXml loads the layout for a
' document type, and GetBrowserParamValue reads that layout later to decide whether a browser
' field's Code or Text is used. ValidateForm walks the control tree, gathers mandatory-field and
' security-level errors into one message, and expands the panel holding the problem.
Imports System.Xml
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Client.Utils

Partial Public Class SaveAsDocument
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Controls Setup Methods"
    ''' <summary>
    ''' Sets up an option field from its XML node. It applies styling and the caption, then the
    ''' horizontal flag, then walks the children in document order, so options appear in the order
    ''' of their "option" elements.
    ''' </summary>
    Private Sub PopulateOptionsField(ByRef optionsField As OptionFieldControl, ByVal xmlNode As XmlNode, Optional ByVal controlId As String = "")
        With optionsField
            .CaptionForeColor = Color.FromArgb(80, 80, 80)
            .CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
            .Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular)
            If Not String.IsNullOrEmpty(controlId) Then
                .ID = controlId
            End If

            ' The separator is concatenated before CaptionSuffix, so the fourth argument is at
            ' least _termSeparator even when the attribute is missing, because Nothing
            ' concatenates as an empty string.
            .Caption = OfficeCore.Term.ConstructTerm(XmlUtil.GetAttributeValue("TermId", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("Caption", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("TermSuffixId", xmlNode, Nothing), _
                                                     _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", xmlNode, Nothing))


            'SetHorizontal
            If xmlNode.Attributes("SetHorizontal") IsNot Nothing AndAlso Not String.IsNullOrEmpty(xmlNode.Attributes("SetHorizontal").Value) Then
                ' Only a case-insensitive "true" enables horizontal layout; any other non-empty
                ' value, such as "yes" or "1", gives False.
                .SetHorizontal = xmlNode.Attributes("SetHorizontal").Value.ToLower().Equals("true")
            Else
                ' Assigned explicitly so a True left on the control from earlier is cleared when
                ' the attribute is missing or empty.
                .SetHorizontal = False
            End If

            ' Reused for each "option" child; every option recomputes it, so no caption carries
            ' over between options.
            Dim option_caption As String = String.Empty

            For Each node As XmlNode In xmlNode.ChildNodes
                Dim property_name As String
                Select Case node.Name.ToLower()
                    Case "databinding"
                        Dim property_field As String
                        property_name = XmlUtil.GetAttributeValue("DataProperty", node, Nothing)
                        property_field = XmlUtil.GetAttributeValue("DataField", node, Nothing)
                        ' Both DataProperty and DataField must be non-empty, otherwise the binding
                        ' is ignored.
                        If Not String.IsNullOrEmpty(property_name) AndAlso Not String.IsNullOrEmpty(property_field) Then
                            ' Removing an existing key before adding means a later databinding for
                            ' the same DataProperty replaces the earlier one, so the last mapping
                            ' wins.
                            If .DataPropertyAndFieldList.ContainsKey(property_name) Then
                                .DataPropertyAndFieldList.Remove(property_name)
                            End If
                            .DataPropertyAndFieldList.Add(property_name, property_field)
                        End If

                    Case "option"
                        'Default option
                        option_caption = OfficeCore.Term.ConstructTerm(XmlUtil.GetAttributeValue("TermId", node, Nothing), _
                                                                        XmlUtil.GetAttributeValue("Caption", node, Nothing), _
                                                                        XmlUtil.GetAttributeValue("TermSuffixId", node, Nothing), _
                                                                        _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", node, Nothing))

                        ' The Name attribute is read without a null check, so every "option"
                        ' element must carry one; the third argument is always an empty string
                        ' here.
                        .AddOption(node.Attributes("Name").Value, option_caption, "")
                End Select
            Next
        End With
    End Sub


    ''' <summary>
    ''' Sets up a text field with the same styling and caption rules as the option field. Only
    ''' "databinding" children are acted on; any other child element is ignored.
    ''' </summary>
    Private Sub PopulateTextField(ByRef textField As TextFieldControl, ByVal xmlNode As XmlNode, Optional ByVal controlId As String = "")
        With textField
            .CaptionForeColor = Color.FromArgb(80, 80, 80)
            .CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
            .Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular)
            If Not String.IsNullOrEmpty(controlId) Then
                .ID = controlId
            End If

            .Caption = OfficeCore.Term.ConstructTerm(XmlUtil.GetAttributeValue("TermId", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("Caption", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("TermSuffixId", xmlNode, Nothing), _
                                                     _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", xmlNode, Nothing))

            For Each node As XmlNode In xmlNode.ChildNodes
                Dim property_name As String
                Select Case node.Name.ToLower()

                    Case "databinding"
                        Dim property_field As String
                        property_name = XmlUtil.GetAttributeValue("DataProperty", node, Nothing)
                        property_field = XmlUtil.GetAttributeValue("DataField", node, Nothing)
                        If Not String.IsNullOrEmpty(property_name) AndAlso Not String.IsNullOrEmpty(property_field) Then
                            If .DataPropertyAndFieldList.ContainsKey(property_name) Then
                                .DataPropertyAndFieldList.Remove(property_name)
                            End If
                            .DataPropertyAndFieldList.Add(property_name, property_field)
                        End If

                End Select
            Next
        End With
    End Sub


    ''' <summary>
    ''' This can be either Person or Account Browser
    ''' </summary>
    Private Sub PopulateBrowseField(ByRef browseField As BrowserFieldControl, ByVal xmlNode As XmlNode, Optional ByVal controlId As String = "", Optional ByVal caption As String = "")
        ' Sets up a browser field: styling, browse URL, entity, caption, the two parameter lists,
        ' the click handler and the layout. When a caption argument is given, it replaces the
        ' XML-built caption.
        With browseField
            .CaptionForeColor = Color.FromArgb(80, 80, 80)
            .CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
            .Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular)
            If Not String.IsNullOrEmpty(controlId) Then
                .ID = controlId
            End If

            ' The page path is appended straight after ServerURL with no separator added, so
            ' ServerURL is expected to end with "/".
            .BrowseUrl = String.Concat(_saveDocumentParams.Data.ServerURL, "docs/SysBrowserSpawn.aspx")
            .Entity = CType(XmlUtil.GetAttributeValue("EntityType", xmlNode, Nothing), StandardBrowser)

            If String.IsNullOrEmpty(caption) Then
                .Caption = OfficeCore.Term.ConstructTerm(XmlUtil.GetAttributeValue("TermId", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("Caption", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("TermSuffixId", xmlNode, Nothing), _
                                                     _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", xmlNode, Nothing))
            Else
                ' An override caption is cut to 14 characters, so "Responsible Person" (18)
                ' becomes "Responsible Pe"; captions built from XML are not shortened.
                If caption.Length > 14 Then
                    caption = caption.Substring(0, 14)
                End If
                .Caption = caption
            End If


            ' Both lists are cleared first so that populating the same control again does not pile
            ' up parameters from an earlier call.
            .ParamControlIdBrowser.Clear()
            .ParamBrowser.Clear()

            For Each node As XmlNode In xmlNode.ChildNodes
                Dim property_name As String
                Select Case node.Name.ToLower()
                    Case "browsefieldparam"
                        ' A parameter with a Controlid goes in as "Name=Controlid", for example
                        ' "AccountId=fldAccount". One without goes into ParamBrowser as
                        ' "Name;Value". The two lists use different separators.
                        If Not String.IsNullOrEmpty(XmlUtil.GetAttributeValue("Controlid", node, Nothing)) Then

                            .ParamControlIdBrowser.Add(XmlUtil.GetAttributeValue("Name", node, Nothing) & "=" & XmlUtil.GetAttributeValue("Controlid", node, Nothing))
                            ' Overwritten on every parameter that has a Controlid, so the
                            ' ValueType of the last such parameter is what remains.
                            .ParamControlIdKey = XmlUtil.GetAttributeValue("ValueType", node, Nothing)
                        Else
                            .ParamBrowser.Add(XmlUtil.GetAttributeValue("Name", node, Nothing) & ";" & XmlUtil.GetAttributeValue("Value", node, Nothing))
                        End If


                    Case "databinding"
                        Dim property_field As String
                        property_name = XmlUtil.GetAttributeValue("DataProperty", node, Nothing)
                        property_field = XmlUtil.GetAttributeValue("DataField", node, Nothing)
                        If Not String.IsNullOrEmpty(property_name) AndAlso Not String.IsNullOrEmpty(property_field) Then
                            If .DataPropertyAndFieldList.ContainsKey(property_name) Then
                                .DataPropertyAndFieldList.Remove(property_name)
                            End If
                            .DataPropertyAndFieldList.Add(property_name, property_field)
                        End If
                End Select
            Next

            ' Removing before adding keeps exactly one ButtonClick subscription even when the same
            ' control is populated more than once; RemoveHandler does nothing if the handler was
            ' not attached.
            RemoveHandler .ButtonClick, AddressOf BrowserButtonClick
            AddHandler .ButtonClick, AddressOf BrowserButtonClick
            .ParamExtra = XmlUtil.GetAttributeValue("ParamExtra", xmlNode, Nothing)
            'Layout
            If Not String.IsNullOrEmpty(XmlUtil.GetAttributeValue("BrowserFieldLayout", xmlNode, Nothing)) Then
                ' The attribute must be a numeric string, since Convert.ToInt32 throws a
                ' FormatException otherwise. A missing or empty attribute falls back to
                ' TextBoxButtonDescription.
                .BrowserFieldLayout = Convert.ToInt32(XmlUtil.GetAttributeValue("BrowserFieldLayout", xmlNode, Nothing))
            Else
                .BrowserFieldLayout = BrowserFieldLayout.TextBoxButtonDescription
            End If

        End With
    End Sub

    Private Function CreateBrowseField(ByVal controlId As String, ByVal xmlNode As XmlNode, Optional ByVal caption As String = "") As BrowserFieldControl
        ' The constructor receives the same URL and entity that PopulateBrowseField assigns again
        ' to BrowseUrl and Entity.
        Dim fld As New BrowserFieldControl(_saveDocumentParams.Data.ServerURL & "docs/SysBrowserSpawn.aspx", CType(XmlUtil.GetAttributeValue("EntityType", xmlNode, Nothing), StandardBrowser))
        PopulateBrowseField(fld, xmlNode, controlId, caption)

        ' Set after populating, so every browser field created here gets BrowseFieldControlWidth
        ' whatever the XML says.
        fld.TextBoxWidth = BrowseFieldControlWidth

        ' Each call creates a new control, so this AddHandler gives one OnChangeAfter subscription
        ' per control without the remove step used for ButtonClick.
        AddHandler fld.BrowserField_OnChangeAfter, AddressOf BrowserField_OnChangeAfter
        Return fld
    End Function

    ''' <summary>
    ''' Sets up a drop-down list from its XML node. Items come from one of two sources. Without a
    ''' NodeString attribute they come from "option" children. With one, they come from nodes that
    ''' its XPath selects in _xmlDoc. The optional blank item is always added ahead of either
    ''' source.
    ''' </summary>
    Private Sub PopulateDropDownField(ByRef dropDown As DropDownFieldControl, ByVal xmlNode As XmlNode, Optional ByVal controlId As String = "", Optional ByVal insertBlankOption As Boolean = False)
        With dropDown
            ' Default width, replaced below when the node has a Size attribute, which CInt
            ' requires to be numeric.
            .FieldSize = DropdownControlWidth

            .CaptionForeColor = Color.FromArgb(80, 80, 80)
            .CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
            .Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular)
            If Not String.IsNullOrEmpty(controlId) Then
                .ID = controlId
            End If

            .Caption = OfficeCore.Term.ConstructTerm(XmlUtil.GetAttributeValue("TermId", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("Caption", xmlNode, Nothing), _
                                                     XmlUtil.GetAttributeValue("TermSuffixId", xmlNode, Nothing), _
                                                     _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", xmlNode, Nothing))
            .DropDownList = True

            If xmlNode.Attributes("Size") IsNot Nothing Then
                .FieldSize = CInt(xmlNode.Attributes("Size").Value)
            End If


            If xmlNode.Attributes("TextFieldEnable") IsNot Nothing Then
                ' ValueTextField is only ever switched on here; a value other than Enable leaves
                ' whatever the control already had.
                If XmlUtil.GetAttributeValue("TextFieldEnable", xmlNode, FieldState.Disable) = FieldState.Enable Then
                    .ValueTextField = True
                End If
            End If

            ' The blank item is added before all other items, so it comes first. Its key is "-1",
            ' its description is empty, and its Values list holds "-1" twice.
            If insertBlankOption Then
                Dim valuesList As New List(Of Object)
                valuesList.Add("-1")
                valuesList.Add("-1")
                .AddItem(New DropDownFieldDataBoundValues() With {.Description = "", .Key = "-1", .Values = valuesList})
            End If

            Dim caption As String = String.Empty
            Dim nodeString As String = String.Empty
            ' Without NodeString, the SelectionList attribute must exist, because its Value is
            ' read directly; the later check only guards against a null value.
            If xmlNode.Attributes("NodeString") Is Nothing Then
                'if there is SelectionList attributes
                nodeString = xmlNode.Attributes("SelectionList").Value
                If nodeString IsNot Nothing Then
                    For Each option_element As XmlNode In xmlNode.ChildNodes
                        ' Text and comment children have no Attributes collection and are skipped
                        ' this way.
                        If option_element.Attributes IsNot Nothing Then
                            Dim xChildName As String = option_element.Name.ToLower()
                            Select Case xChildName
                                Case "option"
                                    caption = OfficeCore.Term.ConstructTerm(XmlUtil.GetAttributeValue("TermId", option_element, Nothing), _
                                                        XmlUtil.GetAttributeValue("Caption", option_element, Nothing), _
                                                        XmlUtil.GetAttributeValue("TermSuffixId", option_element, Nothing), _
                                                        _termSeparator & XmlUtil.GetAttributeValue("CaptionSuffix", option_element, Nothing))


                                    ' InnerText supplies the key. For example, an option whose
                                    ' text is "3" and whose Caption is "High" gives key "3",
                                    ' description "High" (as built by ConstructTerm), and Values
                                    ' holding only "3".
                                    Dim dropDownItem As New DropDownFieldDataBoundValues() With {.Key = option_element.InnerText, .Description = caption}
                                    dropDownItem.Values = New List(Of Object)
                                    dropDownItem.Values.Add(dropDownItem.Key)
                                    .AddItem(dropDownItem)
                            End Select
                        End If
                    Next

                End If

            Else
                'if there is NodeString attributes
                nodeString = xmlNode.Attributes("NodeString").Value
                If nodeString IsNot Nothing Then

                    ' NodeString is an XPath run against _xmlDoc, not against this field's node.
                    ' The children of every matched node become items, in document order.
                    Dim xNodelist As XmlNodeList = _xmlDoc.SelectNodes(nodeString)
                    If xNodelist.Count > 0 Then
                        For j As Integer = 0 To xNodelist.Count - 1

                            For Each xBindingItem As XmlNode In xNodelist.Item(j).ChildNodes

                                ' KeyValue lists attribute names separated by commas. For
                                ' "ID,Code,Rate" the key is taken from the ID attribute, and
                                ' Values holds the ID, Code and Rate values in that order.
                                Dim xAttribute As String = xmlNode.Attributes("KeyValue").Value
                                Dim attributes() As String = xAttribute.Split(New Char() {","c})
                                ' The Integer length is treated as a Boolean, so any non-zero
                                ' length passes.
                                If attributes.Length Then
                                    Dim keyAttributeName As String = attributes(0)

                                    ' Each item node must carry the key attribute and a
                                    ' "Description" child element, whose inner text becomes the
                                    ' visible description.
                                    Dim dropDownItem As New DropDownFieldDataBoundValues() With {.Key = xBindingItem.Attributes.GetNamedItem(keyAttributeName).Value, .Description = xBindingItem.SelectSingleNode("Description").InnerText}
                                    dropDownItem.Values = New List(Of Object)
                                    dropDownItem.Values.Add(dropDownItem.Key)
                                    For intAttribute As Integer = 1 To attributes.Length - 1
                                        dropDownItem.Values.Add(xBindingItem.Attributes.GetNamedItem(attributes(intAttribute)).Value)
                                    Next
                                    .AddItem(dropDownItem)

                                End If
                            Next


                        Next
                    End If
                End If
            End If
            ' The databinding pass runs after all items are added and uses the same last-one-wins
            ' rule as the other field types.
            For Each node As XmlNode In xmlNode.ChildNodes
                If Not node.Attributes Is Nothing Then
                    Select Case node.Name.ToLower()

                        Case "databinding"
                            Dim property_field As String
                            Dim property_name As String = XmlUtil.GetAttributeValue("DataProperty", node, Nothing)
                            property_field = XmlUtil.GetAttributeValue("DataField", node, Nothing)

                            If Not String.IsNullOrEmpty(property_name) AndAlso Not String.IsNullOrEmpty(property_field) Then
                                If .DataPropertyAndFieldList.ContainsKey(property_name) Then
                                    .DataPropertyAndFieldList.Remove(property_name)
                                End If
                                .DataPropertyAndFieldList.Add(property_name, property_field)
                            End If

                    End Select
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' Used by Format OptionField
    ''' </summary>
    Private Function CreateDropDownField(ByVal controlId As String, ByVal xmlNode As XmlNode, Optional ByVal insertBlankOption As Boolean = False) As DropDownFieldControl
        ' The list width is set after populating, so it is DropdownControlWidth even when a Size
        ' attribute changed FieldSize.
        Dim fld As New DropDownFieldControl
        PopulateDropDownField(fld, xmlNode, controlId, insertBlankOption)
        fld.DropdownWidth = DropdownControlWidth
        Return fld
    End Function

    ''' <summary>
    ''' Get the value of the Browser Parameters in the current Layout Template
    ''' </summary>
    ''' <param name="ParamBrowserCtl">A browser field containing the field parameter</param>
    ''' <param name="ParamName">The parameter name of the field contained in the layout template</param>
    ''' <param name="ControlName">The control that contains the field parameter</param>
    Private Function GetBrowserParamValue(ByVal ParamBrowserCtl As Control, ByVal ParamName As String, ByVal ControlName As String) As Object
        ' The result stays Nothing when no layout has been loaded by PopulateLayoutXml.
        GetBrowserParamValue = Nothing
        If Not _layoutXml Is Nothing Then
            Dim ValueType As String
            ' The control must be a BrowserFieldControl; CType throws an InvalidCastException for
            ' any other type.
            Dim BrowserCodeValue As BrowserFieldControl = CType(ParamBrowserCtl, BrowserFieldControl)
            ' "ID" is the default when no matching field or parameter is found, and it leads to
            ' the Text value below.
            ValueType = "ID"

            Dim fieldList As XmlNodeList = _layoutXml.GetElementsByTagName("Field")
            If fieldList IsNot Nothing Then

                ' Only the first Field whose Name equals ControlName is examined; the outer loop
                ' stops after it whether or not a parameter matched.
                For Each field As XmlNode In fieldList
                    If Not IsNothing(XmlUtil.GetAttributeValue("Name", field, Nothing)) Then
                        If XmlUtil.GetAttributeValue("Name", field, Nothing) = ControlName Then
                            'Get the browser field parameter value
                            If field.ChildNodes.Count > 0 Then
                                For Each fieldParam As XmlNode In field.ChildNodes
                                    If XmlUtil.GetAttributeValue("Name", fieldParam, Nothing) = ParamName Then
                                        ' A matching parameter with no ValueType attribute sets
                                        ' ValueType to Nothing, which also ends in Text.
                                        ValueType = XmlUtil.GetAttributeValue("ValueType", fieldParam, Nothing)
                                        Exit For
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    End If
                Next
            End If

            If Not IsNothing(ValueType) Then
                ' The comparison ignores case, so "CODE" or "code" return the Code property. "ID",
                ' for example, returns Text.
                If ValueType.ToLower = "Code".ToLower Then
                    GetBrowserParamValue = BrowserCodeValue.Code
                Else
                    GetBrowserParamValue = BrowserCodeValue.Text
                End If
            Else
                GetBrowserParamValue = BrowserCodeValue.Text
            End If
        End If

    End Function

#End Region

#Region "ValidateForm"

    ''' <summary>
    ''' Returns True only when no visible mandatory control is unfulfilled and
    ''' ValidateSecurityLevelControl leaves err empty. Otherwise it shows all errors in one message
    ''' and returns False.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim errMandatory As String = OfficeCore.Term.String(1795, "Mandatory")
        Dim mandatoryErrorControls As New List(Of String)
        Me.InternalValidateForm(Me, mandatoryErrorControls)

        Dim errMsg As New System.Text.StringBuilder

        ' Each missing field adds a line such as "Mandatory: Subject", in the order the controls
        ' were found.
        If mandatoryErrorControls.Count > 0 Then
            For i As Integer = 0 To mandatoryErrorControls.Count - 1
                errMsg.Append(errMandatory)
                errMsg.Append(": ")
                errMsg.Append(mandatoryErrorControls(i))
                errMsg.Append(vbCrLf)
            Next
            ' The main panel takes priority: the additional panel is only expanded here when the
            ' main panel has nothing unfulfilled.
            If Me.MainPanelHasUnfulfilledMandatoryFields Then
                'Expand panel if panel is collapsed
                If Me.xppnlMainFields.PanelState = Free.XPPanelState.Collapsed Then
                    Me.xppnlMainFields.PanelState = Free.XPPanelState.Expand
                End If
            Else
                If Me.AdditionalPanelHasUnfulfilledMandatoryFields Then
                    'Expand panel if panel is collapsed
                    If Me.xppnlAdditionalFields.PanelState = Free.XPPanelState.Collapsed Then
                        Me.xppnlAdditionalFields.PanelState = Free.XPPanelState.Expand
                    End If
                End If
            End If
        End If

        Dim err As String = String.Empty
        ' Security level errors are appended after the mandatory lines, and the additional panel
        ' is expanded whatever its current state.
        If Not ValidateSecurityLevelControl(err) Then
            errMsg.Append(err)
            errMsg.Append(vbCrLf)
            'Expand panel if panel is collapsed
            Me.xppnlAdditionalFields.PanelState = Free.XPPanelState.Expand
        End If

        If mandatoryErrorControls.Count = 0 AndAlso String.IsNullOrEmpty(err) Then
            Return True
        Else
            OfficeUIHelper.ShowMessage(errMsg.ToString(), OfficeUIHelper.MessageType.Error, False)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Walks the control tree depth-first and adds the caption, or the Name when there is no
    ''' caption, of every visible mandatory control whose condition is not met.
    ''' </summary>
    Private Sub InternalValidateForm(ByRef ctrl As Control, ByRef mandatoryErrorControls As List(Of String))
        For Each c As Control In ctrl.Controls
            ' Hidden containers are still descended into, but in Windows Forms a child reports
            ' Visible as False while its parent is hidden, so those children are not checked.
            If c.Visible Then
                If TypeOf c Is Interfaces.IMandatoryControl Then
                    Dim ctl As Interfaces.IMandatoryControl = CType(c, Interfaces.IMandatoryControl)
                    If Not ctl.MandatoryConditionFulfilled Then
                        If TypeOf c Is Interfaces.ICaptionedControl Then
                            mandatoryErrorControls.Add(CType(c, Interfaces.ICaptionedControl).Caption)
                        Else
                            mandatoryErrorControls.Add(c.Name)
                        End If
                    End If
                    ctl = Nothing
                End If
            End If
            ' Recursion uses the same list, so errors from nested panels are gathered in tree
            ' order.
            If c.HasChildren Then
                Me.InternalValidateForm(c, mandatoryErrorControls)
            End If
        Next

    End Sub

#End Region

#Region "Generic Methods"

    ''' <summary>
    ''' Loads the layout XML for a document type. The type must not be Nothing, since Equals is
    ''' called on it.
    ''' </summary>
    Private Sub PopulateLayoutXml(ByVal type As String)
        'Reload is necessary only when the type of the content has changed.
        If type.Equals(_layoutXmlType) Then
            ' Requesting the same type twice, for example "12" and then "12", returns at once and
            ' keeps the loaded layout.
            Exit Sub
        End If

        'Retrieving the translated Layout
        _layoutXml = WebUtil.RetrieveXml(_saveDocumentParams.Data.ServerURL & _
            "docs/DocXMLWordMerge.aspx?Compress=1&Topic=OFFICEDOCUMENTTYPE&TYPEID=" & type)

        ' The type is recorded only after RetrieveXml returns, so a retrieval that throws leaves
        ' the old type and the next call tries again.
        _layoutXmlType = type

    End Sub

    ''' <summary>
    ''' When several items are saved at once, this hides the subject, the follow-up check box and
    ''' the known-recipients panel. It unchecks the follow-up and makes the subject not mandatory.
    ''' Nothing is restored when saving a single item.
    ''' </summary>
    Private Sub CheckForMultipleSave()
        If _isMultiple Then
            Me.textFieldSubject.Visible = False
            Me.checkFieldFollowUp.Checked = False
            Me.checkFieldFollowUp.Visible = False
            Me.pnlKnownRecipients.Visible = False
            ' InternalValidateForm already skips hidden controls; clearing Mandatory as well keeps
            ' the subject from being required if it is shown again.
            Me.textFieldSubject.Mandatory = False
        End If
    End Sub

#End Region

End Class
