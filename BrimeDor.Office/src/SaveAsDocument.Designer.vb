Partial Class SaveAsDocument
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaveAsDocument))
        Me.pnlDocumentSaveAsMode = New System.Windows.Forms.Panel()
        Me.optFieldDocumentSaveAsMode = New BrimeDor.Office.Controls.OptionFieldControl()
        Me.pnlDocumentType = New System.Windows.Forms.Panel()
        Me.pnlDocumentType_Buttom = New System.Windows.Forms.Panel()
        Me.browseFieldDocumentType = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me._mandatoryProvider = New BrimeDor.Office.Controls.MandatoryProvider()
        Me.textFieldSubject = New BrimeDor.Office.Controls.TextFieldControl()
        Me.pnlGrayLineSeparator1 = New System.Windows.Forms.Panel()
        Me.pnlSaveAsDocument = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.pnlControlButtons = New System.Windows.Forms.Panel()
        Me.pnlGrayLineSeparator3 = New System.Windows.Forms.Panel()
        Me.btnSaveAsDraft = New System.Windows.Forms.Button()
        Me.AttachmentControl = New BrimeDor.Office.Controls.AttachmentControl()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.xppnlSaveAsDocument = New BrimeDor.Office.Controls.Free.XPPanelGroup()
        Me.xppnlRights = New BrimeDor.Office.Controls.Free.XPPanel(100)
        Me.ilpnlRights = New BrimeDor.Office.Controls.Free.ItemLayoutPanel()
        Me.pnlRights_Inner = New System.Windows.Forms.Panel()
        Me.rightsView = New BrimeDor.Office.Controls.RightsControl()
        Me.rightsEdit = New BrimeDor.Office.Controls.RightsControl()
        Me.xppnlTagging = New BrimeDor.Office.Controls.Free.XPPanel(100)
        Me.ilpnlTagging = New BrimeDor.Office.Controls.Free.ItemLayoutPanel()
        Me.pnlMyTags_Inner = New System.Windows.Forms.Panel()
        Me.pnlTaggingPanelsLeft = New System.Windows.Forms.Panel()
        Me.pnlManualInputTags = New System.Windows.Forms.Panel()
        Me.textFieldMyTags = New System.Windows.Forms.TextBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.pnlSelectableTags = New System.Windows.Forms.Panel()
        Me.ctlPopularTags = New BrimeDor.Office.Controls.CurveTagListControl()
        Me.ctlMyTags = New BrimeDor.Office.Controls.CurveTagListControl()
        Me.pnlSelectedTags = New System.Windows.Forms.Panel()
        Me.pnlGrayLineSeparator2 = New System.Windows.Forms.Panel()
        Me.ctlTagsToUse = New BrimeDor.Office.Controls.CurveTagListControl()
        Me.xppnlAdditionalFields = New BrimeDor.Office.Controls.Free.XPPanel(100)
        Me.ilpnlAdditionalFields = New BrimeDor.Office.Controls.Free.ItemLayoutPanel()
        Me.dropdownSecurity = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.textFieldSummary = New BrimeDor.Office.Controls.TextFieldControl()
        Me.optFieldPublish = New BrimeDor.Office.Controls.OptionFieldControl()
        Me.browseFieldParent = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.xppnlMainFields = New BrimeDor.Office.Controls.Free.XPPanel(100)
        Me.ilpnlMainFields = New BrimeDor.Office.Controls.Free.ItemLayoutPanel()
        Me.pnlFollowUp = New System.Windows.Forms.Panel()
        Me.checkFieldFollowUp = New BrimeDor.Office.Controls.CheckFieldControl()
        Me.pnlCorporateTags_Inner = New System.Windows.Forms.Panel()
        Me.pnlCorporateTagsTop = New System.Windows.Forms.Panel()
        Me.tagManagerCorporate = New BrimeDor.Office.Controls.TagManagerControl()
        Me.pnlCorporateTagsBottom = New System.Windows.Forms.Panel()
        Me.browseCorporateTags = New BrimeDor.Office.Controls.BrowseControl()
        Me.linkLabelAddCorporateTag = New System.Windows.Forms.LinkLabel()
        Me.pnlDynamicMandatoryFields2 = New BrimeDor.Office.Controls.Free.ItemLayoutPanel()
        Me.pnlMandatoryFields2 = New System.Windows.Forms.Panel()
        Me.textFieldVersionToUse = New BrimeDor.Office.Controls.TextFieldControl()
        Me.optFieldSaveAs = New BrimeDor.Office.Controls.OptionFieldControl()
        Me.pnlKnownRecipients = New System.Windows.Forms.Panel()
        Me.linkLabelKnownRecipients = New System.Windows.Forms.LinkLabel()
        Me._alternateMandatoryProvider = New BrimeDor.Office.Controls.MandatoryProvider()
        Me.browseFieldAccount = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.browseFieldOpportunity = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.pnlDocumentSaveAsMode.SuspendLayout()
        Me.pnlDocumentType.SuspendLayout()
        Me.pnlDocumentType_Buttom.SuspendLayout()
        CType(Me._mandatoryProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSaveAsDocument.SuspendLayout()
        Me.pnlControlButtons.SuspendLayout()
        CType(Me.xppnlSaveAsDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xppnlSaveAsDocument.SuspendLayout()
        Me.xppnlRights.SuspendLayout()
        CType(Me.ilpnlRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ilpnlRights.SuspendLayout()
        Me.pnlRights_Inner.SuspendLayout()
        Me.xppnlTagging.SuspendLayout()
        CType(Me.ilpnlTagging, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ilpnlTagging.SuspendLayout()
        Me.pnlMyTags_Inner.SuspendLayout()
        Me.pnlTaggingPanelsLeft.SuspendLayout()
        Me.pnlManualInputTags.SuspendLayout()
        Me.pnlSelectableTags.SuspendLayout()
        Me.pnlSelectedTags.SuspendLayout()
        Me.xppnlAdditionalFields.SuspendLayout()
        CType(Me.ilpnlAdditionalFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ilpnlAdditionalFields.SuspendLayout()
        Me.xppnlMainFields.SuspendLayout()
        CType(Me.ilpnlMainFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ilpnlMainFields.SuspendLayout()
        Me.pnlFollowUp.SuspendLayout()
        Me.pnlCorporateTags_Inner.SuspendLayout()
        Me.pnlCorporateTagsTop.SuspendLayout()
        Me.pnlCorporateTagsBottom.SuspendLayout()
        CType(Me.pnlDynamicMandatoryFields2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMandatoryFields2.SuspendLayout()
        Me.pnlKnownRecipients.SuspendLayout()
        CType(Me._alternateMandatoryProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlDocumentSaveAsMode
        '
        Me.pnlDocumentSaveAsMode.AutoSize = True
        Me.pnlDocumentSaveAsMode.Controls.Add(Me.optFieldDocumentSaveAsMode)
        Me.pnlDocumentSaveAsMode.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDocumentSaveAsMode.Location = New System.Drawing.Point(0, 7)
        Me.pnlDocumentSaveAsMode.Name = "pnlDocumentSaveAsMode"
        Me.pnlDocumentSaveAsMode.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.pnlDocumentSaveAsMode.Size = New System.Drawing.Size(554, 37)
        Me.pnlDocumentSaveAsMode.TabIndex = 0
        '
        'optFieldDocumentSaveAsMode
        '
        Me.optFieldDocumentSaveAsMode.AllowDrop = True
        Me.optFieldDocumentSaveAsMode.AutoSize = True
        Me.optFieldDocumentSaveAsMode.Caption = "Save As"
        Me.optFieldDocumentSaveAsMode.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optFieldDocumentSaveAsMode.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.optFieldDocumentSaveAsMode.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.optFieldDocumentSaveAsMode.DataPropertyAndFieldList = CType(resources.GetObject("optFieldDocumentSaveAsMode.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.optFieldDocumentSaveAsMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFieldDocumentSaveAsMode.GapBetweenControls = 0
        Me.optFieldDocumentSaveAsMode.ID = Nothing
        Me.optFieldDocumentSaveAsMode.Location = New System.Drawing.Point(18, 0)
        Me.optFieldDocumentSaveAsMode.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.optFieldDocumentSaveAsMode.MinimumSize = New System.Drawing.Size(0, 21)
        Me.optFieldDocumentSaveAsMode.Name = "optFieldDocumentSaveAsMode"
        Me.optFieldDocumentSaveAsMode.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.optFieldDocumentSaveAsMode.SelectedValue = -1
        Me.optFieldDocumentSaveAsMode.SetHorizontal = False
        Me.optFieldDocumentSaveAsMode.ShowCaption = True
        Me.optFieldDocumentSaveAsMode.Size = New System.Drawing.Size(536, 37)
        Me.optFieldDocumentSaveAsMode.TabIndex = 39
        Me.optFieldDocumentSaveAsMode.Value = Nothing
        '
        'pnlDocumentType
        '
        Me.pnlDocumentType.AutoSize = True
        Me.pnlDocumentType.Controls.Add(Me.pnlDocumentType_Buttom)
        Me.pnlDocumentType.Controls.Add(Me.textFieldSubject)
        Me.pnlDocumentType.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDocumentType.Location = New System.Drawing.Point(0, 44)
        Me.pnlDocumentType.Name = "pnlDocumentType"
        Me.pnlDocumentType.Padding = New System.Windows.Forms.Padding(18, 0, 0, 0)
        Me.pnlDocumentType.Size = New System.Drawing.Size(554, 74)
        Me.pnlDocumentType.TabIndex = 24
        '
        'pnlDocumentType_Buttom
        '
        Me.pnlDocumentType_Buttom.Controls.Add(Me.browseFieldDocumentType)
        Me.pnlDocumentType_Buttom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDocumentType_Buttom.Location = New System.Drawing.Point(18, 34)
        Me.pnlDocumentType_Buttom.Name = "pnlDocumentType_Buttom"
        Me.pnlDocumentType_Buttom.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.pnlDocumentType_Buttom.Size = New System.Drawing.Size(536, 40)
        Me.pnlDocumentType_Buttom.TabIndex = 19
        '
        'browseFieldDocumentType
        '
        Me.browseFieldDocumentType.AlternateMandatoryProvider = Nothing
        Me.browseFieldDocumentType.AlwaysShowMandatoryIcon = False
        Me.browseFieldDocumentType.AutoSize = True
        Me.browseFieldDocumentType.BackColor = System.Drawing.Color.Transparent
        Me.browseFieldDocumentType.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.browseFieldDocumentType.BrowseUrl = Nothing
        Me.browseFieldDocumentType.Caption = "Type"
        Me.browseFieldDocumentType.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.browseFieldDocumentType.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.browseFieldDocumentType.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.browseFieldDocumentType.Code = Nothing
        Me.browseFieldDocumentType.DataPropertyAndFieldList = CType(resources.GetObject("browseFieldDocumentType.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.browseFieldDocumentType.Description = ""
        Me.browseFieldDocumentType.DescriptionBoxWidth = 309
        Me.browseFieldDocumentType.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.browseFieldDocumentType.ExtraCode = Nothing
        Me.browseFieldDocumentType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.browseFieldDocumentType.ID = Nothing
        Me.browseFieldDocumentType.Location = New System.Drawing.Point(0, -1)
        Me.browseFieldDocumentType.Mandatory = False
        Me.browseFieldDocumentType.MandatoryMessage = Nothing
        Me.browseFieldDocumentType.MandatoryProvider = Me._mandatoryProvider
        Me.browseFieldDocumentType.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.browseFieldDocumentType.Name = "browseFieldDocumentType"
        Me.browseFieldDocumentType.OriginalMandatoryState = False
        Me.browseFieldDocumentType.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.browseFieldDocumentType.ParamBrowser = CType(resources.GetObject("browseFieldDocumentType.ParamBrowser"), System.Collections.ArrayList)
        Me.browseFieldDocumentType.ParamControlIdBrowser = CType(resources.GetObject("browseFieldDocumentType.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.browseFieldDocumentType.ParamControlIdKey = Nothing
        Me.browseFieldDocumentType.ParamExtra = Nothing
        Me.browseFieldDocumentType.ReadOnly = False
        Me.browseFieldDocumentType.ShowCaption = True
        Me.browseFieldDocumentType.Size = New System.Drawing.Size(534, 32)
        Me.browseFieldDocumentType.TabIndex = 2
        Me.browseFieldDocumentType.TextBoxWidth = 157
        Me.browseFieldDocumentType.UseAlternateMandatoryProvider = False
        Me.browseFieldDocumentType.UseParamExtra = False
        '
        '_mandatoryProvider
        '
        Me._mandatoryProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me._mandatoryProvider.ContainerControl = Me
        Me._mandatoryProvider.Icon = CType(resources.GetObject("_mandatoryProvider.Icon"), System.Drawing.Icon)
        Me._mandatoryProvider.RightToLeft = True
        '
        'textFieldSubject
        '
        Me.textFieldSubject.AlternateMandatoryProvider = Nothing
        Me.textFieldSubject.AlwaysShowMandatoryIcon = False
        Me.textFieldSubject.AutoSize = True
        Me.textFieldSubject.BackColor = System.Drawing.Color.Transparent
        Me.textFieldSubject.Caption = "Subject"
        Me.textFieldSubject.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.textFieldSubject.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.textFieldSubject.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.textFieldSubject.DataPropertyAndFieldList = CType(resources.GetObject("textFieldSubject.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.textFieldSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.textFieldSubject.DockPanels = False
        Me.textFieldSubject.FieldSize = 380
        Me.textFieldSubject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.textFieldSubject.HideCaption = True
        Me.textFieldSubject.ID = Nothing
        Me.textFieldSubject.Location = New System.Drawing.Point(18, 0)
        Me.textFieldSubject.Mandatory = False
        Me.textFieldSubject.MandatoryMessage = Nothing
        Me.textFieldSubject.MandatoryProvider = Me._mandatoryProvider
        Me.textFieldSubject.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.textFieldSubject.Name = "textFieldSubject"
        Me.textFieldSubject.OriginalMandatoryState = False
        Me.textFieldSubject.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.textFieldSubject.ReadOnly = False
        Me.textFieldSubject.ShowButton = False
        Me.textFieldSubject.ShowCaption = True
        Me.textFieldSubject.Size = New System.Drawing.Size(536, 34)
        Me.textFieldSubject.TabIndex = 1
        Me.textFieldSubject.TextFieldMaxLength = 255
        Me.textFieldSubject.UseAlternateMandatoryProvider = False
        Me.textFieldSubject.ValidateAs = BrimeDor.Office.Controls.TextFieldControl.InputValidateAs.Text
        '
        'pnlGrayLineSeparator1
        '
        Me.pnlGrayLineSeparator1.AutoSize = True
        Me.pnlGrayLineSeparator1.BackColor = System.Drawing.Color.Gray
        Me.pnlGrayLineSeparator1.Location = New System.Drawing.Point(10, 1)
        Me.pnlGrayLineSeparator1.Name = "pnlGrayLineSeparator1"
        Me.pnlGrayLineSeparator1.Size = New System.Drawing.Size(554, 1)
        Me.pnlGrayLineSeparator1.TabIndex = 7
        '
        'pnlSaveAsDocument
        '
        Me.pnlSaveAsDocument.AutoSize = True
        Me.pnlSaveAsDocument.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlSaveAsDocument.BackColor = System.Drawing.Color.White
        Me.pnlSaveAsDocument.Controls.Add(Me.pnlDocumentType)
        Me.pnlSaveAsDocument.Controls.Add(Me.pnlDocumentSaveAsMode)
        Me.pnlSaveAsDocument.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSaveAsDocument.Location = New System.Drawing.Point(0, 0)
        Me.pnlSaveAsDocument.Name = "pnlSaveAsDocument"
        Me.pnlSaveAsDocument.Padding = New System.Windows.Forms.Padding(0, 7, 0, 0)
        Me.pnlSaveAsDocument.Size = New System.Drawing.Size(554, 118)
        Me.pnlSaveAsDocument.TabIndex = 31
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(462, 13)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 29)
        Me.btnCancel.TabIndex = 52
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(243, 13)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 29)
        Me.btnSave.TabIndex = 50
        Me.btnSave.Text = "Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'pnlControlButtons
        '
        Me.pnlControlButtons.AutoSize = True
        Me.pnlControlButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.pnlControlButtons.Controls.Add(Me.pnlGrayLineSeparator3)
        Me.pnlControlButtons.Controls.Add(Me.btnSave)
        Me.pnlControlButtons.Controls.Add(Me.btnSaveAsDraft)
        Me.pnlControlButtons.Controls.Add(Me.btnCancel)
        Me.pnlControlButtons.Controls.Add(Me.AttachmentControl)
        Me.pnlControlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlControlButtons.Location = New System.Drawing.Point(0, 827)
        Me.pnlControlButtons.Name = "pnlControlButtons"
        Me.pnlControlButtons.Size = New System.Drawing.Size(554, 51)
        Me.pnlControlButtons.TabIndex = 35
        '
        'pnlGrayLineSeparator3
        '
        Me.pnlGrayLineSeparator3.BackColor = System.Drawing.Color.Gray
        Me.pnlGrayLineSeparator3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGrayLineSeparator3.Location = New System.Drawing.Point(0, 0)
        Me.pnlGrayLineSeparator3.Name = "pnlGrayLineSeparator3"
        Me.pnlGrayLineSeparator3.Size = New System.Drawing.Size(554, 1)
        Me.pnlGrayLineSeparator3.TabIndex = 53
        '
        'btnSaveAsDraft
        '
        Me.btnSaveAsDraft.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAsDraft.AutoSize = True
        Me.btnSaveAsDraft.Location = New System.Drawing.Point(329, 13)
        Me.btnSaveAsDraft.Name = "btnSaveAsDraft"
        Me.btnSaveAsDraft.Size = New System.Drawing.Size(127, 29)
        Me.btnSaveAsDraft.TabIndex = 51
        Me.btnSaveAsDraft.Text = "Save as draft"
        Me.btnSaveAsDraft.UseVisualStyleBackColor = True
        '
        'AttachmentControl
        '
        Me.AttachmentControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AttachmentControl.AutoSize = True
        Me.AttachmentControl.Location = New System.Drawing.Point(233, -111)
        Me.AttachmentControl.Name = "AttachmentControl"
        Me.AttachmentControl.ShowFileNameFullPath = False
        Me.AttachmentControl.Size = New System.Drawing.Size(52, 150)
        Me.AttachmentControl.TabIndex = 36
        Me.AttachmentControl.Visible = False
        '
        'xppnlSaveAsDocument
        '
        Me.xppnlSaveAsDocument.BackColor = System.Drawing.Color.Transparent
        Me.xppnlSaveAsDocument.Controls.Add(Me.pnlGrayLineSeparator1)
        Me.xppnlSaveAsDocument.Controls.Add(Me.xppnlRights)
        Me.xppnlSaveAsDocument.Controls.Add(Me.xppnlTagging)
        Me.xppnlSaveAsDocument.Controls.Add(Me.xppnlAdditionalFields)
        Me.xppnlSaveAsDocument.Controls.Add(Me.xppnlMainFields)
        Me.xppnlSaveAsDocument.Dock = System.Windows.Forms.DockStyle.Top
        Me.xppnlSaveAsDocument.Location = New System.Drawing.Point(0, 118)
        Me.xppnlSaveAsDocument.Name = "xppnlSaveAsDocument"
        Me.xppnlSaveAsDocument.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.xppnlSaveAsDocument.PanelGradient = CType(resources.GetObject("xppnlSaveAsDocument.PanelGradient"), BrimeDor.Office.Controls.Free.GradientColor)
        Me.xppnlSaveAsDocument.PanelSpacing = 6
        Me.xppnlSaveAsDocument.Size = New System.Drawing.Size(554, 868)
        Me.xppnlSaveAsDocument.TabIndex = 36
        '
        'xppnlRights
        '
        Me.xppnlRights.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xppnlRights.BackColor = System.Drawing.Color.Transparent
        Me.xppnlRights.Caption = "Rights"
        Me.xppnlRights.CaptionGradient.End = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlRights.CaptionGradient.Start = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlRights.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xppnlRights.Controls.Add(Me.ilpnlRights)
        Me.xppnlRights.CurveRadius = 6
        Me.xppnlRights.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.xppnlRights.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xppnlRights.ImageItems.ImageSet = Nothing
        Me.xppnlRights.Location = New System.Drawing.Point(8, 636)
        Me.xppnlRights.Name = "xppnlRights"
        Me.xppnlRights.PanelGradient.End = System.Drawing.Color.Transparent
        Me.xppnlRights.PanelGradient.Start = System.Drawing.Color.Transparent
        Me.xppnlRights.PanelGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.xppnlRights.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xppnlRights.Size = New System.Drawing.Size(538, 289)
        Me.xppnlRights.TabIndex = 6
        Me.xppnlRights.TextColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.xppnlRights.TextHighlightColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        '
        'ilpnlRights
        '
        Me.ilpnlRights.AutoSize = True
        Me.ilpnlRights.BackColor = System.Drawing.Color.Transparent
        Me.ilpnlRights.BackgroundStyle = BrimeDor.Office.Controls.Free.BackgroundStyle.Office2007
        Me.ilpnlRights.BorderMargin = New System.Drawing.Size(8, 4)
        Me.ilpnlRights.Controls.Add(Me.pnlRights_Inner)
        Me.ilpnlRights.ItemSpacing = 0
        Me.ilpnlRights.Location = New System.Drawing.Point(2, 26)
        Me.ilpnlRights.Name = "ilpnlRights"
        Me.ilpnlRights.PanelGradient = CType(resources.GetObject("ilpnlRights.PanelGradient"), BrimeDor.Office.Controls.Free.GradientColor)
        Me.ilpnlRights.Size = New System.Drawing.Size(534, 177)
        Me.ilpnlRights.TabIndex = 0
        '
        'pnlRights_Inner
        '
        Me.pnlRights_Inner.AutoSize = True
        Me.pnlRights_Inner.Controls.Add(Me.rightsView)
        Me.pnlRights_Inner.Controls.Add(Me.rightsEdit)
        Me.pnlRights_Inner.Location = New System.Drawing.Point(8, 4)
        Me.pnlRights_Inner.Name = "pnlRights_Inner"
        Me.pnlRights_Inner.Size = New System.Drawing.Size(516, 169)
        Me.pnlRights_Inner.TabIndex = 14
        '
        'rightsView
        '
        Me.rightsView.AutoSize = True
        Me.rightsView.BrowseFieldControlSize = New System.Drawing.Size(102, 20)
        Me.rightsView.ControlCaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rightsView.ControlCaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.rightsView.Dock = System.Windows.Forms.DockStyle.Top
        Me.rightsView.DropDownControlSize = New System.Drawing.Size(DropdownControlWidth, 21)
        Me.rightsView.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.rightsView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rightsView.Location = New System.Drawing.Point(0, 42)
        Me.rightsView.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rightsView.Name = "rightsView"
        Me.rightsView.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.rightsView.Size = New System.Drawing.Size(516, 42)
        Me.rightsView.TabIndex = 10
        '
        'rightsEdit
        '
        Me.rightsEdit.AutoSize = True
        Me.rightsEdit.BrowseFieldControlSize = New System.Drawing.Size(102, 20)
        Me.rightsEdit.ControlCaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rightsEdit.ControlCaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.rightsEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.rightsEdit.DropDownControlSize = New System.Drawing.Size(DropdownControlWidth, 21)
        Me.rightsEdit.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.rightsEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rightsEdit.Location = New System.Drawing.Point(0, 0)
        Me.rightsEdit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rightsEdit.Name = "rightsEdit"
        Me.rightsEdit.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.rightsEdit.Size = New System.Drawing.Size(516, 42)
        Me.rightsEdit.TabIndex = 11
        '
        'xppnlTagging
        '
        Me.xppnlTagging.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xppnlTagging.BackColor = System.Drawing.Color.Transparent
        Me.xppnlTagging.Caption = "Tags"
        Me.xppnlTagging.CaptionGradient.End = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlTagging.CaptionGradient.Start = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlTagging.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xppnlTagging.Controls.Add(Me.ilpnlTagging)
        Me.xppnlTagging.CurveRadius = 6
        Me.xppnlTagging.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xppnlTagging.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xppnlTagging.ImageItems.ImageSet = Nothing
        Me.xppnlTagging.Location = New System.Drawing.Point(8, 390)
        Me.xppnlTagging.Name = "xppnlTagging"
        Me.xppnlTagging.PanelGradient.End = System.Drawing.Color.Transparent
        Me.xppnlTagging.PanelGradient.Start = System.Drawing.Color.Transparent
        Me.xppnlTagging.PanelGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.xppnlTagging.Size = New System.Drawing.Size(538, 240)
        Me.xppnlTagging.TabIndex = 5
        Me.xppnlTagging.Tag = ""
        Me.xppnlTagging.TextColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.xppnlTagging.TextHighlightColors.Foreground = System.Drawing.Color.Black
        '
        'ilpnlTagging
        '
        Me.ilpnlTagging.BackColor = System.Drawing.Color.Transparent
        Me.ilpnlTagging.BackgroundStyle = BrimeDor.Office.Controls.Free.BackgroundStyle.Office2007
        Me.ilpnlTagging.BorderMargin = New System.Drawing.Size(0, 0)
        Me.ilpnlTagging.Controls.Add(Me.pnlMyTags_Inner)
        Me.ilpnlTagging.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilpnlTagging.Location = New System.Drawing.Point(2, 22)
        Me.ilpnlTagging.Margin = New System.Windows.Forms.Padding(0)
        Me.ilpnlTagging.MinimumSize = New System.Drawing.Size(0, 199)
        Me.ilpnlTagging.Name = "ilpnlTagging"
        Me.ilpnlTagging.PanelGradient = CType(resources.GetObject("ilpnlTagging.PanelGradient"), BrimeDor.Office.Controls.Free.GradientColor)
        Me.ilpnlTagging.Size = New System.Drawing.Size(534, 215)
        Me.ilpnlTagging.TabIndex = 0
        '
        'pnlMyTags_Inner
        '
        Me.pnlMyTags_Inner.AutoSize = True
        Me.pnlMyTags_Inner.Controls.Add(Me.pnlTaggingPanelsLeft)
        Me.pnlMyTags_Inner.Controls.Add(Me.pnlSelectedTags)
        Me.pnlMyTags_Inner.Location = New System.Drawing.Point(0, 0)
        Me.pnlMyTags_Inner.MinimumSize = New System.Drawing.Size(0, 197)
        Me.pnlMyTags_Inner.Name = "pnlMyTags_Inner"
        Me.pnlMyTags_Inner.Size = New System.Drawing.Size(539, 219)
        Me.pnlMyTags_Inner.TabIndex = 0
        '
        'pnlTaggingPanelsLeft
        '
        Me.pnlTaggingPanelsLeft.AutoSize = True
        Me.pnlTaggingPanelsLeft.Controls.Add(Me.pnlManualInputTags)
        Me.pnlTaggingPanelsLeft.Controls.Add(Me.pnlSelectableTags)
        Me.pnlTaggingPanelsLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlTaggingPanelsLeft.Name = "pnlTaggingPanelsLeft"
        Me.pnlTaggingPanelsLeft.Size = New System.Drawing.Size(350, 216)
        Me.pnlTaggingPanelsLeft.TabIndex = 40
        '
        'pnlManualInputTags
        '
        Me.pnlManualInputTags.AutoSize = True
        Me.pnlManualInputTags.Controls.Add(Me.textFieldMyTags)
        Me.pnlManualInputTags.Controls.Add(Me.btnAdd)
        Me.pnlManualInputTags.Location = New System.Drawing.Point(0, 168)
        Me.pnlManualInputTags.Name = "pnlManualInputTags"
        Me.pnlManualInputTags.Size = New System.Drawing.Size(346, 45)
        Me.pnlManualInputTags.TabIndex = MinimalOptionFieldHeight
        '
        'textFieldMyTags
        '
        Me.textFieldMyTags.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textFieldMyTags.Location = New System.Drawing.Point(2, 3)
        Me.textFieldMyTags.Name = "textFieldMyTags"
        Me.textFieldMyTags.Size = New System.Drawing.Size(256, 22)
        Me.textFieldMyTags.TabIndex = 0
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.AutoSize = True
        Me.btnAdd.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.btnAdd.Location = New System.Drawing.Point(264, 2)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 29)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'pnlSelectableTags
        '
        Me.pnlSelectableTags.AutoSize = True
        Me.pnlSelectableTags.Controls.Add(Me.ctlPopularTags)
        Me.pnlSelectableTags.Controls.Add(Me.ctlMyTags)
        Me.pnlSelectableTags.Location = New System.Drawing.Point(0, 0)
        Me.pnlSelectableTags.Name = "pnlSelectableTags"
        Me.pnlSelectableTags.Size = New System.Drawing.Size(347, 172)
        Me.pnlSelectableTags.TabIndex = 29
        '
        'ctlPopularTags
        '
        Me.ctlPopularTags.AllowTagRemoval = False
        Me.ctlPopularTags.AutoSize = True
        Me.ctlPopularTags.BackColor = System.Drawing.Color.Transparent
        Me.ctlPopularTags.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ctlPopularTags.Caption = "Popular tags"
        Me.ctlPopularTags.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ctlPopularTags.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ctlPopularTags.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.ctlPopularTags.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlPopularTags.ForeColor = System.Drawing.Color.Blue
        Me.ctlPopularTags.Location = New System.Drawing.Point(173, 0)
        Me.ctlPopularTags.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctlPopularTags.Name = "ctlPopularTags"
        Me.ctlPopularTags.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.ctlPopularTags.ShowCaption = True
        Me.ctlPopularTags.Size = New System.Drawing.Size(170, 167)
        Me.ctlPopularTags.TabIndex = 26
        Me.ctlPopularTags.TabStop = False
        '
        'ctlMyTags
        '
        Me.ctlMyTags.AllowTagRemoval = False
        Me.ctlMyTags.AutoSize = True
        Me.ctlMyTags.BackColor = System.Drawing.Color.Transparent
        Me.ctlMyTags.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ctlMyTags.Caption = "My tags"
        Me.ctlMyTags.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ctlMyTags.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ctlMyTags.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.ctlMyTags.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ctlMyTags.ForeColor = System.Drawing.Color.Blue
        Me.ctlMyTags.Location = New System.Drawing.Point(0, 0)
        Me.ctlMyTags.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctlMyTags.Name = "ctlMyTags"
        Me.ctlMyTags.Padding = New System.Windows.Forms.Padding(0, 0, 7, 0)
        Me.ctlMyTags.ShowCaption = True
        Me.ctlMyTags.Size = New System.Drawing.Size(170, 167)
        Me.ctlMyTags.TabIndex = 24
        Me.ctlMyTags.TabStop = False
        '
        'pnlSelectedTags
        '
        Me.pnlSelectedTags.AutoSize = True
        Me.pnlSelectedTags.Controls.Add(Me.pnlGrayLineSeparator2)
        Me.pnlSelectedTags.Controls.Add(Me.ctlTagsToUse)
        Me.pnlSelectedTags.Location = New System.Drawing.Point(346, 0)
        Me.pnlSelectedTags.Name = "pnlSelectedTags"
        Me.pnlSelectedTags.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.pnlSelectedTags.Size = New System.Drawing.Size(190, 202)
        Me.pnlSelectedTags.TabIndex = 38
        '
        'pnlGrayLineSeparator2
        '
        Me.pnlGrayLineSeparator2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlGrayLineSeparator2.Location = New System.Drawing.Point(4, 22)
        Me.pnlGrayLineSeparator2.Name = "pnlGrayLineSeparator2"
        Me.pnlGrayLineSeparator2.Size = New System.Drawing.Size(1, 175)
        Me.pnlGrayLineSeparator2.TabIndex = 26
        '
        'ctlTagsToUse
        '
        Me.ctlTagsToUse.AutoSize = True
        Me.ctlTagsToUse.BackColor = System.Drawing.Color.Transparent
        Me.ctlTagsToUse.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ctlTagsToUse.Caption = "Tags to use"
        Me.ctlTagsToUse.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ctlTagsToUse.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ctlTagsToUse.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.ctlTagsToUse.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ctlTagsToUse.ForeColor = System.Drawing.Color.Blue
        Me.ctlTagsToUse.Location = New System.Drawing.Point(12, 0)
        Me.ctlTagsToUse.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ctlTagsToUse.Name = "ctlTagsToUse"
        Me.ctlTagsToUse.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.ctlTagsToUse.ShowCaption = True
        Me.ctlTagsToUse.Size = New System.Drawing.Size(174, 197)
        Me.ctlTagsToUse.TabIndex = 25
        Me.ctlTagsToUse.TabStop = False
        '
        'xppnlAdditionalFields
        '
        Me.xppnlAdditionalFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xppnlAdditionalFields.AutoSize = True
        Me.xppnlAdditionalFields.BackColor = System.Drawing.Color.Transparent
        Me.xppnlAdditionalFields.Caption = "Additional fields"
        Me.xppnlAdditionalFields.CaptionGradient.End = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlAdditionalFields.CaptionGradient.Start = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlAdditionalFields.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xppnlAdditionalFields.Controls.Add(Me.ilpnlAdditionalFields)
        Me.xppnlAdditionalFields.CurveRadius = 6
        Me.xppnlAdditionalFields.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.xppnlAdditionalFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xppnlAdditionalFields.ImageItems.ImageSet = Nothing
        Me.xppnlAdditionalFields.Location = New System.Drawing.Point(8, 196)
        Me.xppnlAdditionalFields.Name = "xppnlAdditionalFields"
        Me.xppnlAdditionalFields.PanelGradient.End = System.Drawing.Color.Transparent
        Me.xppnlAdditionalFields.PanelGradient.Start = System.Drawing.Color.Transparent
        Me.xppnlAdditionalFields.PanelGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.xppnlAdditionalFields.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xppnlAdditionalFields.Size = New System.Drawing.Size(538, 188)
        Me.xppnlAdditionalFields.TabIndex = 4
        Me.xppnlAdditionalFields.TextColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.xppnlAdditionalFields.TextHighlightColors.Foreground = System.Drawing.Color.Black
        '
        'ilpnlAdditionalFields
        '
        Me.ilpnlAdditionalFields.AutoSize = True
        Me.ilpnlAdditionalFields.BackColor = System.Drawing.Color.Transparent
        Me.ilpnlAdditionalFields.BackgroundStyle = BrimeDor.Office.Controls.Free.BackgroundStyle.Office2007
        Me.ilpnlAdditionalFields.Controls.Add(Me.dropdownSecurity)
        Me.ilpnlAdditionalFields.Controls.Add(Me.textFieldSummary)
        Me.ilpnlAdditionalFields.Controls.Add(Me.optFieldPublish)
        Me.ilpnlAdditionalFields.Controls.Add(Me.browseFieldParent)
        Me.ilpnlAdditionalFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilpnlAdditionalFields.ItemSpacing = 7
        Me.ilpnlAdditionalFields.Location = New System.Drawing.Point(2, 22)
        Me.ilpnlAdditionalFields.Name = "ilpnlAdditionalFields"
        Me.ilpnlAdditionalFields.PanelGradient = CType(resources.GetObject("ilpnlAdditionalFields.PanelGradient"), BrimeDor.Office.Controls.Free.GradientColor)
        Me.ilpnlAdditionalFields.Size = New System.Drawing.Size(534, 190)
        Me.ilpnlAdditionalFields.TabIndex = 0
        '
        'dropdownSecurity
        '
        Me.dropdownSecurity.AlternateMandatoryProvider = Nothing
        Me.dropdownSecurity.AlwaysShowMandatoryIcon = False
        Me.dropdownSecurity.AutoSize = True
        Me.dropdownSecurity.BackColor = System.Drawing.Color.Transparent
        Me.dropdownSecurity.Caption = "Security"
        Me.dropdownSecurity.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.dropdownSecurity.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.dropdownSecurity.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.dropdownSecurity.DataPropertyAndFieldList = CType(resources.GetObject("dropdownSecurity.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dropdownSecurity.DropDownList = False
        Me.dropdownSecurity.DropDownTextControl = New System.Drawing.Size(39, 22)
        Me.dropdownSecurity.DropDownTextFieldIsNumericOnly = False
        Me.dropdownSecurity.DropDownTextFieldMaxLength = 2
        Me.dropdownSecurity.DropDownTextFieldMaxNumericValue = -1
        Me.dropdownSecurity.DropDownTextFieldText = ""
        Me.dropdownSecurity.DropdownWidth = 150
        Me.dropdownSecurity.FieldSize = 150
        Me.dropdownSecurity.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.dropdownSecurity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dropdownSecurity.ID = Nothing
        Me.dropdownSecurity.Location = New System.Drawing.Point(8, 127)
        Me.dropdownSecurity.Mandatory = False
        Me.dropdownSecurity.MandatoryMessage = Nothing
        Me.dropdownSecurity.MandatoryProvider = Me._mandatoryProvider
        Me.dropdownSecurity.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.dropdownSecurity.Name = "dropdownSecurity"
        Me.dropdownSecurity.OriginalMandatoryState = False
        Me.dropdownSecurity.Padding = New System.Windows.Forms.Padding(0, 3, 10, 3)
        Me.dropdownSecurity.ReadOnly = False
        Me.dropdownSecurity.SelectedDescription = Nothing
        Me.dropdownSecurity.SelectedIndex = -1
        Me.dropdownSecurity.SelectedKey = Nothing
        Me.dropdownSecurity.SelectedValue = Nothing
        Me.dropdownSecurity.ShowCaption = True
        Me.dropdownSecurity.Size = New System.Drawing.Size(534, 55)
        Me.dropdownSecurity.TabIndex = 6
        Me.dropdownSecurity.UseAlternateMandatoryProvider = False
        Me.dropdownSecurity.ValueTextField = True
        '
        'textFieldSummary
        '
        Me.textFieldSummary.AlternateMandatoryProvider = Nothing
        Me.textFieldSummary.AlwaysShowMandatoryIcon = False
        Me.textFieldSummary.AutoSize = True
        Me.textFieldSummary.BackColor = System.Drawing.Color.Transparent
        Me.textFieldSummary.Caption = "Summary"
        Me.textFieldSummary.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.textFieldSummary.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.textFieldSummary.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.textFieldSummary.DataPropertyAndFieldList = CType(resources.GetObject("textFieldSummary.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.textFieldSummary.Dock = System.Windows.Forms.DockStyle.Top
        Me.textFieldSummary.DockPanels = False
        Me.textFieldSummary.FieldSize = 400
        Me.textFieldSummary.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.textFieldSummary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.textFieldSummary.HideCaption = True
        Me.textFieldSummary.ID = Nothing
        Me.textFieldSummary.Location = New System.Drawing.Point(8, 88)
        Me.textFieldSummary.Mandatory = False
        Me.textFieldSummary.MandatoryMessage = Nothing
        Me.textFieldSummary.MandatoryProvider = Me._mandatoryProvider
        Me.textFieldSummary.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.textFieldSummary.Name = "textFieldSummary"
        Me.textFieldSummary.OriginalMandatoryState = False
        Me.textFieldSummary.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.textFieldSummary.ReadOnly = False
        Me.textFieldSummary.ShowButton = False
        Me.textFieldSummary.ShowCaption = True
        Me.textFieldSummary.Size = New System.Drawing.Size(534, 32)
        Me.textFieldSummary.TabIndex = 5
        Me.textFieldSummary.TextFieldMaxLength = 200
        Me.textFieldSummary.UseAlternateMandatoryProvider = False
        Me.textFieldSummary.ValidateAs = BrimeDor.Office.Controls.TextFieldControl.InputValidateAs.Text
        '
        'optFieldPublish
        '
        Me.optFieldPublish.AllowDrop = True
        Me.optFieldPublish.AutoSize = True
        Me.optFieldPublish.Caption = "Publish"
        Me.optFieldPublish.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.optFieldPublish.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.optFieldPublish.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.optFieldPublish.DataPropertyAndFieldList = CType(resources.GetObject("optFieldPublish.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.optFieldPublish.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.optFieldPublish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFieldPublish.GapBetweenControls = 0
        Me.optFieldPublish.ID = Nothing
        Me.optFieldPublish.Location = New System.Drawing.Point(8, 43)
        Me.optFieldPublish.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.optFieldPublish.Name = "optFieldPublish"
        Me.optFieldPublish.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.optFieldPublish.SelectedValue = -1
        Me.optFieldPublish.SetHorizontal = False
        Me.optFieldPublish.ShowCaption = True
        Me.optFieldPublish.Size = New System.Drawing.Size(534, 38)
        Me.optFieldPublish.TabIndex = 4
        Me.optFieldPublish.Value = Nothing
        '
        'browseFieldParent
        '
        Me.browseFieldParent.AlternateMandatoryProvider = Nothing
        Me.browseFieldParent.AlwaysShowMandatoryIcon = False
        Me.browseFieldParent.AutoSize = True
        Me.browseFieldParent.BackColor = System.Drawing.Color.Transparent
        Me.browseFieldParent.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.browseFieldParent.BrowseUrl = Nothing
        Me.browseFieldParent.Caption = "Parent"
        Me.browseFieldParent.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.browseFieldParent.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.browseFieldParent.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.browseFieldParent.Code = Nothing
        Me.browseFieldParent.DataPropertyAndFieldList = CType(resources.GetObject("browseFieldParent.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.browseFieldParent.Description = ""
        Me.browseFieldParent.DescriptionBoxWidth = 309
        Me.browseFieldParent.Dock = System.Windows.Forms.DockStyle.Top
        Me.browseFieldParent.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.browseFieldParent.ExtraCode = Nothing
        Me.browseFieldParent.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.browseFieldParent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.browseFieldParent.ID = Nothing
        Me.browseFieldParent.Location = New System.Drawing.Point(8, 8)
        Me.browseFieldParent.Mandatory = False
        Me.browseFieldParent.MandatoryMessage = Nothing
        Me.browseFieldParent.MandatoryProvider = Me._mandatoryProvider
        Me.browseFieldParent.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.browseFieldParent.Name = "browseFieldParent"
        Me.browseFieldParent.OriginalMandatoryState = False
        Me.browseFieldParent.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.browseFieldParent.ParamBrowser = CType(resources.GetObject("browseFieldParent.ParamBrowser"), System.Collections.ArrayList)
        Me.browseFieldParent.ParamControlIdBrowser = CType(resources.GetObject("browseFieldParent.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.browseFieldParent.ParamControlIdKey = Nothing
        Me.browseFieldParent.ParamExtra = Nothing
        Me.browseFieldParent.ReadOnly = False
        Me.browseFieldParent.ShowCaption = True
        Me.browseFieldParent.Size = New System.Drawing.Size(534, 28)
        Me.browseFieldParent.TabIndex = 3
        Me.browseFieldParent.TextBoxWidth = 157
        Me.browseFieldParent.UseAlternateMandatoryProvider = False
        Me.browseFieldParent.UseParamExtra = False
        '
        'xppnlMainFields
        '
        Me.xppnlMainFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xppnlMainFields.AutoSize = True
        Me.xppnlMainFields.BackColor = System.Drawing.Color.Transparent
        Me.xppnlMainFields.Caption = "Main fields"
        Me.xppnlMainFields.CaptionGradient.End = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlMainFields.CaptionGradient.Start = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.xppnlMainFields.CaptionUnderline = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.xppnlMainFields.Controls.Add(Me.ilpnlMainFields)
        Me.xppnlMainFields.CurveRadius = 6
        Me.xppnlMainFields.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.xppnlMainFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.xppnlMainFields.ImageItems.ImageSet = Nothing
        Me.xppnlMainFields.Location = New System.Drawing.Point(8, 8)
        Me.xppnlMainFields.Name = "xppnlMainFields"
        Me.xppnlMainFields.PanelGradient.End = System.Drawing.Color.Transparent
        Me.xppnlMainFields.PanelGradient.Start = System.Drawing.Color.Transparent
        Me.xppnlMainFields.Size = New System.Drawing.Size(538, 182)
        Me.xppnlMainFields.TabIndex = 0
        Me.xppnlMainFields.TextColors.Foreground = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.xppnlMainFields.TextHighlightColors.Foreground = System.Drawing.Color.Black
        '
        'ilpnlMainFields
        '
        Me.ilpnlMainFields.AutoSize = True
        Me.ilpnlMainFields.BackColor = System.Drawing.Color.Transparent
        Me.ilpnlMainFields.BackgroundStyle = BrimeDor.Office.Controls.Free.BackgroundStyle.Office2007
        Me.ilpnlMainFields.Controls.Add(Me.pnlFollowUp)
        Me.ilpnlMainFields.Controls.Add(Me.pnlCorporateTags_Inner)
        Me.ilpnlMainFields.Controls.Add(Me.pnlDynamicMandatoryFields2)
        Me.ilpnlMainFields.Controls.Add(Me.pnlMandatoryFields2)
        Me.ilpnlMainFields.Controls.Add(Me.pnlKnownRecipients)
        Me.ilpnlMainFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ilpnlMainFields.ItemSpacing = 7
        Me.ilpnlMainFields.Location = New System.Drawing.Point(2, 22)
        Me.ilpnlMainFields.Name = "ilpnlMainFields"
        Me.ilpnlMainFields.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.ilpnlMainFields.PanelGradient = CType(resources.GetObject("ilpnlMainFields.PanelGradient"), BrimeDor.Office.Controls.Free.GradientColor)
        Me.ilpnlMainFields.Size = New System.Drawing.Size(534, 153)
        Me.ilpnlMainFields.TabIndex = 0
        '
        'pnlFollowUp
        '
        Me.pnlFollowUp.AutoSize = True
        Me.pnlFollowUp.Controls.Add(Me.checkFieldFollowUp)
        Me.pnlFollowUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFollowUp.Location = New System.Drawing.Point(8, 131)
        Me.pnlFollowUp.Name = "pnlFollowUp"
        Me.pnlFollowUp.Size = New System.Drawing.Size(534, 14)
        Me.pnlFollowUp.TabIndex = 58
        '
        'checkFieldFollowUp
        '
        Me.checkFieldFollowUp.AutoSize = True
        Me.checkFieldFollowUp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.checkFieldFollowUp.Caption = ""
        Me.checkFieldFollowUp.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.checkFieldFollowUp.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkFieldFollowUp.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.checkFieldFollowUp.Checked = False
        Me.checkFieldFollowUp.DataPropertyAndFieldList = CType(resources.GetObject("checkFieldFollowUp.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.checkFieldFollowUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.checkFieldFollowUp.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.checkFieldFollowUp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.checkFieldFollowUp.ID = Nothing
        Me.checkFieldFollowUp.Location = New System.Drawing.Point(0, 0)
        Me.checkFieldFollowUp.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.checkFieldFollowUp.Name = "checkFieldFollowUp"
        Me.checkFieldFollowUp.ShowCaption = True
        Me.checkFieldFollowUp.Size = New System.Drawing.Size(534, 14)
        Me.checkFieldFollowUp.TabIndex = 0
        Me.checkFieldFollowUp.UseLeftLabel = False
        '
        'pnlCorporateTags_Inner
        '
        Me.pnlCorporateTags_Inner.AutoSize = True
        Me.pnlCorporateTags_Inner.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCorporateTags_Inner.Controls.Add(Me.pnlCorporateTagsTop)
        Me.pnlCorporateTags_Inner.Controls.Add(Me.pnlCorporateTagsBottom)
        Me.pnlCorporateTags_Inner.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCorporateTags_Inner.Location = New System.Drawing.Point(8, 74)
        Me.pnlCorporateTags_Inner.Name = "pnlCorporateTags_Inner"
        Me.pnlCorporateTags_Inner.Size = New System.Drawing.Size(534, 50)
        Me.pnlCorporateTags_Inner.TabIndex = 57
        '
        'pnlCorporateTagsTop
        '
        Me.pnlCorporateTagsTop.AutoSize = True
        Me.pnlCorporateTagsTop.Controls.Add(Me.tagManagerCorporate)
        Me.pnlCorporateTagsTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCorporateTagsTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlCorporateTagsTop.MinimumSize = New System.Drawing.Size(0, 21)
        Me.pnlCorporateTagsTop.Name = "pnlCorporateTagsTop"
        Me.pnlCorporateTagsTop.Padding = New System.Windows.Forms.Padding(3, 0, 7, 0)
        Me.pnlCorporateTagsTop.Size = New System.Drawing.Size(534, 21)
        Me.pnlCorporateTagsTop.TabIndex = 20
        '
        'tagManagerCorporate
        '
        Me.tagManagerCorporate.AllowTagRemoval = True
        Me.tagManagerCorporate.AutoSize = True
        Me.tagManagerCorporate.Caption = "Corporate tags"
        Me.tagManagerCorporate.CaptionAlign = System.Drawing.ContentAlignment.TopRight
        Me.tagManagerCorporate.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.tagManagerCorporate.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.tagManagerCorporate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tagManagerCorporate.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tagManagerCorporate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tagManagerCorporate.Location = New System.Drawing.Point(3, 0)
        Me.tagManagerCorporate.Margin = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.tagManagerCorporate.MaximumNumberOfLines = 3
        Me.tagManagerCorporate.Name = "tagManagerCorporate"
        Me.tagManagerCorporate.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.tagManagerCorporate.ParentPanel = Nothing
        Me.tagManagerCorporate.ShowCaption = True
        Me.tagManagerCorporate.ShowRemoveButtonAsImage = True
        Me.tagManagerCorporate.ShowTagsWithHandCursor = True
        Me.tagManagerCorporate.ShowTagsWithRemoveButton = True
        Me.tagManagerCorporate.ShowTagsWithSeparator = True
        Me.tagManagerCorporate.ShowTagsWithUnderline = False
        Me.tagManagerCorporate.Size = New System.Drawing.Size(524, 21)
        Me.tagManagerCorporate.TabIndex = 21
        Me.tagManagerCorporate.TagListTextColor = System.Drawing.SystemColors.ControlText
        Me.tagManagerCorporate.TagListTextFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.tagManagerCorporate.TagListWidth = 404
        '
        'pnlCorporateTagsBottom
        '
        Me.pnlCorporateTagsBottom.AutoSize = True
        Me.pnlCorporateTagsBottom.Controls.Add(Me.browseCorporateTags)
        Me.pnlCorporateTagsBottom.Controls.Add(Me.linkLabelAddCorporateTag)
        Me.pnlCorporateTagsBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCorporateTagsBottom.Location = New System.Drawing.Point(0, 21)
        Me.pnlCorporateTagsBottom.Name = "pnlCorporateTagsBottom"
        Me.pnlCorporateTagsBottom.Size = New System.Drawing.Size(534, 29)
        Me.pnlCorporateTagsBottom.TabIndex = 19
        '
        'browseCorporateTags
        '
        Me.browseCorporateTags.AutoSize = True
        Me.browseCorporateTags.Location = New System.Drawing.Point(159, 0)
        Me.browseCorporateTags.Margin = New System.Windows.Forms.Padding(4)
        Me.browseCorporateTags.Name = "browseCorporateTags"
        Me.browseCorporateTags.NoClear = False
        Me.browseCorporateTags.Size = New System.Drawing.Size(27, 25)
        Me.browseCorporateTags.TabIndex = 18
        Me.browseCorporateTags.Visible = False
        '
        'linkLabelAddCorporateTag
        '
        Me.linkLabelAddCorporateTag.AutoSize = True
        Me.linkLabelAddCorporateTag.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkLabelAddCorporateTag.Location = New System.Drawing.Point(112, 0)
        Me.linkLabelAddCorporateTag.Name = "linkLabelAddCorporateTag"
        Me.linkLabelAddCorporateTag.Size = New System.Drawing.Size(40, 13)
        Me.linkLabelAddCorporateTag.TabIndex = 17
        Me.linkLabelAddCorporateTag.TabStop = True
        Me.linkLabelAddCorporateTag.Text = "Add... "
        '
        'pnlDynamicMandatoryFields2
        '
        Me.pnlDynamicMandatoryFields2.AutoSize = True
        Me.pnlDynamicMandatoryFields2.BackColor = System.Drawing.Color.Transparent
        Me.pnlDynamicMandatoryFields2.BackgroundStyle = BrimeDor.Office.Controls.Free.BackgroundStyle.Office2007
        Me.pnlDynamicMandatoryFields2.BorderMargin = New System.Drawing.Size(0, 0)
        Me.pnlDynamicMandatoryFields2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDynamicMandatoryFields2.ItemSpacing = 7
        Me.pnlDynamicMandatoryFields2.Location = New System.Drawing.Point(8, 67)
        Me.pnlDynamicMandatoryFields2.Name = "pnlDynamicMandatoryFields2"
        Me.pnlDynamicMandatoryFields2.PanelGradient = CType(resources.GetObject("pnlDynamicMandatoryFields2.PanelGradient"), BrimeDor.Office.Controls.Free.GradientColor)
        Me.pnlDynamicMandatoryFields2.Size = New System.Drawing.Size(534, 0)
        Me.pnlDynamicMandatoryFields2.TabIndex = 56
        '
        'pnlMandatoryFields2
        '
        Me.pnlMandatoryFields2.AutoSize = True
        Me.pnlMandatoryFields2.Controls.Add(Me.textFieldVersionToUse)
        Me.pnlMandatoryFields2.Controls.Add(Me.optFieldSaveAs)
        Me.pnlMandatoryFields2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMandatoryFields2.Location = New System.Drawing.Point(8, 28)
        Me.pnlMandatoryFields2.Name = "pnlMandatoryFields2"
        Me.pnlMandatoryFields2.Size = New System.Drawing.Size(534, 32)
        Me.pnlMandatoryFields2.TabIndex = 43
        '
        'textFieldVersionToUse
        '
        Me.textFieldVersionToUse.AlternateMandatoryProvider = Nothing
        Me.textFieldVersionToUse.AlwaysShowMandatoryIcon = False
        Me.textFieldVersionToUse.AutoSize = True
        Me.textFieldVersionToUse.BackColor = System.Drawing.Color.Transparent
        Me.textFieldVersionToUse.Caption = "Version"
        Me.textFieldVersionToUse.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.textFieldVersionToUse.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.textFieldVersionToUse.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.textFieldVersionToUse.DataPropertyAndFieldList = CType(resources.GetObject("textFieldVersionToUse.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.textFieldVersionToUse.Dock = System.Windows.Forms.DockStyle.Top
        Me.textFieldVersionToUse.DockPanels = False
        Me.textFieldVersionToUse.FieldSize = DropdownControlWidth
        Me.textFieldVersionToUse.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.textFieldVersionToUse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.textFieldVersionToUse.HideCaption = True
        Me.textFieldVersionToUse.ID = Nothing
        Me.textFieldVersionToUse.Location = New System.Drawing.Point(0, 0)
        Me.textFieldVersionToUse.Mandatory = False
        Me.textFieldVersionToUse.MandatoryMessage = Nothing
        Me.textFieldVersionToUse.MandatoryProvider = Me._mandatoryProvider
        Me.textFieldVersionToUse.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.textFieldVersionToUse.Name = "textFieldVersionToUse"
        Me.textFieldVersionToUse.OriginalMandatoryState = False
        Me.textFieldVersionToUse.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.textFieldVersionToUse.ReadOnly = False
        Me.textFieldVersionToUse.ShowButton = False
        Me.textFieldVersionToUse.ShowCaption = True
        Me.textFieldVersionToUse.Size = New System.Drawing.Size(534, 32)
        Me.textFieldVersionToUse.TabIndex = 1
        Me.textFieldVersionToUse.TextFieldMaxLength = 32767
        Me.textFieldVersionToUse.UseAlternateMandatoryProvider = False
        Me.textFieldVersionToUse.ValidateAs = BrimeDor.Office.Controls.TextFieldControl.InputValidateAs.Text
        '
        'optFieldSaveAs
        '
        Me.optFieldSaveAs.AllowDrop = True
        Me.optFieldSaveAs.AutoSize = True
        Me.optFieldSaveAs.Caption = "Save As"
        Me.optFieldSaveAs.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.optFieldSaveAs.CaptionFont = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.optFieldSaveAs.CaptionForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.optFieldSaveAs.DataPropertyAndFieldList = CType(resources.GetObject("optFieldSaveAs.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.optFieldSaveAs.Dock = System.Windows.Forms.DockStyle.Top
        Me.optFieldSaveAs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optFieldSaveAs.GapBetweenControls = 0
        Me.optFieldSaveAs.ID = Nothing
        Me.optFieldSaveAs.Location = New System.Drawing.Point(0, 0)
        Me.optFieldSaveAs.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.optFieldSaveAs.Name = "optFieldSaveAs"
        Me.optFieldSaveAs.SelectedValue = -1
        Me.optFieldSaveAs.SetHorizontal = False
        Me.optFieldSaveAs.ShowCaption = True
        Me.optFieldSaveAs.Size = New System.Drawing.Size(534, 0)
        Me.optFieldSaveAs.TabIndex = 5
        Me.optFieldSaveAs.Value = Nothing
        '
        'pnlKnownRecipients
        '
        Me.pnlKnownRecipients.AutoSize = True
        Me.pnlKnownRecipients.Controls.Add(Me.linkLabelKnownRecipients)
        Me.pnlKnownRecipients.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlKnownRecipients.Location = New System.Drawing.Point(8, 8)
        Me.pnlKnownRecipients.Name = "pnlKnownRecipients"
        Me.pnlKnownRecipients.Size = New System.Drawing.Size(534, 13)
        Me.pnlKnownRecipients.TabIndex = 59
        Me.pnlKnownRecipients.Visible = False
        '
        'linkLabelKnownRecipients
        '
        Me.linkLabelKnownRecipients.AutoSize = True
        Me.linkLabelKnownRecipients.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkLabelKnownRecipients.Location = New System.Drawing.Point(112, 0)
        Me.linkLabelKnownRecipients.Name = "linkLabelKnownRecipients"
        Me.linkLabelKnownRecipients.Size = New System.Drawing.Size(115, 13)
        Me.linkLabelKnownRecipients.TabIndex = 17
        Me.linkLabelKnownRecipients.TabStop = True
        Me.linkLabelKnownRecipients.Text = "%d known recipients"
        '
        '_alternateMandatoryProvider
        '
        Me._alternateMandatoryProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me._alternateMandatoryProvider.ContainerControl = Me
        Me._alternateMandatoryProvider.Icon = CType(resources.GetObject("_alternateMandatoryProvider.Icon"), System.Drawing.Icon)
        Me._alternateMandatoryProvider.RightToLeft = True
        '
        'browseFieldAccount
        '
        Me.browseFieldAccount.AlternateMandatoryProvider = Nothing
        Me.browseFieldAccount.AlwaysShowMandatoryIcon = False
        Me.browseFieldAccount.AutoSize = True
        Me.browseFieldAccount.BrowseUrl = Nothing
        Me.browseFieldAccount.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.browseFieldAccount.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.browseFieldAccount.Code = Nothing
        Me.browseFieldAccount.DataPropertyAndFieldList = CType(resources.GetObject("browseFieldAccount.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.browseFieldAccount.Description = Nothing
        Me.browseFieldAccount.DescriptionBoxWidth = 190
        Me.browseFieldAccount.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.browseFieldAccount.ExtraCode = Nothing
        Me.browseFieldAccount.ID = Nothing
        Me.browseFieldAccount.Location = New System.Drawing.Point(0, 0)
        Me.browseFieldAccount.Mandatory = False
        Me.browseFieldAccount.MandatoryMessage = Nothing
        Me.browseFieldAccount.MandatoryProvider = Nothing
        Me.browseFieldAccount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.browseFieldAccount.Name = "browseFieldAccount"
        Me.browseFieldAccount.OriginalMandatoryState = False
        Me.browseFieldAccount.ParamBrowser = CType(resources.GetObject("browseFieldAccount.ParamBrowser"), System.Collections.ArrayList)
        Me.browseFieldAccount.ParamControlIdBrowser = CType(resources.GetObject("browseFieldAccount.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.browseFieldAccount.ParamControlIdKey = Nothing
        Me.browseFieldAccount.ParamExtra = Nothing
        Me.browseFieldAccount.ReadOnly = False
        Me.browseFieldAccount.ShowCaption = True
        Me.browseFieldAccount.Size = New System.Drawing.Size(460, 22)
        Me.browseFieldAccount.TabIndex = 0
        Me.browseFieldAccount.TextBoxWidth = 119
        Me.browseFieldAccount.UseAlternateMandatoryProvider = False
        Me.browseFieldAccount.UseParamExtra = False
        '
        'browseFieldOpportunity
        '
        Me.browseFieldOpportunity.AlternateMandatoryProvider = Nothing
        Me.browseFieldOpportunity.AlwaysShowMandatoryIcon = False
        Me.browseFieldOpportunity.AutoSize = True
        Me.browseFieldOpportunity.BrowseUrl = Nothing
        Me.browseFieldOpportunity.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.browseFieldOpportunity.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.browseFieldOpportunity.Code = Nothing
        Me.browseFieldOpportunity.DataPropertyAndFieldList = CType(resources.GetObject("browseFieldOpportunity.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.browseFieldOpportunity.Description = Nothing
        Me.browseFieldOpportunity.DescriptionBoxWidth = 190
        Me.browseFieldOpportunity.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.browseFieldOpportunity.ExtraCode = Nothing
        Me.browseFieldOpportunity.ID = Nothing
        Me.browseFieldOpportunity.Location = New System.Drawing.Point(0, 0)
        Me.browseFieldOpportunity.Mandatory = False
        Me.browseFieldOpportunity.MandatoryMessage = Nothing
        Me.browseFieldOpportunity.MandatoryProvider = Nothing
        Me.browseFieldOpportunity.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.browseFieldOpportunity.Name = "browseFieldOpportunity"
        Me.browseFieldOpportunity.OriginalMandatoryState = False
        Me.browseFieldOpportunity.ParamBrowser = CType(resources.GetObject("browseFieldOpportunity.ParamBrowser"), System.Collections.ArrayList)
        Me.browseFieldOpportunity.ParamControlIdBrowser = CType(resources.GetObject("browseFieldOpportunity.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.browseFieldOpportunity.ParamControlIdKey = Nothing
        Me.browseFieldOpportunity.ParamExtra = Nothing
        Me.browseFieldOpportunity.ReadOnly = False
        Me.browseFieldOpportunity.ShowCaption = True
        Me.browseFieldOpportunity.Size = New System.Drawing.Size(460, 22)
        Me.browseFieldOpportunity.TabIndex = 0
        Me.browseFieldOpportunity.TextBoxWidth = 119
        Me.browseFieldOpportunity.UseAlternateMandatoryProvider = False
        Me.browseFieldOpportunity.UseParamExtra = False
        '
        'SaveAsDocument
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(554, 878)
        Me.Controls.Add(Me.pnlControlButtons)
        Me.Controls.Add(Me.xppnlSaveAsDocument)
        Me.Controls.Add(Me.pnlSaveAsDocument)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(MinimalFormWidth, 38)
        Me.Name = "SaveAsDocument"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "SaveAsDocument"
        Me.Text = "Document: Save As"
        Me.pnlDocumentSaveAsMode.ResumeLayout(False)
        Me.pnlDocumentSaveAsMode.PerformLayout()
        Me.pnlDocumentType.ResumeLayout(False)
        Me.pnlDocumentType.PerformLayout()
        Me.pnlDocumentType_Buttom.ResumeLayout(False)
        Me.pnlDocumentType_Buttom.PerformLayout()
        CType(Me._mandatoryProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSaveAsDocument.ResumeLayout(False)
        Me.pnlSaveAsDocument.PerformLayout()
        Me.pnlControlButtons.ResumeLayout(False)
        Me.pnlControlButtons.PerformLayout()
        CType(Me.xppnlSaveAsDocument, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xppnlSaveAsDocument.ResumeLayout(False)
        Me.xppnlSaveAsDocument.PerformLayout()
        Me.xppnlRights.ResumeLayout(False)
        Me.xppnlRights.PerformLayout()
        CType(Me.ilpnlRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ilpnlRights.ResumeLayout(False)
        Me.ilpnlRights.PerformLayout()
        Me.pnlRights_Inner.ResumeLayout(False)
        Me.pnlRights_Inner.PerformLayout()
        Me.xppnlTagging.ResumeLayout(False)
        CType(Me.ilpnlTagging, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ilpnlTagging.ResumeLayout(False)
        Me.ilpnlTagging.PerformLayout()
        Me.pnlMyTags_Inner.ResumeLayout(False)
        Me.pnlMyTags_Inner.PerformLayout()
        Me.pnlTaggingPanelsLeft.ResumeLayout(False)
        Me.pnlTaggingPanelsLeft.PerformLayout()
        Me.pnlManualInputTags.ResumeLayout(False)
        Me.pnlManualInputTags.PerformLayout()
        Me.pnlSelectableTags.ResumeLayout(False)
        Me.pnlSelectableTags.PerformLayout()
        Me.pnlSelectedTags.ResumeLayout(False)
        Me.pnlSelectedTags.PerformLayout()
        Me.xppnlAdditionalFields.ResumeLayout(False)
        Me.xppnlAdditionalFields.PerformLayout()
        CType(Me.ilpnlAdditionalFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ilpnlAdditionalFields.ResumeLayout(False)
        Me.ilpnlAdditionalFields.PerformLayout()
        Me.xppnlMainFields.ResumeLayout(False)
        Me.xppnlMainFields.PerformLayout()
        CType(Me.ilpnlMainFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ilpnlMainFields.ResumeLayout(False)
        Me.ilpnlMainFields.PerformLayout()
        Me.pnlFollowUp.ResumeLayout(False)
        Me.pnlFollowUp.PerformLayout()
        Me.pnlCorporateTags_Inner.ResumeLayout(False)
        Me.pnlCorporateTags_Inner.PerformLayout()
        Me.pnlCorporateTagsTop.ResumeLayout(False)
        Me.pnlCorporateTagsTop.PerformLayout()
        Me.pnlCorporateTagsBottom.ResumeLayout(False)
        Me.pnlCorporateTagsBottom.PerformLayout()
        CType(Me.pnlDynamicMandatoryFields2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMandatoryFields2.ResumeLayout(False)
        Me.pnlMandatoryFields2.PerformLayout()
        Me.pnlKnownRecipients.ResumeLayout(False)
        Me.pnlKnownRecipients.PerformLayout()
        CType(Me._alternateMandatoryProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
