#Region " Imports "

Imports OfficeCore = BrimeDor.Office.PlugInModel
Imports System.Web
Imports BrimeDor.Office.Controls.Interfaces
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Controls.Free

#End Region

Partial Public Class SaveAsDocument
    Inherits Form

#Region " Private Methods "

    ''' <summary>
    ''' Calls are counted and must each be matched by Unfreeze. Only the first call takes a
    ''' screenshot of the client area and lays it over the form, so control changes underneath
    ''' stay hidden until the last Unfreeze.
    ''' </summary>
    Private Sub Freeze()
        _freezeCount += 1
        If _freezeCount > 1 Then
            Return
        End If

        Me.SuspendLayout()
        Cursor = Cursors.WaitCursor

        _freezePictureBox = New PictureBox()
        _freezePictureBox.Size = New Point(Me.Width, Me.Height)
        _freezePictureBox.Location = New Point(0, 0)

        Dim screenGraphics As Graphics = Me.CreateGraphics()
        Dim c As Rectangle = Me.ClientRectangle
        _freezePictureBox.Image = New Bitmap(c.Width, c.Height, screenGraphics)
        screenGraphics.Dispose()

        Dim g As Graphics = Graphics.FromImage(_freezePictureBox.Image)
        g.CopyFromScreen(Me.PointToScreen(New Point(c.Left, c.Top)), New Point(0, 0), New Size(c.Width, c.Height))
        g.Dispose()

        Me.Controls.Add(_freezePictureBox)
        _freezePictureBox.BringToFront()

        ' Lets the overlay paint before the caller starts the work it is meant to hide.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Extra calls at count zero do nothing. With force, the overlay is removed at once,
    ''' whatever the nesting depth.
    ''' </summary>
    Private Sub Unfreeze(Optional ByVal force As Boolean = False)
        If _freezeCount = 0 Then
            Return
        End If

        _freezeCount -= 1
        If force Then
            _freezeCount = 0
        End If

        If _freezeCount > 0 Then
            Return
        End If

        Me.Controls.Remove(_freezePictureBox)
        Dim overlayImage As Image = _freezePictureBox.Image
        _freezePictureBox.Image = Nothing
        _freezePictureBox.Dispose()
        _freezePictureBox = Nothing
        If overlayImage IsNot Nothing Then overlayImage.Dispose()

        If _freezeCount = 0 Then
            ' ResizeForm returns early while the count is above zero, so the layout changes
            ' made during the freeze are applied here, after the count reaches zero.
            ResizeForm()
        End If

        Me.Cursor = Cursors.Default
        ' Pairs with the SuspendLayout in the first Freeze call.
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Every linked field is first reset, then made mandatory by the security level, the edit
    ''' entity and the view and edit reference points. The rules only add: a field stays
    ''' mandatory if any one of them requires it. Fields not on the form are skipped silently.
    ''' </summary>
    Private Sub EvaluateMandatoryControls()
        Dim temp As String

        'Set default state
        'Use the updated custom access classes for correct mandatory state.
        If Me.Controls.Find("AssociatCode", True).Count <> 0 Then DirectCast(Me.Controls.Find("AssociatCode", True)(0), BrowserFieldControl).ResetMandatoryState()
        If Me.Controls.Find("ItemSerialNumber", True).Count <> 0 Then DirectCast(Me.Controls.Find("ItemSerialNumber", True)(0), BrowserFieldControl).ResetMandatoryState()
        If Me.Controls.Find("Item", True).Count <> 0 Then DirectCast(Me.Controls.Find("Item", True)(0), BrowserFieldControl).ResetMandatoryState()
        If Me.Controls.Find("ProjectNr", True).Count <> 0 Then DirectCast(Me.Controls.Find("ProjectNr", True)(0), BrowserFieldControl).ResetMandatoryState()
        If Me.Controls.Find("Person", True).Count <> 0 Then DirectCast(Me.Controls.Find("Person", True)(0), BrowserFieldControl).ResetMandatoryState()

        ' With no security level selected, all fields stay reset, and the rights panels are
        ' not evaluated either.
        If dropdownSecurity.SelectedIndex = -1 Then Exit Sub            'When user deliberately removes the index of the dropdown


        'Security
        temp = dropdownSecurity.SelectedKey
        Select Case temp
            Case SecurityLevel.CustomerSpecific, SecurityLevel.PartnerSpecific                  'Account
                If Me.Controls.Find("AssociatCode", True).Count <> 0 Then DirectCast(Me.Controls.Find("AssociatCode", True)(0), BrowserFieldControl).Mandatory = True
            Case SecurityLevel.ResourceSpecific                                                    'User
                If Me.Controls.Find("Person", True).Count <> 0 Then DirectCast(Me.Controls.Find("Person", True)(0), BrowserFieldControl).Mandatory = True
            Case SecurityLevel.ProjectSpecific                                                  'Project
                If Me.Controls.Find("ProjectNr", True).Count <> 0 Then DirectCast(Me.Controls.Find("ProjectNr", True)(0), BrowserFieldControl).Mandatory = True
        End Select

        'Rights View default
        If rightsEdit.RightsControl.Visible Then
            temp = rightsEdit.RightsControl.SelectedKey

            'Entity
            Select Case temp
                Case ContextTypes.Project                                                               'Project
                    If Me.Controls.Find("ProjectNr", True).Count <> 0 Then DirectCast(Me.Controls.Find("ProjectNr", True)(0), BrowserFieldControl).Mandatory = True
            End Select
        End If


        'Rights view
        If rightsView.ReferencePointControl.Visible Then
            'Reference point
            temp = rightsView.ReferencePointControl.SelectedKey
            ' Reference point keys A, I, P, R and S map to fields; C and any unknown key leave
            ' the fields as reset.
            Select Case temp
                Case "A"                                                'Account
                    If Me.Controls.Find("AssociatCode", True).Count <> 0 Then DirectCast(Me.Controls.Find("AssociatCode", True)(0), BrowserFieldControl).Mandatory = True
                Case "C"                                                'No Control
                    'Do Nothing
                Case "I"                                                'Item
                    If Me.Controls.Find("Item", True).Count <> 0 Then DirectCast(Me.Controls.Find("Item", True)(0), BrowserFieldControl).Mandatory = True
                Case "P"                                                'Project
                    If Me.Controls.Find("ProjectNr", True).Count <> 0 Then DirectCast(Me.Controls.Find("ProjectNr", True)(0), BrowserFieldControl).Mandatory = True
                Case "R"                                                'Person
                    If Me.Controls.Find("Person", True).Count <> 0 Then DirectCast(Me.Controls.Find("Person", True)(0), BrowserFieldControl).Mandatory = True
                Case "S"                                                'Item and Batch number
                    If Me.Controls.Find("Item", True).Count <> 0 Then DirectCast(Me.Controls.Find("Item", True)(0), BrowserFieldControl).Mandatory = True
                    If Me.Controls.Find("ItemSerialNumber", True).Count <> 0 Then DirectCast(Me.Controls.Find("ItemSerialNumber", True)(0), BrowserFieldControl).Mandatory = True
            End Select
        End If

        'Rights edit
        If rightsEdit.ReferencePointControl.Visible Then
            'Reference point
            temp = rightsEdit.ReferencePointControl.SelectedKey
            Select Case temp
                Case "A"                                                'Account
                    If Me.Controls.Find("AssociatCode", True).Count <> 0 Then DirectCast(Me.Controls.Find("AssociatCode", True)(0), BrowserFieldControl).Mandatory = True
                Case "C"                                                'No Control
                    'Do Nothing
                Case "I"                                                'Item
                    If Me.Controls.Find("Item", True).Count <> 0 Then DirectCast(Me.Controls.Find("Item", True)(0), BrowserFieldControl).Mandatory = True
                Case "P"                                                'Project
                    If Me.Controls.Find("ProjectNr", True).Count <> 0 Then DirectCast(Me.Controls.Find("ProjectNr", True)(0), BrowserFieldControl).Mandatory = True
                Case "R"                                                'Person
                    If Me.Controls.Find("Person", True).Count <> 0 Then DirectCast(Me.Controls.Find("Person", True)(0), BrowserFieldControl).Mandatory = True
                Case "S"                                                'Item and Batch number
                    If Me.Controls.Find("Item", True).Count <> 0 Then DirectCast(Me.Controls.Find("Item", True)(0), BrowserFieldControl).Mandatory = True
                    If Me.Controls.Find("ItemSerialNumber", True).Count <> 0 Then DirectCast(Me.Controls.Find("ItemSerialNumber", True)(0), BrowserFieldControl).Mandatory = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Update data fields from browserfield custom settings.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Copy data from controls that are configured in Custom Access.
    ''' A copy from Control  = Consignator=123     
    ''' </remarks>
    Private Sub BrowserButtonClick(ByVal sender As Object, ByVal e As System.EventArgs, ByRef GetEventOnControl As Boolean)

        Dim browserField As BrowserFieldControl
        ' Throws if the sender is not a BrowserFieldControl.
        browserField = DirectCast(sender, BrowserFieldControl)


        'Set doc type and send it to querystring of browsers
        If browserField.UseParamExtra Then
            ' The browser query gets the numeric document type, which is 0 when none is chosen
            ' yet.
            browserField.ParamExtra = _saveDocumentParams.Data.Type.ToString
        End If


        Dim tmp As String
        Dim txt As String
        Dim referedCtrl As System.Windows.Forms.Control


        'Reset when Canceled or Cleared
        If browserField.ParamControlIdBrowser.Count > 0 Then
            ' Each entry has the form "target=sourceControlName". When the source has a value,
            ' the entry is passed to the browser as "target;value".
            For Each item As String In browserField.ParamControlIdBrowser
                tmp = Nothing
                'Controlname = Value retrieved from
                'BrowserControl = doc_2001=ContACC 

                If InStr(item, "=", CompareMethod.Binary) > 0 Then
                    ' Only the text between the first and second "=" is used as the control
                    ' name.
                    tmp = item.Split("=")(1)
                End If

                'Is re-set or emptied by user
                If Not String.IsNullOrEmpty(tmp) Then

                    'Retrieve reference control
                    '-----------------
                    'ContACC
                    referedCtrl = Nothing
                    ' The search includes nested controls; the first match wins.
                    If Me.Controls.Find(tmp, True).Length > 0 Then
                        referedCtrl = Me.Controls.Find(tmp, True)(0)
                    End If

                    If Not IsNothing(referedCtrl) Then

                        ' A source control that is neither a browser field nor a dropdown
                        ' matches no case, so the entry is added below unchanged in its
                        ' "target=source" form.
                        Select Case True
                            Case TypeOf referedCtrl Is BrowserFieldControl

                                txt = String.Empty
                                ' The key is compared case-insensitively. "id" takes Code or
                                ' SelectedValue; "code" and any other key take Text or
                                ' SelectedKey.
                                Select Case browserField.ParamControlIdKey.ToLower
                                    Case "id"
                                        If Not String.IsNullOrEmpty(DirectCast(referedCtrl, BrowserFieldControl).Code) Then txt = DirectCast(referedCtrl, BrowserFieldControl).Code
                                    Case "code"
                                        If Not String.IsNullOrEmpty(DirectCast(referedCtrl, BrowserFieldControl).Text) Then txt = DirectCast(referedCtrl, BrowserFieldControl).Text
                                    Case Else
                                        If Not String.IsNullOrEmpty(DirectCast(referedCtrl, BrowserFieldControl).Text) Then txt = DirectCast(referedCtrl, BrowserFieldControl).Text
                                End Select

                                If Not String.IsNullOrEmpty(txt) Then
                                    'Contact_Acc=123
                                    item = item.Split("=")(0) & ";" & txt
                                Else
                                    ' A blank source value adds no parameter for this entry.
                                    Continue For
                                End If

                            Case TypeOf referedCtrl Is DropDownFieldControl

                                txt = String.Empty
                                Select Case browserField.ParamControlIdKey.ToLower
                                    Case "id"
                                        If Not String.IsNullOrEmpty(DirectCast(referedCtrl, DropDownFieldControl).SelectedValue) Then txt = DirectCast(referedCtrl, DropDownFieldControl).SelectedValue.ToString
                                    Case "code"
                                        If Not String.IsNullOrEmpty(DirectCast(referedCtrl, DropDownFieldControl).SelectedKey) Then txt = DirectCast(referedCtrl, DropDownFieldControl).SelectedKey.ToString
                                    Case Else
                                        If Not String.IsNullOrEmpty(DirectCast(referedCtrl, DropDownFieldControl).SelectedKey) Then txt = DirectCast(referedCtrl, DropDownFieldControl).SelectedKey.ToString
                                End Select

                                If Not String.IsNullOrEmpty(txt) Then
                                    'Contact_Acc=123
                                    item = item.Split("=")(0) & ";" & txt
                                Else
                                    Continue For
                                End If

                        End Select

                        ' Only calvetro duplicates are skipped. The same target with a different
                        ' value is added next to the earlier entry.
                        If Not browserField.ParamBrowser.Contains(item) Then browserField.ParamBrowser.Add(item)
                    End If
                End If
            Next
        End If

    End Sub

