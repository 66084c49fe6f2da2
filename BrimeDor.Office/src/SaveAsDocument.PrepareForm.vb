' Builds and drives the "Save as" dialog for a document. The constructors clone the incoming save
' parameters, so the form edits a working copy while the original stays available for restoring
' type, parent and corporate tags. PrepareForm sets captions and sizes and downloads the layout
' XML from the server. The panel preparers build the save-as-mode options and the document type
' browse field from layout XML for the current type. Mode and type change handlers write into the
' working copy and repopulate the controls between Freeze and Unfreeze calls. Until a type is
' chosen, the type-less layout hides the type-dependent panels and disables saving.
Imports System.Windows.Forms
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.Controls.Free
Imports BrimeDor.Office.Client.UI

Imports BrimeDor.Office.OfficeModel.DocumentModel

Partial Public Class SaveAsDocument
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

#Region "Fields"


    ''' <summary>
    ''' True when the helper has more than one selected item; the embedding constructor overwrites
    ''' it with the embedded flag. While true, the type change handler skips account mapping and the
    ''' known-recipients link.
    ''' </summary>
    Private _isMultiple As Boolean = False
    Private _isEmbeded As Boolean = False

    Private _layoutXmlType As String = String.Empty
    Private _maxSecurityLevel As Integer = 0
    Private _termSeparator As String = String.Empty

    ''' <summary>
    ''' Contains the current selected value from BrowseFieldControl Account
    ''' <remarks>This field is set in the selection proces of the BrowseFieldControl</remarks>
    ''' </summary>
    Private _browseFieldAccountCurrentCode As String = String.Empty
    ''' <summary>
    ''' Contains the current selected value from DropdownControl Assortment
    ''' </summary>
    Private _dropdownAssortmentCurrentDescription As String = String.Empty
    ''' <summary>
    ''' Contains the current selected value from BrowseFieldControl Item
    ''' </summary>
    Private _browseFieldItemCurrentCode As String = String.Empty
    ''' <summary>
    ''' Set back to -1 whenever the document type changes and the corporate tags are cleared.
    ''' </summary>
    Private _corpTagsCount As Integer = -1
    Private _linkLabelClicked As Boolean = False
    Private _populatingControls As Boolean = False

    Private _freezeCount As Integer = 0

#End Region

#Region "Properties"

    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property

    Public Property ErrorFields() As List(Of String)
        Get
            Return _errorFields
        End Get
        Set(ByVal value As List(Of String))
            _errorFields = value
        End Set
    End Property

    ''' <summary>
    ''' Treats a Nothing list the same as an empty one, so callers need no null check before asking
    ''' whether errors exist.
    ''' </summary>
    Private ReadOnly Property HasErrors() As Boolean
        Get
            If ErrorFields Is Nothing OrElse ErrorFields.Count <= 0 Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Property MessageType() As OfficeUIHelper.MessageType
        Get
            Return _messageType
        End Get
        Set(ByVal value As OfficeUIHelper.MessageType)
            _messageType = value
        End Set
    End Property

    Public ReadOnly Property SaveDocumentParameters() As DocumentHelper.SaveDocumentParameters
        Get
            Return _saveDocumentParams
        End Get
    End Property

    ''' <summary>
    ''' Looks up DocumentController.Current() again on every access rather than keeping a reference.
    ''' </summary>
    Private ReadOnly Property DocumentController() As OfficeModel.DocumentModel.DocumentController
        Get
            Dim docHandler As OfficeModel.DocumentModel.DocumentController = OfficeModel.DocumentModel.DocumentController.Current()
            Return docHandler
        End Get
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' Sets up only the designer controls and the message; the save parameters, data collection and
    ''' mandatory providers stay unset, so the panel and handler methods need the parameterised
    ''' constructor.
    ''' </summary>
    Friend Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _message = String.Empty
    End Sub

    Sub New(ByRef uiHelper As OfficeUIHelper, ByVal saveDocumentParams As DocumentHelper.SaveDocumentParameters)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _originalSaveDocumentParams = saveDocumentParams
        ' Edits go to this clone, while _originalSaveDocumentParams keeps the caller's object for
        ' restoring type, parent and tags.
        _saveDocumentParams = saveDocumentParams.Clone()
        ' The data collection wraps the clone's Data, not the original's.
        _dataCollection = New OfficeModel.DocumentModel.Data.DocumentDataCollection(_saveDocumentParams.Data)
        _uiHelper = uiHelper
        ' The IsNothing test comes first, so a helper without a selection counts as single rather
        ' than failing on Count.
        _isMultiple = Not IsNothing(uiHelper.SelectedItems) AndAlso uiHelper.SelectedItems.Count > 1
        _mandatoryProvider = New Controls.MandatoryProvider
        _mandatoryMessage = OfficeCore.Term.String(1795, "Mandatory")
        ' Remove all error messages
        _message = String.Empty

        ' Alternate mandatory provider
        _alternateMandatoryProvider = New Controls.MandatoryProvider(True)

        'EXA-33062: Set the 'DoubleBuffered' style to remove flickering
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    ''' <summary>
    ''' Chains to the main constructor, then hides the button bar and pins the form to the origin.
    ''' It also makes _isMultiple equal the embedded flag, replacing the selection-based value. An
    ''' embedded form therefore always skips account mapping, and a non-embedded one never does,
    ''' even with several items selected.
    ''' </summary>
    Sub New(ByRef uiHelper As OfficeUIHelper, ByVal saveDocumentParams As DocumentHelper.SaveDocumentParameters, ByVal Embeded As Boolean)
        Me.New(uiHelper, saveDocumentParams)
        _isEmbeded = Embeded
        Me.Location = New Drawing.Point(0, 0)
        pnlControlButtons.Visible = Not _isEmbeded
        _isMultiple = _isEmbeded
    End Sub

#End Region

#Region "Methods"

    Private Sub PrepareForm()
        Text = OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise") & ": " & OfficeCore.Term.String(9879, "Save as")
        Me.Size = New Drawing.Point(550, 700)
        ' Mono's layout shrinks the auto-sized button bar to its separator, as its buttons are
        ' anchored to its bottom, and so puts them off view: the bar keeps its designed height.
        pnlControlButtons.MinimumSize = New Size(0, 51)

        dropdownSecurity.DropdownWidth = 150

        ' The view and edit rights controls share the same dropdown and browse widths, so both
        ' rows line up.
        rightsView.DropDownControlSize = New System.Drawing.Size(DropdownControlWidth, rightsView.DropDownControlSize.Height)
        rightsEdit.DropDownControlSize = New System.Drawing.Size(DropdownControlWidth, rightsEdit.DropDownControlSize.Height)
        rightsView.BrowseFieldControlSize = New System.Drawing.Size(BrowseFieldControlWidth, rightsView.BrowseFieldControlSize.Height)
        rightsEdit.BrowseFieldControlSize = New System.Drawing.Size(BrowseFieldControlWidth, rightsEdit.BrowseFieldControlSize.Height)

        ' Buttons
        btnSave.Text = OfficeCore.Term.String(24522, "Save")
        btnSaveAsDraft.Text = OfficeCore.Term.String(30028, "Draft")
        btnCancel.Text = OfficeCore.Term.String(1021, "Cancel")
        btnAdd.Text = OfficeCore.Term.String(8343, "Add")

        ' Corporate tags
        tagManagerCorporate.Caption = OfficeCore.Term.String(35867, "Corporate tags")
        linkLabelAddCorporateTag.Text = OfficeCore.Term.String(8343, "Add") & "..."

        ' Follow Up Controls
        checkFieldFollowUp.Caption = OfficeCore.Term.String(36601, "Follow-up via request")

        ' Document mode
        optFieldSaveAs.Caption = OfficeCore.Term.String(9879, "Save as")
        optFieldSaveAs.AddOption("OptAttachment", OfficeCore.Term.String(37, "Attachment"), "")
        optFieldSaveAs.AddOption("OptPage", OfficeCore.Term.String(36342, "Page"), "")

        'Panels
        xppnlMainFields.Caption = OfficeCore.Term.String(36595, "Main fields")
        xppnlAdditionalFields.Caption = OfficeCore.Term.String(16264, "Additional fields")
        xppnlRights.Caption = OfficeCore.Term.String(3194, "Rights")
        xppnlTagging.Caption = OfficeCore.Term.String(50573, "Tags")

        ctlMyTags.Caption = OfficeCore.Term.String(35722, "My tags")
        ctlPopularTags.Caption = OfficeCore.Term.String(35739, "Popular tags")
        ctlTagsToUse.Caption = OfficeCore.Term.String(36594, "Tags to use")

        'Read Xml From Application
        Dim url As String = _saveDocumentParams.Data.ServerURL & "docs/XMLDownload.aspx?Topic=Documents"
        ' The final URL is ServerURL followed by
        ' "docs/XMLDownload.aspx?Topic=Documents&PN_1=Action&PV_1=1", so ServerURL must already
        ' end with a slash.
        Dim param As String = "&PN_1=Action&PV_1=1"
        url &= param

        ' If the download fails, the user sees the exception text and the form closes; _xmlDoc
        ' keeps whatever value it had before.
        Try
            _xmlDoc = BrimeDor.Office.Client.Utils.WebUtil.RetrieveXml(url)
        Catch ex As Exception
            OfficeUIHelper.ShowMessage(ex.Message, OfficeUIHelper.MessageType.Error, False)
            Close()
        End Try
    End Sub