#End Region


#Region "Events of the form"

    ''' <summary>
    ''' Handles the FormClosing event of the SaveAsDocument control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.Windows.Forms.FormClosingEventArgs" /> instance containing the event data.</param>
    Private Sub SaveAsDocument_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Handles the Load event of the SaveAsDocument control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub SaveAsDocument_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only expanded panels are changed, so no Collapsed event fires for a panel that is
        ' already collapsed.
        If xppnlMainFields.PanelState = XPPanelState.Expanded Then xppnlMainFields.PanelState = XPPanelState.Collapsed
        If xppnlAdditionalFields.PanelState = XPPanelState.Expanded Then xppnlAdditionalFields.PanelState = XPPanelState.Collapsed
        If xppnlTagging.PanelState = XPPanelState.Expanded Then xppnlTagging.PanelState = XPPanelState.Collapsed
        If xppnlRights.PanelState = XPPanelState.Expanded Then xppnlRights.PanelState = XPPanelState.Collapsed

        PrepareForm()
        PrepareDocumentSaveAsModePanel()
        PrepareButtonsPanel()
        PrepareDocumentTypePanel()

        ' A type of 0 means no document type is chosen yet; the type and parent fields then
        ' use the NoType handlers.
        If _saveDocumentParams.Data.Type = 0 Then
            'Enable if type has not been selected
            RemoveHandler browseFieldDocumentType.ValuesChanged, AddressOf browseFieldDocumentType_ValuesChanged
            AddHandler browseFieldDocumentType.BrowserField_OnChangeAfter, AddressOf browseFieldDocumentType_ValuesChanged_NoType
            ' The handler is removed before the alternative is added, so the field never runs
            ' both, or the same one twice.
            RemoveHandler browseFieldParent.ValuesChanged, AddressOf browseFieldParent_ValuesChanged               'Fixed custom filter bug            
            AddHandler browseFieldParent.ValuesChanged, AddressOf browseFieldParent_ValuesChanged_NoType           'Fixed custom filter bug              
            ShowFormWithNoType(True)
            PopulateLayoutXml(_saveDocumentParams.Data.Type.ToString)

            ' Layout is suspended while the panels are built, so the form is not re-laid out
            ' after each step.
            SuspendLayout()
            PrepareMandatoryFieldsPanel()
            PrepareMainDocument()
            PrepareFollowUpPanel()
            PrepareAutoMapControl()

            CheckForMultipleSave()


            ResumeLayout()

            textFieldSubject.Text = _saveDocumentParams.Data.Subject
            checkFieldFollowUp.Checked = _saveDocumentParams.FollowUp
            browseFieldDocumentType.Enabled = True
            browseFieldParent.Enabled = True


        Else
            PopulateControls(False)
        End If

        'Set the mode
        Select Case _saveDocumentParams.SaveAsMode
            Case SaveAsModes.ExistingDocument

                If Me.Controls.Find("OptExisting", True).Count > 0 Then
                    optFieldDocumentSaveAsMode_OptionsFieldChanged(Me.Controls.Find("OptExisting", True)(0), Nothing)
                End If

            Case SaveAsModes.NewDocument

                If Me.Controls.Find("OptNewDoc", True).Count > 0 Then
                    optFieldDocumentSaveAsMode_OptionsFieldChanged(Me.Controls.Find("OptNewDoc", True)(0), _
                                                                   Nothing)
                End If

            Case SaveAsModes.NewVersion

                If Me.Controls.Find("OptNewVersion", True).Count > 0 Then
                    optFieldDocumentSaveAsMode_OptionsFieldChanged(Me.Controls.Find("OptNewVersion", True)(0), _
                                                                   Nothing)
                End If
        End Select

        If Not _isEmbeded Then

            'Positioning of the window
            'Estimate first that the button line is located almost half of the screen.
            Me.Top = ((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 3)
            If Me.Top < 10 Then Me.Top = 10

            ' Centres the form horizontally. Example: screen 1920, form 800 gives left 560.
            Me.Left = ((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)

        End If

        If optFieldDocumentSaveAsMode.Visible Then
            optFieldDocumentSaveAsMode.Focus()
        Else
            textFieldSubject.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Handles the Resize event of the SaveAsDocument control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub SaveAsDocument_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Setting Width here raises Resize once more, and that second call passes the check.
        If Me.Width < MinimalFormWidth Then
            Me.Width = MinimalFormWidth
        End If

    End Sub

    ''' <summary>
    ''' Handles the Shown event of the SaveAsDocument control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub SaveAsDocument_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Expanding or collapsing here goes through the accordion handlers, so only one panel
        ' ends up open.
        If (ilpnlMainFields.Enabled) Then

            If xppnlAdditionalFields.Visible Then
                If xppnlAdditionalFields.PanelState = XPPanelState.Expanded Then
                    xppnlAdditionalFields.PanelState = XPPanelState.Collapsed
                End If
            End If
        End If

        'Collapse if not needed
        If xppnlRights.Visible Then
            xppnlRights.PanelState = XPPanelState.Collapsed
        End If

        'Fix bug PLUGINSI-139: Error field displayed on additional fields.
        If AdditionalPanelHasUnfulfilledMandatoryFields() Then
            If xppnlAdditionalFields.PanelState = XPPanelState.Collapsed Then
                xppnlAdditionalFields.PanelState = XPPanelState.Expanded
            End If
        Else
            'Expand the additional panel when it holds one of the error fields.
            If _errorFields IsNot Nothing Then

                Dim field As Boolean = False
                Dim ctrl As Control
                Dim col As String

                For Each ctrl In ilpnlAdditionalFields.Controls
                    If TypeOf ctrl Is IDataBoundControl Then
                        With DirectCast(ctrl, IDataBoundControl)
                            ' Matches the error fields against the bound column names of each
                            ' control in the additional panel.
                            For Each col In .DataPropertyAndFieldList.Values
                                If _errorFields.Contains(col) Then
                                    field = True
                                    Exit For
                                End If
                            Next
                        End With
                    End If
                Next
                ' Cleared so the error fields open the panel only on this showing.
                _errorFields = Nothing

                If field AndAlso xppnlAdditionalFields.PanelState = XPPanelState.Collapsed Then
                    xppnlAdditionalFields.PanelState = XPPanelState.Expanded
                End If
            End If
        End If

        'Gets and sets the current security level.
        dropdownSecurity.DropDownTextFieldText = SaveDocumentParameters.Data.SecurityLevel.ToString

        'If keepForm is true this cause that the form stays opened and the message is not displayed unless we force it to be visible
        'If cancel or any error causes to close the form this should not trigger an error
        If Not String.IsNullOrEmpty(_message) Then
            ' A message set before the form was shown is displayed with the form visible; the
            ' previous visibility is restored afterwards.
            Dim prevVisibleState As Boolean = Visible

            If Not prevVisibleState Then
                Visible = True
            End If

            OfficeUIHelper.ShowMessage(_message, _messageType, False)

            Visible = prevVisibleState

            ' Cleared so the message is shown only once.
            _message = String.Empty
            _messageType = OfficeUIHelper.MessageType.Information
        End If

    End Sub



#End Region

    ''' <summary>
    ''' Handles the BrowserField_OnChangeAfter event of the All BrowserFieldControl controls.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    ''' <remarks></remarks>
    Private Sub BrowserField_OnChangeAfter(ByVal sender As Object, ByVal e As EventArgs)
        '[LS700-2214] Removed multiple save checks

    End Sub

#Region "Form parts"


    ''' <summary>
    ''' Changes the captionfont recursively.
    ''' </summary>
    ''' <param name="control">The control.</param>
    ''' <param name="font">The font to change to.</param>
    Private Sub ChangeFonts(ByVal control As Control, ByVal font As Font)

        ' Walks the whole control tree depth-first; only captioned controls get the font.
        For Each ctrl As Control In control.Controls
            If TypeOf ctrl Is ICaptionedControl Then
                DirectCast(ctrl, ICaptionedControl).CaptionFont = font
            End If

            ' recurse
            If ctrl.Controls.Count > 0 Then
                ChangeFonts(ctrl, font)

            End If
        Next
    End Sub

    Private Sub xppnlSaveAsDocument_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles xppnlSaveAsDocument.Resize

        'When this panel is resizing, sometimes the height of the main window
        'becomes negative. This trick makes sure that no error is being raised.
        If Me.Height < 1 Then
            Me.Height = 1
        End If
    End Sub

#Region "Resizing and moving panels"

    ''' <summary>
    ''' Handles the Collapsed event of the xppnlMainFields, xppnlAdditionalFields, xppnlRights and xppnlTagging controls.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub XPPanel_Collapsed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xppnlMainFields.Collapsed, xppnlAdditionalFields.Collapsed, xppnlTagging.Collapsed, xppnlRights.Collapsed
        ' Setting PanelState inside ResizeForm or XPPanel_Expanded raises Collapsed again, so
        ' this flag stops re-entry. While it is set, ResizeForm also skips re-expanding the
        ' main panel, so a user collapsing the last open panel can leave every panel
        ' collapsed.
        If _isCollapsingPanels Then Exit Sub
        _isCollapsingPanels = True

        ResizeForm()

        _isCollapsingPanels = False
    End Sub

    ''' <summary>
    ''' Handles the Expanded event of the xppnlMainFields, xppnlAdditionalFields, xppnlRights and xppnlTagging controls.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub XPPanel_Expanded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xppnlMainFields.Expanded, xppnlAdditionalFields.Expanded, xppnlTagging.Expanded, xppnlRights.Expanded
        ' Accordion rule: only the panel that raised Expanded stays open. Collapsing the
        ' others below raises their Collapsed events, which can run ResizeForm before the
        ' final call here.
        If _isExpandingPanels Then Exit Sub
        _isExpandingPanels = True

        'Collapse all the other visible panels that are expanded
        If sender IsNot xppnlMainFields Then
            If xppnlMainFields.Visible AndAlso xppnlMainFields.PanelState = XPPanelState.Expanded Then
                xppnlMainFields.PanelState = XPPanelState.Collapsed
            End If
        End If

        If sender IsNot xppnlAdditionalFields Then
            If xppnlAdditionalFields.Visible AndAlso xppnlAdditionalFields.PanelState = XPPanelState.Expanded Then
                xppnlAdditionalFields.PanelState = XPPanelState.Collapsed
            End If
        End If

        If sender IsNot xppnlRights Then
            If xppnlRights.Visible AndAlso xppnlRights.PanelState = XPPanelState.Expanded Then
                xppnlRights.PanelState = XPPanelState.Collapsed
            End If
        End If

        If Not sender Is xppnlTagging AndAlso xppnlTagging.Visible AndAlso xppnlTagging.PanelState = XPPanelState.Expanded Then
            xppnlTagging.PanelState = XPPanelState.Collapsed
        End If

        ResizeForm()

        _isExpandingPanels = False
    End Sub

    ''' <summary>
    ''' Handles the PanelStateChange event of the xppnlMainFields, xppnlAdditionalFields, xppnlRights and xppnlTagging controls.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub XPPanel_PanelStateChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xppnlMainFields.PanelStateChange, xppnlAdditionalFields.PanelStateChange, xppnlTagging.PanelStateChange, xppnlRights.PanelStateChange

    End Sub

    ''' <summary>
    ''' Resizes the form.
    ''' </summary>
    Private Sub ResizeForm(Optional ByVal forceResize As Boolean = False)

        'Don't resize while the form is in a freeze state
        If (_freezeCount > 0 And Not forceResize) Then Return


        Dim tempFormHeight As Integer
        Dim extraFormHeight As Integer = 8
        Dim bottomMargin As Integer

        bottomMargin = 10
        Dim space As Integer = xppnlSaveAsDocument.PanelSpacing
        Dim resizedPanelHeights As Integer

        'When all panels are collapsed >> General panel is expanded.
        If Not _isCollapsingPanels AndAlso xppnlTagging.PanelState = XPPanelState.Collapsed AndAlso xppnlMainFields.PanelState = XPPanelState.Collapsed AndAlso xppnlAdditionalFields.PanelState = XPPanelState.Collapsed AndAlso xppnlRights.PanelState = XPPanelState.Collapsed Then
            xppnlMainFields.PanelState = XPPanelState.Expanded
        End If

        'Add the height of each visible panel with its spacing.
        resizedPanelHeights = 0

        If xppnlRights.Visible Then
            ' Each visible panel adds its current height plus spacing above and below; hidden
            ' panels add nothing. Example: visible panels of 200 and 30 with spacing 4 give
            ' 230 + 16 = 246.
            resizedPanelHeights += xppnlRights.Height + (space * 2)
        End If

        If xppnlTagging.Visible Then
            resizedPanelHeights += xppnlTagging.Height + (space * 2)
        End If

        If xppnlAdditionalFields.Visible Then
            resizedPanelHeights += xppnlAdditionalFields.Height + (space * 2)
        End If

        If xppnlMainFields.Visible Then
            resizedPanelHeights += xppnlMainFields.Height + (space * 2)
        End If

        'Resize the grayLine
        pnlGrayLineSeparator1.Width = xppnlMainFields.Width

        'Set the height so that there is no empty space in the form
        xppnlSaveAsDocument.Height = resizedPanelHeights

        ' Form height is the panel stack plus buttons and fixed margins. Example: top 60,
        ' panel stack 246, buttons 40, spacing 4 gives 60 + 246 + 40 + 8 + 10 + 4 = 368.
        tempFormHeight = xppnlSaveAsDocument.Top + xppnlSaveAsDocument.Height + pnlControlButtons.Height + extraFormHeight + bottomMargin + space

        'Prevent flickering
        Me.Height = tempFormHeight

    End Sub

    ''' <summary>
    ''' Handles the Click event of the btnAdd control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        'Add picked tag and clear textFieldMyTags.
        If textFieldMyTags.Text.Length > 0 Then
            ' Every comma-separated part counts as a tag, empty parts included: "a,b," counts
            ' 3. A total equal to the maximum is allowed; above it nothing is added and the
            ' typed text is kept.
            If (textFieldMyTags.Text.Split(",").Length + ctlTagsToUse.TagsCount) > OfficeCore.Setting.MaximumTagsPerDocument Then
                OfficeUIHelper.ShowMessage(OfficeCore.Term.String(36561, "Number of selected tags exceed maximum number of tags allowed."), OfficeUIHelper.MessageType.Error, False)
            Else
                ctlTagsToUse.AddTag(textFieldMyTags.Text.Split(","))
                textFieldMyTags.Text = ""
            End If
        End If

    End Sub

#End Region

#Region "Tagging"

    ''' <summary>
    ''' Handles the TagRemoved event of the ctlMyTags and ctlPopularTags controls.
    ''' </summary>
    ''' <param name="tagName">Name of the tag.</param>
    Private Sub ctlMyTags_TagRemoved(ByVal tagName As String) Handles ctlMyTags.TagRemoved, ctlPopularTags.TagRemoved
        ' A tag removed from this list becomes available again in the tags-to-use list.
        ctlTagsToUse.AddTag(tagName)
    End Sub

#End Region

#End Region

End Class