#Region "DocumentSaveAsMode Panel"


    ''' <summary>
    ''' Reloads the layout for the current type and rebuilds the mode options from the SaveAsMode
    ''' field. It then looks up the three radio buttons by name; Find(...)(0) throws if the layout
    ''' did not create any one of them.
    ''' </summary>
    Private Sub PrepareDocumentSaveAsModePanel()
        PopulateLayoutXml(_saveDocumentParams.Data.Type.ToString())
        Dim node As Xml.XmlNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecType']/Field[@Name='SaveAsMode']")


        optFieldDocumentSaveAsMode.ClearItems()
        PopulateOptionsField(optFieldDocumentSaveAsMode, node, "")
        Dim radioButtonExisting As RadioButton = DirectCast(Me.Controls.Find("OptExisting", True)(0), RadioButton)
        Dim radioButtonNewDoc As RadioButton = DirectCast(Me.Controls.Find("OptNewDoc", True)(0), RadioButton)
        Dim radioButtonNewVersion As RadioButton = DirectCast(Me.Controls.Find("OptNewVersion", True)(0), RadioButton)
        ' The permissions are applied only when the mode panel will be shown; otherwise the
        ' buttons keep the enabled state they had when created.
        If _saveDocumentParams.ShowDocumentSaveAsModeControl Then
            radioButtonExisting.Enabled = _saveDocumentParams.AllowSaveAsExistingDocument
            radioButtonNewDoc.Enabled = _saveDocumentParams.AllowSaveAsNewDocument
            radioButtonNewVersion.Enabled = _saveDocumentParams.Data.AllowToSaveNewVersion
            radioButtonNewVersion.Visible = _saveDocumentParams.Data.AllowToSaveNewVersion
        End If
        ' Checks the requested mode if its button is enabled, otherwise the first enabled
        ' fallback. For example, NewVersion with versions disallowed falls to NewDoc, then
        ' Existing. If no button is enabled, nothing is checked and SaveAsMode keeps its value.
        Select Case _saveDocumentParams.SaveAsMode
            Case Common.SaveAsModes.ExistingDocument
                If radioButtonExisting.Enabled Then
                    radioButtonExisting.Checked = True
                ElseIf radioButtonNewDoc.Enabled Then
                    radioButtonNewDoc.Checked = True
                ElseIf radioButtonNewVersion.Enabled Then
                    radioButtonNewVersion.Checked = True
                End If

            Case Common.SaveAsModes.NewDocument
                If radioButtonNewDoc.Enabled Then
                    radioButtonNewDoc.Checked = True
                ElseIf radioButtonExisting.Enabled Then
                    radioButtonExisting.Checked = True
                ElseIf radioButtonNewVersion.Enabled Then
                    radioButtonNewVersion.Checked = True
                End If

            Case Common.SaveAsModes.NewVersion
                If radioButtonNewVersion.Enabled Then
                    radioButtonNewVersion.Checked = True
                ElseIf radioButtonNewDoc.Enabled Then
                    radioButtonNewDoc.Checked = True
                ElseIf radioButtonExisting.Enabled Then
                    radioButtonExisting.Checked = True
                End If

        End Select
        pnlDocumentSaveAsMode.Visible = _saveDocumentParams.ShowDocumentSaveAsModeControl
    End Sub


    ''' <summary>
    ''' The sender is used late-bound for Checked and Name. Only a checked sender goes on, so a
    ''' button raising the event while being unchecked changes nothing.
    ''' </summary>
    Private Sub optFieldDocumentSaveAsMode_OptionsFieldChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFieldDocumentSaveAsMode.OptionsFieldChanged
        If Not (Not sender Is Nothing AndAlso sender.Checked) Then
            Return
        End If

        Freeze()
        Select Case sender.Name
            Case "OptExisting"
                _saveDocumentParams.SaveAsMode = Common.SaveAsModes.ExistingDocument
                ' Existing and new-version saves put back the original type and parent. With no
                ' original parent number, the parent is cleared and given an empty Guid as its id.
                browseFieldDocumentType.SetBrowseFieldValues(_originalSaveDocumentParams.Data.Type.ToString(), _originalSaveDocumentParams.Data.TypeDescription, "", Nothing)

                If Not String.IsNullOrEmpty(_originalSaveDocumentParams.Data.ParentDocumentNumber) Then
                    browseFieldParent.SetBrowseFieldValues(_originalSaveDocumentParams.Data.ParentDocumentNumber, _originalSaveDocumentParams.Data.ParentSubject, _originalSaveDocumentParams.Data.ParentID.ToString(), Nothing)
                Else
                    browseFieldParent.SetBrowseFieldValues("", "", Guid.Empty.ToString(), Nothing)
                End If

            Case "OptNewDoc"
                _saveDocumentParams.SaveAsMode = Common.SaveAsModes.NewDocument
                ' A new document never keeps a parent; the clear is skipped when the field is
                ' already empty.
                If Not String.IsNullOrEmpty(browseFieldParent.Text) Then
                    browseFieldParent.SetBrowseFieldValues("", "", Guid.Empty.ToString(), Nothing)
                End If

            Case "OptNewVersion"
                _saveDocumentParams.SaveAsMode = Common.SaveAsModes.NewVersion
                browseFieldDocumentType.SetBrowseFieldValues(_originalSaveDocumentParams.Data.Type.ToString(), _originalSaveDocumentParams.Data.TypeDescription, "", Nothing)

                If Not String.IsNullOrEmpty(_originalSaveDocumentParams.Data.ParentDocumentNumber) Then
                    browseFieldParent.SetBrowseFieldValues(_originalSaveDocumentParams.Data.ParentDocumentNumber, _originalSaveDocumentParams.Data.ParentSubject, _originalSaveDocumentParams.Data.ParentID.ToString(), Nothing)
                Else
                    browseFieldParent.SetBrowseFieldValues("", "", Guid.Empty.ToString(), Nothing)
                End If

        End Select
        ' Repopulates after the mode and browse values are set, so dependent controls read the new
        ' state.
        PopulateControls(False)
        Unfreeze(False)
    End Sub

#End Region

#Region "DocumentType Panel"

    ''' <summary>
    ''' Reloads the layout for the current type, as the mode panel does, so this panel works
    ''' whichever runs first.
    ''' </summary>
    Private Sub PrepareDocumentTypePanel()
        PopulateLayoutXml(_saveDocumentParams.Data.Type.ToString())
        Dim nodeDocumentType As Xml.XmlNode = _layoutXml.SelectSingleNode("/*/EntityType/Section[@Name='SecType']/Field[@Name='Type']")
        PopulateBrowseField(browseFieldDocumentType, nodeDocumentType, "Type", "")
        browseFieldDocumentType.Width = BrowseFieldControlWidth
        browseFieldDocumentType.AlwaysShowMandatoryIcon = False

        ' The field is mandatory through both providers. AlwaysShowMandatoryIcon is off, so the
        ' icon does not show at all times.
        browseFieldDocumentType.UseAlternateMandatoryProvider = True
        browseFieldDocumentType.MandatoryProvider = _mandatoryProvider
        browseFieldDocumentType.AlternateMandatoryProvider = _alternateMandatoryProvider
        browseFieldDocumentType.MandatoryMessage = _mandatoryMessage
        browseFieldDocumentType.Mandatory = True
    End Sub

    ''' <summary>
    ''' Runs while the form is type-less and unhooks itself after one pass. It does real work only
    ''' when the working data has no type definition. An empty type text puts the form back into the
    ''' type-less layout and returns early. Convert.ToInt32 throws on non-numeric text.
    ''' </summary>
    Private Sub browseFieldDocumentType_ValuesChanged_NoType(ByVal sender As Object, ByVal e As System.EventArgs)
        Freeze()

        If _saveDocumentParams.Data.TypeDefinition Is Nothing Then
            If String.IsNullOrEmpty(browseFieldDocumentType.Text) Then
                ShowFormWithNoType(True)
                Unfreeze(False)
                Return
            Else
                Dim docTypeID As Int32 = Convert.ToInt32(browseFieldDocumentType.Text)

                ' Sets the numeric type with auto-retrieval enabled. Subject text already typed is
                ' copied in, so it is kept.
                _saveDocumentParams.Data.EnableDocumentTypeAutoRetrieval = True
                _saveDocumentParams.Data.Type = docTypeID

                ' Set Subject, if Subject has been entered already
                If Not String.IsNullOrEmpty(textFieldSubject.Text) Then
                    _saveDocumentParams.Data.Subject = textFieldSubject.Text
                End If
            End If
        End If

        ' Change form to show no type controls

        ShowFormWithNoType(False)

        ' Remove ValuesChanged_NoType event handler
        RemoveHandler browseFieldDocumentType.BrowserField_OnChangeAfter, AddressOf Me.browseFieldDocumentType_ValuesChanged_NoType
        ' From here on, type changes go to the regular handler instead of this one.
        AddHandler browseFieldDocumentType.ValuesChanged, AddressOf Me.browseFieldDocumentType_ValuesChanged

        ' Runs the regular handler once at once for the type just chosen; that handler does not
        ' use its arguments.
        browseFieldDocumentType_ValuesChanged(Nothing, Nothing)
        Unfreeze(False)
    End Sub


    ''' <summary>
    ''' Copies the rights values into the parameters for unsaved documents (number 0) and for saved
    ''' ones being saved as new. It then resets the corporate tags, runs account mapping,
    ''' repopulates the controls and moves focus.
    ''' </summary>
    Private Sub browseFieldDocumentType_ValuesChanged(ByVal Sender As Object, ByVal e As EventArgs) Handles browseFieldDocumentType.ValuesChanged
        Freeze()
        If _saveDocumentParams.Data.DocumentNumber = 0 OrElse (_saveDocumentParams.Data.DocumentNumber > 0 AndAlso _saveDocumentParams.SaveAsMode = Common.SaveAsModes.NewDocument) Then
            SetRightsValuesToSaveDocumentParameters()
        End If

        tagManagerCorporate.ClearTags()
        _saveDocumentParams.Data.CorporateTags = String.Empty
        _corpTagsCount = -1

        ' An empty or non-numeric text reads as 0, which matches no saved type.
        If Val(browseFieldDocumentType.Text) = _originalSaveDocumentParams.Data.Type Then
            _saveDocumentParams.Data.CorporateTags = _originalSaveDocumentParams.Data.CorporateTags
        End If

        ' PerformAccountMapping may update _saveDocumentParams; its result decides whether the
        ' link panel is considered at all.
        If Not _isMultiple AndAlso DocumentController.PerformAccountMapping(_uiHelper, _saveDocumentParams) Then
            With SaveDocumentParameters
                If .ShowKnownRecipientsLinkLabel Then
                    pnlKnownRecipients.Visible = True
                    linkLabelKnownRecipients.Text = OfficeCore.Term.String(36600, "%d known recipients")
                    ' The count replaces "%d", so three mappings read "3 known recipients".
                    linkLabelKnownRecipients.Text = linkLabelKnownRecipients.Text.Replace("%d", SaveDocumentParameters.Data.AccountMappingDataList.Count)

                    ' The panel is hidden when the type does not use accounts, yet
                    ' ShowAccountControl is still set to True below.
                    If Not SaveDocumentParameters.Data.TypeDefinition Is Nothing Then
                        If SaveDocumentParameters.Data.TypeDefinition.UseAccount = False Then
                            pnlKnownRecipients.Visible = False
                        End If
                    End If
                    _saveDocumentParams.ShowAccountControl = True
                Else
                    pnlKnownRecipients.Visible = False
                End If
            End With
        End If

        PopulateControls(False)

        ' Focus goes to the mode options when they are visible, otherwise to the subject field.
        If optFieldDocumentSaveAsMode.Visible Then
            optFieldDocumentSaveAsMode.Focus()
        Else
            textFieldSubject.Focus()
        End If

        Unfreeze(False)
    End Sub

    Private Sub RevertControlValues() 'Called when type is changed from Account Tab, as corporate tags were reset to original by server, this will reset appropriately.
        ' Tags are split on commas only; an empty original list leaves the manager empty.
        tagManagerCorporate.ClearTags()
        If Not String.IsNullOrEmpty(_originalSaveDocumentParams.Data.CorporateTags) Then
            tagManagerCorporate.AddTags(_originalSaveDocumentParams.Data.CorporateTags.Split(","))
        End If
    End Sub


    ''' <summary>
    ''' Passing True hides every type-dependent section and disables both save buttons, so nothing
    ''' can be saved before a type is chosen; False reverses all of them.
    ''' </summary>
    Private Sub ShowFormWithNoType(ByVal noType As Boolean)
        pnlDynamicMandatoryFields2.Visible = Not noType
        pnlCorporateTags_Inner.Visible = Not noType
        optFieldPublish.Visible = Not noType
        textFieldSummary.Visible = Not noType
        dropdownSecurity.Visible = Not noType
        xppnlTagging.Visible = Not noType
        xppnlRights.Visible = Not noType
        btnSave.Enabled = Not noType
        btnSaveAsDraft.Enabled = Not noType
    End Sub

#End Region

#End Region

End Class
