Partial Class MailMergeSearchForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MailMergeSearchForm))
        Me.tcMerge = New System.Windows.Forms.TabControl
        Me.tpCRM = New System.Windows.Forms.TabPage
        Me.pnlTabCRM = New System.Windows.Forms.Panel
        Me.PnlCRM = New System.Windows.Forms.Panel
        Me.bfCRMID = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.bfHRMID = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.gbContact = New System.Windows.Forms.GroupBox
        Me.chkIncludeContact = New System.Windows.Forms.CheckBox
        Me.bfLanguage = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblJobTitle = New System.Windows.Forms.Label
        Me.txtJobTitle = New System.Windows.Forms.TextBox
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.lblLastName = New System.Windows.Forms.Label
        Me.gbStatus = New System.Windows.Forms.GroupBox
        Me.chkStat_Ref = New System.Windows.Forms.CheckBox
        Me.chkStat_Pil = New System.Windows.Forms.CheckBox
        Me.chkStat_Pass = New System.Windows.Forms.CheckBox
        Me.chkStat_NV = New System.Windows.Forms.CheckBox
        Me.chkStat_Ina = New System.Windows.Forms.CheckBox
        Me.chkStat_Bloc = New System.Windows.Forms.CheckBox
        Me.chkStat_Act = New System.Windows.Forms.CheckBox
        Me.gbType = New System.Windows.Forms.GroupBox
        Me.chkType_Suspect = New System.Windows.Forms.CheckBox
        Me.chkType_NV = New System.Windows.Forms.CheckBox
        Me.chkType_Div = New System.Windows.Forms.CheckBox
        Me.chkType_Sup = New System.Windows.Forms.CheckBox
        Me.chkType_Pros = New System.Windows.Forms.CheckBox
        Me.chkType_Lead = New System.Windows.Forms.CheckBox
        Me.chkType_Bank = New System.Windows.Forms.CheckBox
        Me.chkType_Resl = New System.Windows.Forms.CheckBox
        Me.chkType_Cust = New System.Windows.Forms.CheckBox
        Me.chkType_Ass = New System.Windows.Forms.CheckBox
        Me.gbAccount = New System.Windows.Forms.GroupBox
        Me.bfProject = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.bfAcctManager = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.bfDivision = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblReseller = New System.Windows.Forms.Label
        Me.bfReseller = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblNameSearch = New System.Windows.Forms.Label
        Me.cmbNameSearch = New System.Windows.Forms.ComboBox
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.gbMarketing = New System.Windows.Forms.GroupBox
        Me.bfClassification = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.bfSubsector = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.bfSector = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblSource = New System.Windows.Forms.Label
        Me.bfSource = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblSize = New System.Windows.Forms.Label
        Me.bfSize = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblRating = New System.Windows.Forms.Label
        Me.bfRating = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.gbAddress = New System.Windows.Forms.GroupBox
        Me.bfState = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.bfCountry = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblCity = New System.Windows.Forms.Label
        Me.txtCity = New System.Windows.Forms.TextBox
        Me.txtZip = New System.Windows.Forms.TextBox
        Me.lblZip = New System.Windows.Forms.Label
        Me.tpHRM = New System.Windows.Forms.TabPage
        Me.pnlTabHRM = New System.Windows.Forms.Panel
        Me.lblHRMEmpOperator = New System.Windows.Forms.Label
        Me.cmbHRMEmpOperator = New System.Windows.Forms.ComboBox
        Me.pnlHRM = New System.Windows.Forms.Panel
        Me.gbHRMGeneral = New System.Windows.Forms.GroupBox
        Me.lblHRM_1 = New System.Windows.Forms.Label
        Me.lblHRM_2 = New System.Windows.Forms.Label
        Me.txtHRMPlaceBirth = New System.Windows.Forms.TextBox
        Me.lblHRMPlaceBirth = New System.Windows.Forms.Label
        Me.lblHRMDateOfBirth = New System.Windows.Forms.Label
        Me.dfHRMDateOfBirthFrom = New BrimeDor.Office.Controls.DateFieldControl
        Me.dfHRMDateOfBirthTo = New BrimeDor.Office.Controls.DateFieldControl
        Me.cmbHRMAvailability = New System.Windows.Forms.ComboBox
        Me.lblHRMAvailability = New System.Windows.Forms.Label
        Me.lblHRMNationalityName = New System.Windows.Forms.Label
        Me.cmbHRMRole = New System.Windows.Forms.ComboBox
        Me.lblHRMRole = New System.Windows.Forms.Label
        Me.cmbHRMIsBlocked = New System.Windows.Forms.ComboBox
        Me.bfHRMNationalityName = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblHRMBlocked = New System.Windows.Forms.Label
        Me.lblHRMNameSearch = New System.Windows.Forms.Label
        Me.cmbHRMNameSearchMode = New System.Windows.Forms.ComboBox
        Me.lblHRMDateMarried = New System.Windows.Forms.Label
        Me.cmbHRMMarital = New System.Windows.Forms.ComboBox
        Me.lblHRMMarital = New System.Windows.Forms.Label
        Me.lblHRMGender = New System.Windows.Forms.Label
        Me.cmbHRMGender = New System.Windows.Forms.ComboBox
        Me.lblHRMLanguageName = New System.Windows.Forms.Label
        Me.bfHRMLanguageName = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblHRMProjectName = New System.Windows.Forms.Label
        Me.txtHRMName = New System.Windows.Forms.TextBox
        Me.lblHRMName = New System.Windows.Forms.Label
        Me.dfHRMDateMarriedFrom = New BrimeDor.Office.Controls.DateFieldControl
        Me.dfHRMDateMarriedTo = New BrimeDor.Office.Controls.DateFieldControl
        Me.lblHRMManagerEmpty = New System.Windows.Forms.Label
        Me.chkHRMManagerEmpty = New System.Windows.Forms.CheckBox
        Me.bfHRMProjectName = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.gbHRMOrganization = New System.Windows.Forms.GroupBox
        Me.txtHRMSecurityLevelTo = New System.Windows.Forms.TextBox
        Me.lblHRM_9 = New System.Windows.Forms.Label
        Me.txtHRMSecurityLevelFrom = New System.Windows.Forms.TextBox
        Me.lblHRMSecurityLevel = New System.Windows.Forms.Label
        Me.txtHRMAssistant = New System.Windows.Forms.TextBox
        Me.lblHRMAssistant = New System.Windows.Forms.Label
        Me.txtHRMManager = New System.Windows.Forms.TextBox
        Me.lblHRMManager = New System.Windows.Forms.Label
        Me.lblHRMCostCenterName = New System.Windows.Forms.Label
        Me.bfHRMCostCenterName = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblHRMDivisionName = New System.Windows.Forms.Label
        Me.bfHRMDivisionName = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.cmbHRMDivisionGroup = New System.Windows.Forms.ComboBox
        Me.lblHRMDivisionGroup = New System.Windows.Forms.Label
        Me.txtHRMJobLevel02To = New System.Windows.Forms.TextBox
        Me.lblHRM_8 = New System.Windows.Forms.Label
        Me.txtHRMJobLevel02From = New System.Windows.Forms.TextBox
        Me.lblHRMJobLevel02 = New System.Windows.Forms.Label
        Me.txtHRMFocus = New System.Windows.Forms.TextBox
        Me.lblHRMFocus = New System.Windows.Forms.Label
        Me.lblHRMJobActivity = New System.Windows.Forms.Label
        Me.cmbHRMJobActivity = New System.Windows.Forms.ComboBox
        Me.lblHRMJobGroup = New System.Windows.Forms.Label
        Me.cmbHRMJobGroup = New System.Windows.Forms.ComboBox
        Me.txtHRMJobTitle = New System.Windows.Forms.TextBox
        Me.lblHRMJobTitle = New System.Windows.Forms.Label
        Me.gbHRMEmployment = New System.Windows.Forms.GroupBox
        Me.lblHRM_7 = New System.Windows.Forms.Label
        Me.lblHRM_5 = New System.Windows.Forms.Label
        Me.lblHRM_4 = New System.Windows.Forms.Label
        Me.lblHRM_3 = New System.Windows.Forms.Label
        Me.lblHRMProbationEndDate = New System.Windows.Forms.Label
        Me.dfHRMProbationEndDateFrom = New BrimeDor.Office.Controls.DateFieldControl
        Me.dfHRMProbationEndDateTo = New BrimeDor.Office.Controls.DateFieldControl
        Me.txtHRMProbation = New System.Windows.Forms.TextBox
        Me.lblHRMProPeriod = New System.Windows.Forms.Label
        Me.txtHRMRating = New System.Windows.Forms.TextBox
        Me.lblHRMRating = New System.Windows.Forms.Label
        Me.txtHRMFTETo = New System.Windows.Forms.TextBox
        Me.lblHRM_6 = New System.Windows.Forms.Label
        Me.txtHRMFTEFrom = New System.Windows.Forms.TextBox
        Me.lblHRMFTE = New System.Windows.Forms.Label
        Me.lblHRMContractEndDate = New System.Windows.Forms.Label
        Me.dfHRMContractEndDateFrom = New BrimeDor.Office.Controls.DateFieldControl
        Me.dfHRMContractEndDateTo = New BrimeDor.Office.Controls.DateFieldControl
        Me.lblHRMInactiveDate = New System.Windows.Forms.Label
        Me.dfHRMInactiveDateFrom = New BrimeDor.Office.Controls.DateFieldControl
        Me.dfHRMInactiveDateTo = New BrimeDor.Office.Controls.DateFieldControl
        Me.lblHRMEmpStartDate = New System.Windows.Forms.Label
        Me.dfHRMEmpStartDateFrom = New BrimeDor.Office.Controls.DateFieldControl
        Me.dfHRMEmpStartDateTo = New BrimeDor.Office.Controls.DateFieldControl
        Me.gbHRMPersonal = New System.Windows.Forms.GroupBox
        Me.txtHRMSocialNum = New System.Windows.Forms.TextBox
        Me.lblHRMSocialNum = New System.Windows.Forms.Label
        Me.txtHRMSkills = New System.Windows.Forms.TextBox
        Me.lblHRMSkills = New System.Windows.Forms.Label
        Me.txtHRMPostcode = New System.Windows.Forms.TextBox
        Me.lblHRMPostcode = New System.Windows.Forms.Label
        Me.txtHRMCity = New System.Windows.Forms.TextBox
        Me.lblHRMCity = New System.Windows.Forms.Label
        Me.lblHRMStateName = New System.Windows.Forms.Label
        Me.bfHRMStateName = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.lblHRMCountryName = New System.Windows.Forms.Label
        Me.bfHRMCountryName = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.gbHRMOffice = New System.Windows.Forms.GroupBox
        Me.txtHRMPhone = New System.Windows.Forms.TextBox
        Me.lblHRMPhone = New System.Windows.Forms.Label
        Me.txtHRMRoom = New System.Windows.Forms.TextBox
        Me.lblHRMRoom = New System.Windows.Forms.Label
        Me.lblHRMPLocation = New System.Windows.Forms.Label
        Me.cmbHRMPhysicalLocation = New System.Windows.Forms.ComboBox
        Me.lblHRMCLocation = New System.Windows.Forms.Label
        Me.cmbHRMContractLocation = New System.Windows.Forms.ComboBox
        Me.gbHRMStatus = New System.Windows.Forms.GroupBox
        Me.chkHRMStatus_T = New System.Windows.Forms.CheckBox
        Me.chkHRMStatus_R = New System.Windows.Forms.CheckBox
        Me.chkHRMStatus_F = New System.Windows.Forms.CheckBox
        Me.chkHRMStatus_I = New System.Windows.Forms.CheckBox
        Me.chkHRMStatus_H = New System.Windows.Forms.CheckBox
        Me.chkHRMStatus_A = New System.Windows.Forms.CheckBox
        Me.gbHRMType = New System.Windows.Forms.GroupBox
        Me.chkHRMType_V = New System.Windows.Forms.CheckBox
        Me.chkHRMType_A = New System.Windows.Forms.CheckBox
        Me.chkHRMType_T = New System.Windows.Forms.CheckBox
        Me.chkHRMType_S = New System.Windows.Forms.CheckBox
        Me.chkHRMType_C = New System.Windows.Forms.CheckBox
        Me.chkHRMType_E = New System.Windows.Forms.CheckBox
        Me.tpTemplate = New System.Windows.Forms.TabPage
        Me.pnlTemplate = New System.Windows.Forms.Panel
        Me.gbTemplate = New System.Windows.Forms.GroupBox
        Me.bfTemplate = New BrimeDor.Office.Controls.BrowserFieldControl
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.SsStatus = New System.Windows.Forms.StatusStrip
        Me.SslStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDownload = New System.Windows.Forms.Button
        Me.btnColumns = New System.Windows.Forms.Button
        Me.tcMerge.SuspendLayout()
        Me.tpCRM.SuspendLayout()
        Me.pnlTabCRM.SuspendLayout()
        Me.PnlCRM.SuspendLayout()
        Me.gbContact.SuspendLayout()
        Me.gbStatus.SuspendLayout()
        Me.gbType.SuspendLayout()
        Me.gbAccount.SuspendLayout()
        Me.gbMarketing.SuspendLayout()
        Me.gbAddress.SuspendLayout()
        Me.tpHRM.SuspendLayout()
        Me.pnlTabHRM.SuspendLayout()
        Me.pnlHRM.SuspendLayout()
        Me.gbHRMGeneral.SuspendLayout()
        Me.gbHRMOrganization.SuspendLayout()
        Me.gbHRMEmployment.SuspendLayout()
        Me.gbHRMPersonal.SuspendLayout()
        Me.gbHRMOffice.SuspendLayout()
        Me.gbHRMStatus.SuspendLayout()
        Me.gbHRMType.SuspendLayout()
        Me.tpTemplate.SuspendLayout()
        Me.pnlTemplate.SuspendLayout()
        Me.gbTemplate.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SsStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcMerge
        '
        Me.tcMerge.Controls.Add(Me.tpCRM)
        Me.tcMerge.Controls.Add(Me.tpHRM)
        Me.tcMerge.Controls.Add(Me.tpTemplate)
        Me.tcMerge.Location = New System.Drawing.Point(6, 12)
        Me.tcMerge.Name = "tcMerge"
        Me.tcMerge.SelectedIndex = 0
        Me.tcMerge.Size = New System.Drawing.Size(857, 608)
        Me.tcMerge.TabIndex = 0
        Me.tcMerge.TabStop = False
        '
        'tpCRM
        '
        Me.tpCRM.BackColor = System.Drawing.SystemColors.Control
        Me.tpCRM.Controls.Add(Me.pnlTabCRM)
        Me.tpCRM.Location = New System.Drawing.Point(4, 22)
        Me.tpCRM.Name = "tpCRM"
        Me.tpCRM.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCRM.Size = New System.Drawing.Size(849, 582)
        Me.tpCRM.TabIndex = 1
        Me.tpCRM.Text = "CRM"
        '
        'pnlTabCRM
        '
        Me.pnlTabCRM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTabCRM.Controls.Add(Me.PnlCRM)
        Me.pnlTabCRM.Location = New System.Drawing.Point(7, 7)
        Me.pnlTabCRM.Name = "pnlTabCRM"
        Me.pnlTabCRM.Size = New System.Drawing.Size(839, 570)
        Me.pnlTabCRM.TabIndex = 1
        '
        'PnlCRM
        '
        Me.PnlCRM.BackColor = System.Drawing.SystemColors.Control
        Me.PnlCRM.Controls.Add(Me.bfCRMID)
        Me.PnlCRM.Controls.Add(Me.gbContact)
        Me.PnlCRM.Controls.Add(Me.gbStatus)
        Me.PnlCRM.Controls.Add(Me.gbType)
        Me.PnlCRM.Controls.Add(Me.gbAccount)
        Me.PnlCRM.Controls.Add(Me.gbMarketing)
        Me.PnlCRM.Controls.Add(Me.gbAddress)
        Me.PnlCRM.Location = New System.Drawing.Point(3, 3)
        Me.PnlCRM.Name = "PnlCRM"
        Me.PnlCRM.Size = New System.Drawing.Size(831, 559)
        Me.PnlCRM.TabIndex = 1
        '
        'bfCRMID
        '
        Me.bfCRMID.AlternateMandatoryProvider = Nothing
        Me.bfCRMID.AlwaysShowMandatoryIcon = False
        Me.bfCRMID.AutoSize = True
        Me.bfCRMID.BackColor = System.Drawing.SystemColors.Control
        Me.bfCRMID.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfCRMID.BrowseUrl = Nothing
        Me.bfCRMID.Caption = "Code"
        Me.bfCRMID.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfCRMID.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfCRMID.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfCRMID.Code = Nothing
        Me.bfCRMID.DataPropertyAndFieldList = CType(resources.GetObject("bfCRMID.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfCRMID.Description = ""
        Me.bfCRMID.DescriptionBoxWidth = 203
        Me.bfCRMID.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfCRMID.ExtraCode = Nothing
        Me.bfCRMID.ID = Nothing
        Me.bfCRMID.Location = New System.Drawing.Point(15, 12)
        Me.bfCRMID.Mandatory = False
        Me.bfCRMID.MandatoryMessage = Nothing
        Me.bfCRMID.MandatoryProvider = Nothing
        Me.bfCRMID.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfCRMID.Name = "bfCRMID"
        Me.bfCRMID.OriginalMandatoryState = False
        Me.bfCRMID.ParamBrowser = CType(resources.GetObject("bfCRMID.ParamBrowser"), System.Collections.ArrayList)
        Me.bfCRMID.ParamControlIdBrowser = CType(resources.GetObject("bfCRMID.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfCRMID.ParamControlIdKey = Nothing
        Me.bfCRMID.ParamExtra = Nothing
        Me.bfCRMID.ReadOnly = False
        Me.bfCRMID.ShowCaption = True
        Me.bfCRMID.Size = New System.Drawing.Size(460, 26)
        Me.bfCRMID.TabIndex = 0
        Me.bfCRMID.TextBoxWidth = 102
        Me.bfCRMID.UseAlternateMandatoryProvider = False
        Me.bfCRMID.UseParamExtra = False
        '
        'gbContact
        '
        Me.gbContact.Controls.Add(Me.chkIncludeContact)
        Me.gbContact.Controls.Add(Me.bfLanguage)
        Me.gbContact.Controls.Add(Me.lblJobTitle)
        Me.gbContact.Controls.Add(Me.txtJobTitle)
        Me.gbContact.Controls.Add(Me.txtLastName)
        Me.gbContact.Controls.Add(Me.lblLastName)
        Me.gbContact.Location = New System.Drawing.Point(9, 474)
        Me.gbContact.Name = "gbContact"
        Me.gbContact.Size = New System.Drawing.Size(811, 75)
        Me.gbContact.TabIndex = 7
        Me.gbContact.TabStop = False
        Me.gbContact.Text = "Contact"
        '
        'chkIncludeContact
        '
        Me.chkIncludeContact.AutoSize = True
        Me.chkIncludeContact.Location = New System.Drawing.Point(488, 44)
        Me.chkIncludeContact.Name = "chkIncludeContact"
        Me.chkIncludeContact.Size = New System.Drawing.Size(129, 17)
        Me.chkIncludeContact.TabIndex = 37
        Me.chkIncludeContact.Text = "Include: Contacts (All)"
        Me.chkIncludeContact.UseVisualStyleBackColor = True
        '
        'bfLanguage
        '
        Me.bfLanguage.AlternateMandatoryProvider = Nothing
        Me.bfLanguage.AlwaysShowMandatoryIcon = False
        Me.bfLanguage.AutoSize = True
        Me.bfLanguage.BackColor = System.Drawing.SystemColors.Control
        Me.bfLanguage.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfLanguage.BrowseUrl = Nothing
        Me.bfLanguage.Caption = "Language"
        Me.bfLanguage.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfLanguage.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfLanguage.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfLanguage.Code = Nothing
        Me.bfLanguage.DataPropertyAndFieldList = CType(resources.GetObject("bfLanguage.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfLanguage.Description = ""
        Me.bfLanguage.DescriptionBoxWidth = 203
        Me.bfLanguage.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfLanguage.ExtraCode = Nothing
        Me.bfLanguage.ID = Nothing
        Me.bfLanguage.Location = New System.Drawing.Point(377, 13)
        Me.bfLanguage.Mandatory = False
        Me.bfLanguage.MandatoryMessage = Nothing
        Me.bfLanguage.MandatoryProvider = Nothing
        Me.bfLanguage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfLanguage.Name = "bfLanguage"
        Me.bfLanguage.OriginalMandatoryState = False
        Me.bfLanguage.ParamBrowser = CType(resources.GetObject("bfLanguage.ParamBrowser"), System.Collections.ArrayList)
        Me.bfLanguage.ParamControlIdBrowser = CType(resources.GetObject("bfLanguage.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfLanguage.ParamControlIdKey = Nothing
        Me.bfLanguage.ParamExtra = Nothing
        Me.bfLanguage.ReadOnly = False
        Me.bfLanguage.ShowCaption = True
        Me.bfLanguage.Size = New System.Drawing.Size(460, 26)
        Me.bfLanguage.TabIndex = 35
        Me.bfLanguage.TextBoxWidth = 102
        Me.bfLanguage.UseAlternateMandatoryProvider = False
        Me.bfLanguage.UseParamExtra = False
        '
        'lblJobTitle
        '
        Me.lblJobTitle.AutoSize = True
        Me.lblJobTitle.Location = New System.Drawing.Point(9, 45)
        Me.lblJobTitle.Name = "lblJobTitle"
        Me.lblJobTitle.Size = New System.Drawing.Size(43, 13)
        Me.lblJobTitle.TabIndex = 47
        Me.lblJobTitle.Text = "Job title"
        '
        'txtJobTitle
        '
        Me.txtJobTitle.Location = New System.Drawing.Point(109, 42)
        Me.txtJobTitle.Name = "txtJobTitle"
        Me.txtJobTitle.Size = New System.Drawing.Size(239, 20)
        Me.txtJobTitle.TabIndex = 36
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(109, 19)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(239, 20)
        Me.txtLastName.TabIndex = 34
        '
        'lblLastName
        '
        Me.lblLastName.AutoSize = True
        Me.lblLastName.Location = New System.Drawing.Point(9, 20)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(56, 13)
        Me.lblLastName.TabIndex = 43
        Me.lblLastName.Text = "Last name"
        '
        'gbStatus
        '
        Me.gbStatus.Controls.Add(Me.chkStat_Ref)
        Me.gbStatus.Controls.Add(Me.chkStat_Pil)
        Me.gbStatus.Controls.Add(Me.chkStat_Pass)
        Me.gbStatus.Controls.Add(Me.chkStat_NV)
        Me.gbStatus.Controls.Add(Me.chkStat_Ina)
        Me.gbStatus.Controls.Add(Me.chkStat_Bloc)
        Me.gbStatus.Controls.Add(Me.chkStat_Act)
        Me.gbStatus.Location = New System.Drawing.Point(9, 110)
        Me.gbStatus.Name = "gbStatus"
        Me.gbStatus.Size = New System.Drawing.Size(811, 62)
        Me.gbStatus.TabIndex = 3
        Me.gbStatus.TabStop = False
        Me.gbStatus.Text = "Status"
        '
        'chkStat_Ref
        '
        Me.chkStat_Ref.AutoSize = True
        Me.chkStat_Ref.Location = New System.Drawing.Point(272, 38)
        Me.chkStat_Ref.Name = "chkStat_Ref"
        Me.chkStat_Ref.Size = New System.Drawing.Size(76, 17)
        Me.chkStat_Ref.TabIndex = 17
        Me.chkStat_Ref.Text = "Reference"
        Me.chkStat_Ref.UseVisualStyleBackColor = True
        '
        'chkStat_Pil
        '
        Me.chkStat_Pil.AutoSize = True
        Me.chkStat_Pil.Location = New System.Drawing.Point(142, 39)
        Me.chkStat_Pil.Name = "chkStat_Pil"
        Me.chkStat_Pil.Size = New System.Drawing.Size(46, 17)
        Me.chkStat_Pil.TabIndex = 16
        Me.chkStat_Pil.Text = "Pilot"
        Me.chkStat_Pil.UseVisualStyleBackColor = True
        '
        'chkStat_Pass
        '
        Me.chkStat_Pass.AutoSize = True
        Me.chkStat_Pass.Location = New System.Drawing.Point(12, 39)
        Me.chkStat_Pass.Name = "chkStat_Pass"
        Me.chkStat_Pass.Size = New System.Drawing.Size(58, 17)
        Me.chkStat_Pass.TabIndex = 15
        Me.chkStat_Pass.Text = "Pasive"
        Me.chkStat_Pass.UseVisualStyleBackColor = True
        '
        'chkStat_NV
        '
        Me.chkStat_NV.AutoSize = True
        Me.chkStat_NV.Location = New System.Drawing.Point(402, 19)
        Me.chkStat_NV.Name = "chkStat_NV"
        Me.chkStat_NV.Size = New System.Drawing.Size(89, 17)
        Me.chkStat_NV.TabIndex = 14
        Me.chkStat_NV.Text = "Not validated"
        Me.chkStat_NV.UseVisualStyleBackColor = True
        '
        'chkStat_Ina
        '
        Me.chkStat_Ina.AutoSize = True
        Me.chkStat_Ina.Location = New System.Drawing.Point(272, 15)
        Me.chkStat_Ina.Name = "chkStat_Ina"
        Me.chkStat_Ina.Size = New System.Drawing.Size(64, 17)
        Me.chkStat_Ina.TabIndex = 13
        Me.chkStat_Ina.Text = "Inactive"
        Me.chkStat_Ina.UseVisualStyleBackColor = True
        '
        'chkStat_Bloc
        '
        Me.chkStat_Bloc.AutoSize = True
        Me.chkStat_Bloc.Location = New System.Drawing.Point(142, 18)
        Me.chkStat_Bloc.Name = "chkStat_Bloc"
        Me.chkStat_Bloc.Size = New System.Drawing.Size(65, 17)
        Me.chkStat_Bloc.TabIndex = 12
        Me.chkStat_Bloc.Text = "Blocked"
        Me.chkStat_Bloc.UseVisualStyleBackColor = True
        '
        'chkStat_Act
        '
        Me.chkStat_Act.AutoSize = True
        Me.chkStat_Act.Location = New System.Drawing.Point(12, 19)
        Me.chkStat_Act.Name = "chkStat_Act"
        Me.chkStat_Act.Size = New System.Drawing.Size(56, 17)
        Me.chkStat_Act.TabIndex = 11
        Me.chkStat_Act.Text = "Active"
        Me.chkStat_Act.UseVisualStyleBackColor = True
        '
        'gbType
        '
        Me.gbType.Controls.Add(Me.chkType_Suspect)
        Me.gbType.Controls.Add(Me.chkType_NV)
        Me.gbType.Controls.Add(Me.chkType_Div)
        Me.gbType.Controls.Add(Me.chkType_Sup)
        Me.gbType.Controls.Add(Me.chkType_Pros)
        Me.gbType.Controls.Add(Me.chkType_Lead)
        Me.gbType.Controls.Add(Me.chkType_Bank)
        Me.gbType.Controls.Add(Me.chkType_Resl)
        Me.gbType.Controls.Add(Me.chkType_Cust)
        Me.gbType.Controls.Add(Me.chkType_Ass)
        Me.gbType.Location = New System.Drawing.Point(9, 44)
        Me.gbType.Name = "gbType"
        Me.gbType.Size = New System.Drawing.Size(811, 60)
        Me.gbType.TabIndex = 2
        Me.gbType.TabStop = False
        Me.gbType.Text = "Type"
        '
        'chkType_Suspect
        '
        Me.chkType_Suspect.AutoSize = True
        Me.chkType_Suspect.Location = New System.Drawing.Point(532, 36)
        Me.chkType_Suspect.Name = "chkType_Suspect"
        Me.chkType_Suspect.Size = New System.Drawing.Size(65, 17)
        Me.chkType_Suspect.TabIndex = 10
        Me.chkType_Suspect.Text = "Suspect"
        Me.chkType_Suspect.UseVisualStyleBackColor = True
        '
        'chkType_NV
        '
        Me.chkType_NV.AutoSize = True
        Me.chkType_NV.Location = New System.Drawing.Point(402, 36)
        Me.chkType_NV.Name = "chkType_NV"
        Me.chkType_NV.Size = New System.Drawing.Size(89, 17)
        Me.chkType_NV.TabIndex = 9
        Me.chkType_NV.Text = "Not validated"
        Me.chkType_NV.UseVisualStyleBackColor = True
        '
        'chkType_Div
        '
        Me.chkType_Div.AutoSize = True
        Me.chkType_Div.Location = New System.Drawing.Point(272, 36)
        Me.chkType_Div.Name = "chkType_Div"
        Me.chkType_Div.Size = New System.Drawing.Size(63, 17)
        Me.chkType_Div.TabIndex = 8
        Me.chkType_Div.Text = "Division"
        Me.chkType_Div.UseVisualStyleBackColor = True
        '
        'chkType_Sup
        '
        Me.chkType_Sup.AutoSize = True
        Me.chkType_Sup.Location = New System.Drawing.Point(142, 36)
        Me.chkType_Sup.Name = "chkType_Sup"
        Me.chkType_Sup.Size = New System.Drawing.Size(64, 17)
        Me.chkType_Sup.TabIndex = 7
        Me.chkType_Sup.Text = "Supplier"
        Me.chkType_Sup.UseVisualStyleBackColor = True
        '
        'chkType_Pros
        '
        Me.chkType_Pros.AutoSize = True
        Me.chkType_Pros.Location = New System.Drawing.Point(12, 37)
        Me.chkType_Pros.Name = "chkType_Pros"
        Me.chkType_Pros.Size = New System.Drawing.Size(68, 17)
        Me.chkType_Pros.TabIndex = 6
        Me.chkType_Pros.Text = "Prospect"
        Me.chkType_Pros.UseVisualStyleBackColor = True
        '
        'chkType_Lead
        '
        Me.chkType_Lead.AutoSize = True
        Me.chkType_Lead.Location = New System.Drawing.Point(532, 19)
        Me.chkType_Lead.Name = "chkType_Lead"
        Me.chkType_Lead.Size = New System.Drawing.Size(50, 17)
        Me.chkType_Lead.TabIndex = 5
        Me.chkType_Lead.Text = "Lead"
        Me.chkType_Lead.UseVisualStyleBackColor = True
        '
        'chkType_Bank
        '
        Me.chkType_Bank.AutoSize = True
        Me.chkType_Bank.Location = New System.Drawing.Point(402, 19)
        Me.chkType_Bank.Name = "chkType_Bank"
        Me.chkType_Bank.Size = New System.Drawing.Size(51, 17)
        Me.chkType_Bank.TabIndex = 4
        Me.chkType_Bank.Text = "Bank"
        Me.chkType_Bank.UseVisualStyleBackColor = True
        '
        'chkType_Resl
        '
        Me.chkType_Resl.AutoSize = True
        Me.chkType_Resl.Location = New System.Drawing.Point(272, 19)
        Me.chkType_Resl.Name = "chkType_Resl"
        Me.chkType_Resl.Size = New System.Drawing.Size(64, 17)
        Me.chkType_Resl.TabIndex = 3
        Me.chkType_Resl.Text = "Reseller"
        Me.chkType_Resl.UseVisualStyleBackColor = True
        '
        'chkType_Cust
        '
        Me.chkType_Cust.AutoSize = True
        Me.chkType_Cust.Location = New System.Drawing.Point(142, 19)
        Me.chkType_Cust.Name = "chkType_Cust"
        Me.chkType_Cust.Size = New System.Drawing.Size(70, 17)
        Me.chkType_Cust.TabIndex = 2
        Me.chkType_Cust.Text = "Customer"
        Me.chkType_Cust.UseVisualStyleBackColor = True
        '
        'chkType_Ass
        '
        Me.chkType_Ass.AutoSize = True
        Me.chkType_Ass.Location = New System.Drawing.Point(12, 20)
        Me.chkType_Ass.Name = "chkType_Ass"
        Me.chkType_Ass.Size = New System.Drawing.Size(72, 17)
        Me.chkType_Ass.TabIndex = 1
        Me.chkType_Ass.Text = "Associate"
        Me.chkType_Ass.UseVisualStyleBackColor = True
        '
        'gbAccount
        '
        Me.gbAccount.BackColor = System.Drawing.SystemColors.Control
        Me.gbAccount.Controls.Add(Me.bfProject)
        Me.gbAccount.Controls.Add(Me.bfAcctManager)
        Me.gbAccount.Controls.Add(Me.bfDivision)
        Me.gbAccount.Controls.Add(Me.lblReseller)
        Me.gbAccount.Controls.Add(Me.bfReseller)
        Me.gbAccount.Controls.Add(Me.lblNameSearch)
        Me.gbAccount.Controls.Add(Me.cmbNameSearch)
        Me.gbAccount.Controls.Add(Me.txtName)
        Me.gbAccount.Controls.Add(Me.lblName)
        Me.gbAccount.Location = New System.Drawing.Point(9, 178)
        Me.gbAccount.Name = "gbAccount"
        Me.gbAccount.Size = New System.Drawing.Size(811, 102)
        Me.gbAccount.TabIndex = 4
        Me.gbAccount.TabStop = False
        Me.gbAccount.Text = "Account"
        '
        'bfProject
        '
        Me.bfProject.AlternateMandatoryProvider = Nothing
        Me.bfProject.AlwaysShowMandatoryIcon = False
        Me.bfProject.AutoSize = True
        Me.bfProject.BackColor = System.Drawing.SystemColors.Control
        Me.bfProject.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfProject.BrowseUrl = Nothing
        Me.bfProject.Caption = "Project"
        Me.bfProject.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfProject.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfProject.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfProject.Code = Nothing
        Me.bfProject.DataPropertyAndFieldList = CType(resources.GetObject("bfProject.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfProject.Description = ""
        Me.bfProject.DescriptionBoxWidth = 2940
        Me.bfProject.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfProject.ExtraCode = Nothing
        Me.bfProject.ID = Nothing
        Me.bfProject.Location = New System.Drawing.Point(376, 17)
        Me.bfProject.Mandatory = False
        Me.bfProject.MandatoryMessage = Nothing
        Me.bfProject.MandatoryProvider = Nothing
        Me.bfProject.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfProject.Name = "bfProject"
        Me.bfProject.OriginalMandatoryState = False
        Me.bfProject.ParamBrowser = CType(resources.GetObject("bfProject.ParamBrowser"), System.Collections.ArrayList)
        Me.bfProject.ParamControlIdBrowser = CType(resources.GetObject("bfProject.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfProject.ParamControlIdKey = Nothing
        Me.bfProject.ParamExtra = Nothing
        Me.bfProject.ReadOnly = False
        Me.bfProject.ShowCaption = True
        Me.bfProject.Size = New System.Drawing.Size(3197, 26)
        Me.bfProject.TabIndex = 19
        Me.bfProject.TextBoxWidth = 102
        Me.bfProject.UseAlternateMandatoryProvider = False
        Me.bfProject.UseParamExtra = False
        '
        'bfAcctManager
        '
        Me.bfAcctManager.AlternateMandatoryProvider = Nothing
        Me.bfAcctManager.AlwaysShowMandatoryIcon = False
        Me.bfAcctManager.AutoSize = True
        Me.bfAcctManager.BackColor = System.Drawing.SystemColors.Control
        Me.bfAcctManager.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfAcctManager.BrowseUrl = Nothing
        Me.bfAcctManager.Caption = "Manager"
        Me.bfAcctManager.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfAcctManager.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfAcctManager.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfAcctManager.Code = Nothing
        Me.bfAcctManager.DataPropertyAndFieldList = CType(resources.GetObject("bfAcctManager.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfAcctManager.Description = ""
        Me.bfAcctManager.DescriptionBoxWidth = 203
        Me.bfAcctManager.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfAcctManager.ExtraCode = Nothing
        Me.bfAcctManager.ID = Nothing
        Me.bfAcctManager.Location = New System.Drawing.Point(376, 67)
        Me.bfAcctManager.Mandatory = False
        Me.bfAcctManager.MandatoryMessage = Nothing
        Me.bfAcctManager.MandatoryProvider = Nothing
        Me.bfAcctManager.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfAcctManager.Name = "bfAcctManager"
        Me.bfAcctManager.OriginalMandatoryState = False
        Me.bfAcctManager.ParamBrowser = CType(resources.GetObject("bfAcctManager.ParamBrowser"), System.Collections.ArrayList)
        Me.bfAcctManager.ParamControlIdBrowser = CType(resources.GetObject("bfAcctManager.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfAcctManager.ParamControlIdKey = Nothing
        Me.bfAcctManager.ParamExtra = Nothing
        Me.bfAcctManager.ReadOnly = False
        Me.bfAcctManager.ShowCaption = True
        Me.bfAcctManager.Size = New System.Drawing.Size(460, 26)
        Me.bfAcctManager.TabIndex = 23
        Me.bfAcctManager.TextBoxWidth = 102
        Me.bfAcctManager.UseAlternateMandatoryProvider = False
        Me.bfAcctManager.UseParamExtra = False
        '
        'bfDivision
        '
        Me.bfDivision.AlternateMandatoryProvider = Nothing
        Me.bfDivision.AlwaysShowMandatoryIcon = False
        Me.bfDivision.AutoSize = True
        Me.bfDivision.BackColor = System.Drawing.SystemColors.Control
        Me.bfDivision.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfDivision.BrowseUrl = Nothing
        Me.bfDivision.Caption = "Division"
        Me.bfDivision.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfDivision.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfDivision.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfDivision.Code = Nothing
        Me.bfDivision.DataPropertyAndFieldList = CType(resources.GetObject("bfDivision.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfDivision.Description = ""
        Me.bfDivision.DescriptionBoxWidth = 203
        Me.bfDivision.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfDivision.ExtraCode = Nothing
        Me.bfDivision.ID = Nothing
        Me.bfDivision.Location = New System.Drawing.Point(376, 43)
        Me.bfDivision.Mandatory = False
        Me.bfDivision.MandatoryMessage = Nothing
        Me.bfDivision.MandatoryProvider = Nothing
        Me.bfDivision.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfDivision.Name = "bfDivision"
        Me.bfDivision.OriginalMandatoryState = False
        Me.bfDivision.ParamBrowser = CType(resources.GetObject("bfDivision.ParamBrowser"), System.Collections.ArrayList)
        Me.bfDivision.ParamControlIdBrowser = CType(resources.GetObject("bfDivision.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfDivision.ParamControlIdKey = Nothing
        Me.bfDivision.ParamExtra = Nothing
        Me.bfDivision.ReadOnly = False
        Me.bfDivision.ShowCaption = True
        Me.bfDivision.Size = New System.Drawing.Size(460, 26)
        Me.bfDivision.TabIndex = 21
        Me.bfDivision.TextBoxWidth = 102
        Me.bfDivision.UseAlternateMandatoryProvider = False
        Me.bfDivision.UseParamExtra = False
        '
        'lblReseller
        '
        Me.lblReseller.AutoSize = True
        Me.lblReseller.Location = New System.Drawing.Point(10, 70)
        Me.lblReseller.Name = "lblReseller"
        Me.lblReseller.Size = New System.Drawing.Size(45, 13)
        Me.lblReseller.TabIndex = 44
        Me.lblReseller.Text = "Reseller"
        '
        'bfReseller
        '
        Me.bfReseller.AlternateMandatoryProvider = Nothing
        Me.bfReseller.AlwaysShowMandatoryIcon = False
        Me.bfReseller.AutoSize = True
        Me.bfReseller.BackColor = System.Drawing.SystemColors.Control
        Me.bfReseller.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfReseller.BrowseUrl = Nothing
        Me.bfReseller.Caption = ""
        Me.bfReseller.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfReseller.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfReseller.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfReseller.Code = Nothing
        Me.bfReseller.DataPropertyAndFieldList = CType(resources.GetObject("bfReseller.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfReseller.Description = ""
        Me.bfReseller.DescriptionBoxWidth = 5159
        Me.bfReseller.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfReseller.ExtraCode = Nothing
        Me.bfReseller.ID = Nothing
        Me.bfReseller.Location = New System.Drawing.Point(93, 67)
        Me.bfReseller.Mandatory = False
        Me.bfReseller.MandatoryMessage = Nothing
        Me.bfReseller.MandatoryProvider = Nothing
        Me.bfReseller.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfReseller.Name = "bfReseller"
        Me.bfReseller.OriginalMandatoryState = False
        Me.bfReseller.ParamBrowser = CType(resources.GetObject("bfReseller.ParamBrowser"), System.Collections.ArrayList)
        Me.bfReseller.ParamControlIdBrowser = CType(resources.GetObject("bfReseller.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfReseller.ParamControlIdKey = Nothing
        Me.bfReseller.ParamExtra = Nothing
        Me.bfReseller.ReadOnly = False
        Me.bfReseller.ShowCaption = False
        Me.bfReseller.Size = New System.Drawing.Size(5416, 26)
        Me.bfReseller.TabIndex = 22
        Me.bfReseller.TextBoxWidth = 102
        Me.bfReseller.UseAlternateMandatoryProvider = False
        Me.bfReseller.UseParamExtra = False
        '
        'lblNameSearch
        '
        Me.lblNameSearch.AutoSize = True
        Me.lblNameSearch.Location = New System.Drawing.Point(10, 43)
        Me.lblNameSearch.Name = "lblNameSearch"
        Me.lblNameSearch.Size = New System.Drawing.Size(75, 13)
        Me.lblNameSearch.TabIndex = 28
        Me.lblNameSearch.Text = "Name: Search"
        '
        'cmbNameSearch
        '
        Me.cmbNameSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNameSearch.FormattingEnabled = True
        Me.cmbNameSearch.Location = New System.Drawing.Point(109, 43)
        Me.cmbNameSearch.Name = "cmbNameSearch"
        Me.cmbNameSearch.Size = New System.Drawing.Size(239, 21)
        Me.cmbNameSearch.TabIndex = 20
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(109, 17)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(239, 20)
        Me.txtName.TabIndex = 18
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(10, 20)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 17
        Me.lblName.Text = "Name"
        '
        'gbMarketing
        '
        Me.gbMarketing.Controls.Add(Me.bfClassification)
        Me.gbMarketing.Controls.Add(Me.bfSubsector)
        Me.gbMarketing.Controls.Add(Me.bfSector)
        Me.gbMarketing.Controls.Add(Me.lblSource)
        Me.gbMarketing.Controls.Add(Me.bfSource)
        Me.gbMarketing.Controls.Add(Me.lblSize)
        Me.gbMarketing.Controls.Add(Me.bfSize)
        Me.gbMarketing.Controls.Add(Me.lblRating)
        Me.gbMarketing.Controls.Add(Me.bfRating)
        Me.gbMarketing.Location = New System.Drawing.Point(9, 367)
        Me.gbMarketing.Name = "gbMarketing"
        Me.gbMarketing.Size = New System.Drawing.Size(811, 101)
        Me.gbMarketing.TabIndex = 6
        Me.gbMarketing.TabStop = False
        Me.gbMarketing.Text = "Marketing"
        '
        'bfClassification
        '
        Me.bfClassification.AlternateMandatoryProvider = Nothing
        Me.bfClassification.AlwaysShowMandatoryIcon = False
        Me.bfClassification.AutoSize = True
        Me.bfClassification.BackColor = System.Drawing.SystemColors.Control
        Me.bfClassification.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfClassification.BrowseUrl = Nothing
        Me.bfClassification.Caption = "Classification"
        Me.bfClassification.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfClassification.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfClassification.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfClassification.Code = Nothing
        Me.bfClassification.DataPropertyAndFieldList = CType(resources.GetObject("bfClassification.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfClassification.Description = ""
        Me.bfClassification.DescriptionBoxWidth = 203
        Me.bfClassification.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfClassification.ExtraCode = Nothing
        Me.bfClassification.ID = Nothing
        Me.bfClassification.Location = New System.Drawing.Point(377, 63)
        Me.bfClassification.Mandatory = False
        Me.bfClassification.MandatoryMessage = Nothing
        Me.bfClassification.MandatoryProvider = Nothing
        Me.bfClassification.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfClassification.Name = "bfClassification"
        Me.bfClassification.OriginalMandatoryState = False
        Me.bfClassification.ParamBrowser = CType(resources.GetObject("bfClassification.ParamBrowser"), System.Collections.ArrayList)
        Me.bfClassification.ParamControlIdBrowser = CType(resources.GetObject("bfClassification.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfClassification.ParamControlIdKey = Nothing
        Me.bfClassification.ParamExtra = Nothing
        Me.bfClassification.ReadOnly = False
        Me.bfClassification.ShowCaption = True
        Me.bfClassification.Size = New System.Drawing.Size(460, 26)
        Me.bfClassification.TabIndex = 33
        Me.bfClassification.TextBoxWidth = 102
        Me.bfClassification.UseAlternateMandatoryProvider = False
        Me.bfClassification.UseParamExtra = False
        '
        'bfSubsector
        '
        Me.bfSubsector.AlternateMandatoryProvider = Nothing
        Me.bfSubsector.AlwaysShowMandatoryIcon = False
        Me.bfSubsector.AutoSize = True
        Me.bfSubsector.BackColor = System.Drawing.SystemColors.Control
        Me.bfSubsector.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfSubsector.BrowseUrl = Nothing
        Me.bfSubsector.Caption = "Subsector"
        Me.bfSubsector.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfSubsector.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfSubsector.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfSubsector.Code = Nothing
        Me.bfSubsector.DataPropertyAndFieldList = CType(resources.GetObject("bfSubsector.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfSubsector.Description = ""
        Me.bfSubsector.DescriptionBoxWidth = 2940
        Me.bfSubsector.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfSubsector.ExtraCode = Nothing
        Me.bfSubsector.ID = Nothing
        Me.bfSubsector.Location = New System.Drawing.Point(376, 41)
        Me.bfSubsector.Mandatory = False
        Me.bfSubsector.MandatoryMessage = Nothing
        Me.bfSubsector.MandatoryProvider = Nothing
        Me.bfSubsector.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfSubsector.Name = "bfSubsector"
        Me.bfSubsector.OriginalMandatoryState = False
        Me.bfSubsector.ParamBrowser = CType(resources.GetObject("bfSubsector.ParamBrowser"), System.Collections.ArrayList)
        Me.bfSubsector.ParamControlIdBrowser = CType(resources.GetObject("bfSubsector.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfSubsector.ParamControlIdKey = Nothing
        Me.bfSubsector.ParamExtra = Nothing
        Me.bfSubsector.ReadOnly = False
        Me.bfSubsector.ShowCaption = True
        Me.bfSubsector.Size = New System.Drawing.Size(3197, 26)
        Me.bfSubsector.TabIndex = 31
        Me.bfSubsector.TextBoxWidth = 102
        Me.bfSubsector.UseAlternateMandatoryProvider = False
        Me.bfSubsector.UseParamExtra = False
        '
        'bfSector
        '
        Me.bfSector.AlternateMandatoryProvider = Nothing
        Me.bfSector.AlwaysShowMandatoryIcon = False
        Me.bfSector.AutoSize = True
        Me.bfSector.BackColor = System.Drawing.SystemColors.Control
        Me.bfSector.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfSector.BrowseUrl = Nothing
        Me.bfSector.Caption = "Sector"
        Me.bfSector.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfSector.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfSector.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfSector.Code = Nothing
        Me.bfSector.DataPropertyAndFieldList = CType(resources.GetObject("bfSector.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfSector.Description = ""
        Me.bfSector.DescriptionBoxWidth = 2940
        Me.bfSector.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfSector.ExtraCode = Nothing
        Me.bfSector.ID = Nothing
        Me.bfSector.Location = New System.Drawing.Point(376, 18)
        Me.bfSector.Mandatory = False
        Me.bfSector.MandatoryMessage = Nothing
        Me.bfSector.MandatoryProvider = Nothing
        Me.bfSector.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfSector.Name = "bfSector"
        Me.bfSector.OriginalMandatoryState = False
        Me.bfSector.ParamBrowser = CType(resources.GetObject("bfSector.ParamBrowser"), System.Collections.ArrayList)
        Me.bfSector.ParamControlIdBrowser = CType(resources.GetObject("bfSector.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfSector.ParamControlIdKey = Nothing
        Me.bfSector.ParamExtra = Nothing
        Me.bfSector.ReadOnly = False
        Me.bfSector.ShowCaption = True
        Me.bfSector.Size = New System.Drawing.Size(3197, 26)
        Me.bfSector.TabIndex = 29
        Me.bfSector.TextBoxWidth = 102
        Me.bfSector.UseAlternateMandatoryProvider = False
        Me.bfSector.UseParamExtra = False
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.Location = New System.Drawing.Point(10, 70)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(41, 13)
        Me.lblSource.TabIndex = 25
        Me.lblSource.Text = "Source"
        '
        'bfSource
        '
        Me.bfSource.AlternateMandatoryProvider = Nothing
        Me.bfSource.AlwaysShowMandatoryIcon = False
        Me.bfSource.AutoSize = True
        Me.bfSource.BackColor = System.Drawing.SystemColors.Control
        Me.bfSource.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfSource.BrowseUrl = Nothing
        Me.bfSource.Caption = ""
        Me.bfSource.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfSource.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfSource.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfSource.Code = Nothing
        Me.bfSource.DataPropertyAndFieldList = CType(resources.GetObject("bfSource.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfSource.Description = ""
        Me.bfSource.DescriptionBoxWidth = 5159
        Me.bfSource.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfSource.ExtraCode = Nothing
        Me.bfSource.ID = Nothing
        Me.bfSource.Location = New System.Drawing.Point(93, 63)
        Me.bfSource.Mandatory = False
        Me.bfSource.MandatoryMessage = Nothing
        Me.bfSource.MandatoryProvider = Nothing
        Me.bfSource.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfSource.Name = "bfSource"
        Me.bfSource.OriginalMandatoryState = False
        Me.bfSource.ParamBrowser = CType(resources.GetObject("bfSource.ParamBrowser"), System.Collections.ArrayList)
        Me.bfSource.ParamControlIdBrowser = CType(resources.GetObject("bfSource.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfSource.ParamControlIdKey = Nothing
        Me.bfSource.ParamExtra = Nothing
        Me.bfSource.ReadOnly = False
        Me.bfSource.ShowCaption = False
        Me.bfSource.Size = New System.Drawing.Size(5416, 26)
        Me.bfSource.TabIndex = 32
        Me.bfSource.TextBoxWidth = 102
        Me.bfSource.UseAlternateMandatoryProvider = False
        Me.bfSource.UseParamExtra = False
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.Location = New System.Drawing.Point(10, 47)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(27, 13)
        Me.lblSize.TabIndex = 23
        Me.lblSize.Text = "Size"
        '
        'bfSize
        '
        Me.bfSize.AlternateMandatoryProvider = Nothing
        Me.bfSize.AlwaysShowMandatoryIcon = False
        Me.bfSize.AutoSize = True
        Me.bfSize.BackColor = System.Drawing.SystemColors.Control
        Me.bfSize.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfSize.BrowseUrl = Nothing
        Me.bfSize.Caption = ""
        Me.bfSize.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfSize.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfSize.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfSize.Code = Nothing
        Me.bfSize.DataPropertyAndFieldList = CType(resources.GetObject("bfSize.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfSize.Description = ""
        Me.bfSize.DescriptionBoxWidth = 5159
        Me.bfSize.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfSize.ExtraCode = Nothing
        Me.bfSize.ID = Nothing
        Me.bfSize.Location = New System.Drawing.Point(93, 41)
        Me.bfSize.Mandatory = False
        Me.bfSize.MandatoryMessage = Nothing
        Me.bfSize.MandatoryProvider = Nothing
        Me.bfSize.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfSize.Name = "bfSize"
        Me.bfSize.OriginalMandatoryState = False
        Me.bfSize.ParamBrowser = CType(resources.GetObject("bfSize.ParamBrowser"), System.Collections.ArrayList)
        Me.bfSize.ParamControlIdBrowser = CType(resources.GetObject("bfSize.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfSize.ParamControlIdKey = Nothing
        Me.bfSize.ParamExtra = Nothing
        Me.bfSize.ReadOnly = False
        Me.bfSize.ShowCaption = False
        Me.bfSize.Size = New System.Drawing.Size(5416, 26)
        Me.bfSize.TabIndex = 30
        Me.bfSize.TextBoxWidth = 102
        Me.bfSize.UseAlternateMandatoryProvider = False
        Me.bfSize.UseParamExtra = False
        '
        'lblRating
        '
        Me.lblRating.AutoSize = True
        Me.lblRating.Location = New System.Drawing.Point(10, 25)
        Me.lblRating.Name = "lblRating"
        Me.lblRating.Size = New System.Drawing.Size(38, 13)
        Me.lblRating.TabIndex = 21
        Me.lblRating.Text = "Rating"
        '
        'bfRating
        '
        Me.bfRating.AlternateMandatoryProvider = Nothing
        Me.bfRating.AlwaysShowMandatoryIcon = False
        Me.bfRating.AutoSize = True
        Me.bfRating.BackColor = System.Drawing.SystemColors.Control
        Me.bfRating.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfRating.BrowseUrl = Nothing
        Me.bfRating.Caption = ""
        Me.bfRating.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfRating.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfRating.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfRating.Code = Nothing
        Me.bfRating.DataPropertyAndFieldList = CType(resources.GetObject("bfRating.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfRating.Description = ""
        Me.bfRating.DescriptionBoxWidth = 5159
        Me.bfRating.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfRating.ExtraCode = Nothing
        Me.bfRating.ID = Nothing
        Me.bfRating.Location = New System.Drawing.Point(93, 18)
        Me.bfRating.Mandatory = False
        Me.bfRating.MandatoryMessage = Nothing
        Me.bfRating.MandatoryProvider = Nothing
        Me.bfRating.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfRating.Name = "bfRating"
        Me.bfRating.OriginalMandatoryState = False
        Me.bfRating.ParamBrowser = CType(resources.GetObject("bfRating.ParamBrowser"), System.Collections.ArrayList)
        Me.bfRating.ParamControlIdBrowser = CType(resources.GetObject("bfRating.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfRating.ParamControlIdKey = Nothing
        Me.bfRating.ParamExtra = Nothing
        Me.bfRating.ReadOnly = False
        Me.bfRating.ShowCaption = False
        Me.bfRating.Size = New System.Drawing.Size(5416, 26)
        Me.bfRating.TabIndex = 28
        Me.bfRating.TextBoxWidth = 102
        Me.bfRating.UseAlternateMandatoryProvider = False
        Me.bfRating.UseParamExtra = False
        '
        'gbAddress
        '
        Me.gbAddress.Controls.Add(Me.bfState)
        Me.gbAddress.Controls.Add(Me.bfCountry)
        Me.gbAddress.Controls.Add(Me.lblCity)
        Me.gbAddress.Controls.Add(Me.txtCity)
        Me.gbAddress.Controls.Add(Me.txtZip)
        Me.gbAddress.Controls.Add(Me.lblZip)
        Me.gbAddress.Location = New System.Drawing.Point(9, 286)
        Me.gbAddress.Name = "gbAddress"
        Me.gbAddress.Size = New System.Drawing.Size(811, 75)
        Me.gbAddress.TabIndex = 5
        Me.gbAddress.TabStop = False
        Me.gbAddress.Text = "Adress"
        '
        'bfState
        '
        Me.bfState.AlternateMandatoryProvider = Nothing
        Me.bfState.AlwaysShowMandatoryIcon = False
        Me.bfState.AutoSize = True
        Me.bfState.BackColor = System.Drawing.SystemColors.Control
        Me.bfState.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfState.BrowseUrl = Nothing
        Me.bfState.Caption = "State"
        Me.bfState.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfState.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfState.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfState.Code = Nothing
        Me.bfState.DataPropertyAndFieldList = CType(resources.GetObject("bfState.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfState.Description = ""
        Me.bfState.DescriptionBoxWidth = 203
        Me.bfState.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfState.ExtraCode = Nothing
        Me.bfState.ID = Nothing
        Me.bfState.Location = New System.Drawing.Point(376, 42)
        Me.bfState.Mandatory = False
        Me.bfState.MandatoryMessage = Nothing
        Me.bfState.MandatoryProvider = Nothing
        Me.bfState.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfState.Name = "bfState"
        Me.bfState.OriginalMandatoryState = False
        Me.bfState.ParamBrowser = CType(resources.GetObject("bfState.ParamBrowser"), System.Collections.ArrayList)
        Me.bfState.ParamControlIdBrowser = CType(resources.GetObject("bfState.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfState.ParamControlIdKey = Nothing
        Me.bfState.ParamExtra = Nothing
        Me.bfState.ReadOnly = False
        Me.bfState.ShowCaption = True
        Me.bfState.Size = New System.Drawing.Size(460, 26)
        Me.bfState.TabIndex = 27
        Me.bfState.TextBoxWidth = 102
        Me.bfState.UseAlternateMandatoryProvider = False
        Me.bfState.UseParamExtra = False
        '
        'bfCountry
        '
        Me.bfCountry.AlternateMandatoryProvider = Nothing
        Me.bfCountry.AlwaysShowMandatoryIcon = False
        Me.bfCountry.AutoSize = True
        Me.bfCountry.BackColor = System.Drawing.SystemColors.Control
        Me.bfCountry.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfCountry.BrowseUrl = Nothing
        Me.bfCountry.Caption = "Country"
        Me.bfCountry.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfCountry.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfCountry.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfCountry.Code = Nothing
        Me.bfCountry.DataPropertyAndFieldList = CType(resources.GetObject("bfCountry.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfCountry.Description = ""
        Me.bfCountry.DescriptionBoxWidth = 203
        Me.bfCountry.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfCountry.ExtraCode = Nothing
        Me.bfCountry.ID = Nothing
        Me.bfCountry.Location = New System.Drawing.Point(376, 19)
        Me.bfCountry.Mandatory = False
        Me.bfCountry.MandatoryMessage = Nothing
        Me.bfCountry.MandatoryProvider = Nothing
        Me.bfCountry.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfCountry.Name = "bfCountry"
        Me.bfCountry.OriginalMandatoryState = False
        Me.bfCountry.ParamBrowser = CType(resources.GetObject("bfCountry.ParamBrowser"), System.Collections.ArrayList)
        Me.bfCountry.ParamControlIdBrowser = CType(resources.GetObject("bfCountry.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfCountry.ParamControlIdKey = Nothing
        Me.bfCountry.ParamExtra = Nothing
        Me.bfCountry.ReadOnly = False
        Me.bfCountry.ShowCaption = True
        Me.bfCountry.Size = New System.Drawing.Size(460, 26)
        Me.bfCountry.TabIndex = 25
        Me.bfCountry.TextBoxWidth = 102
        Me.bfCountry.UseAlternateMandatoryProvider = False
        Me.bfCountry.UseParamExtra = False
        '
        'lblCity
        '
        Me.lblCity.AutoSize = True
        Me.lblCity.Location = New System.Drawing.Point(9, 45)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(24, 13)
        Me.lblCity.TabIndex = 47
        Me.lblCity.Text = "City"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(109, 42)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(239, 20)
        Me.txtCity.TabIndex = 26
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(109, 19)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(239, 20)
        Me.txtZip.TabIndex = 24
        '
        'lblZip
        '
        Me.lblZip.AutoSize = True
        Me.lblZip.Location = New System.Drawing.Point(9, 20)
        Me.lblZip.Name = "lblZip"
        Me.lblZip.Size = New System.Drawing.Size(49, 13)
        Me.lblZip.TabIndex = 43
        Me.lblZip.Text = "Zip code"
        '
        'tpHRM
        '
        Me.tpHRM.BackColor = System.Drawing.SystemColors.Control
        Me.tpHRM.Controls.Add(Me.pnlTabHRM)
        Me.tpHRM.Location = New System.Drawing.Point(4, 22)
        Me.tpHRM.Name = "tpHRM"
        Me.tpHRM.Padding = New System.Windows.Forms.Padding(3)
        Me.tpHRM.Size = New System.Drawing.Size(849, 582)
        Me.tpHRM.TabIndex = 0
        Me.tpHRM.Text = "HRM"
        '
        'pnlTabHRM
        '
        Me.pnlTabHRM.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTabHRM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTabHRM.Controls.Add(Me.lblHRMEmpOperator)
        Me.pnlTabHRM.Controls.Add(Me.cmbHRMEmpOperator)
        Me.pnlTabHRM.Controls.Add(Me.pnlHRM)
        Me.pnlTabHRM.Controls.Add(Me.gbHRMStatus)
        Me.pnlTabHRM.Controls.Add(Me.gbHRMType)
        Me.pnlTabHRM.Controls.Add(Me.bfHRMID)
        Me.pnlTabHRM.Location = New System.Drawing.Point(7, 7)
        Me.pnlTabHRM.Name = "pnlTabHRM"
        Me.pnlTabHRM.Size = New System.Drawing.Size(839, 571)
        Me.pnlTabHRM.TabIndex = 0
        '
        'bfHRMID
        '
        Me.bfHRMID.AlternateMandatoryProvider = Nothing
        Me.bfHRMID.AlwaysShowMandatoryIcon = False
        Me.bfHRMID.AutoSize = True
        Me.bfHRMID.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMID.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfHRMID.BrowseUrl = Nothing
        Me.bfHRMID.Caption = "ID"
        Me.bfHRMID.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMID.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMID.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMID.Code = Nothing
        Me.bfHRMID.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMID.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMID.Description = ""
        Me.bfHRMID.DescriptionBoxWidth = 203
        Me.bfHRMID.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMID.ExtraCode = Nothing
        Me.bfHRMID.ID = Nothing
        Me.bfHRMID.Location = New System.Drawing.Point(21, 15)
        Me.bfHRMID.Mandatory = False
        Me.bfHRMID.MandatoryMessage = Nothing
        Me.bfHRMID.MandatoryProvider = Nothing
        Me.bfHRMID.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMID.Name = "bfhRMID"
        Me.bfHRMID.OriginalMandatoryState = False
        Me.bfHRMID.ParamBrowser = CType(resources.GetObject("bfHRMID.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMID.ParamControlIdBrowser = CType(resources.GetObject("bfHRMID.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMID.ParamControlIdKey = Nothing
        Me.bfHRMID.ParamExtra = Nothing
        Me.bfHRMID.ReadOnly = False
        Me.bfHRMID.ShowCaption = True
        Me.bfHRMID.Size = New System.Drawing.Size(18, 13)
        Me.bfHRMID.TabIndex = 0
        Me.bfHRMID.TextBoxWidth = 102
        Me.bfHRMID.UseAlternateMandatoryProvider = False
        Me.bfHRMID.UseParamExtra = False
        '
        'lblHRMEmpOperator
        '
        Me.lblHRMEmpOperator.AutoSize = True
        Me.lblHRMEmpOperator.Location = New System.Drawing.Point(416, 15)
        Me.lblHRMEmpOperator.Name = "lblHRMEmpOperator"
        Me.lblHRMEmpOperator.Size = New System.Drawing.Size(48, 13)
        Me.lblHRMEmpOperator.TabIndex = 29
        Me.lblHRMEmpOperator.Text = "Operator"
        '
        'cmbHRMEmpOperator
        '
        Me.cmbHRMEmpOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMEmpOperator.FormattingEnabled = True
        Me.cmbHRMEmpOperator.Location = New System.Drawing.Point(532, 12)
        Me.cmbHRMEmpOperator.Name = "cmbHRMEmpOperator"
        Me.cmbHRMEmpOperator.Size = New System.Drawing.Size(169, 21)
        Me.cmbHRMEmpOperator.TabIndex = 1
        '
        'pnlHRM
        '
        Me.pnlHRM.AutoScroll = True
        Me.pnlHRM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHRM.Controls.Add(Me.gbHRMGeneral)
        Me.pnlHRM.Controls.Add(Me.gbHRMOrganization)
        Me.pnlHRM.Controls.Add(Me.gbHRMEmployment)
        Me.pnlHRM.Controls.Add(Me.gbHRMPersonal)
        Me.pnlHRM.Controls.Add(Me.gbHRMOffice)
        Me.pnlHRM.Location = New System.Drawing.Point(3, 145)
        Me.pnlHRM.Name = "pnlHRM"
        Me.pnlHRM.Size = New System.Drawing.Size(829, 420)
        Me.pnlHRM.TabIndex = 3
        '
        'gbHRMGeneral
        '
        Me.gbHRMGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.gbHRMGeneral.Controls.Add(Me.lblHRM_1)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRM_2)
        Me.gbHRMGeneral.Controls.Add(Me.txtHRMPlaceBirth)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMPlaceBirth)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMDateOfBirth)
        Me.gbHRMGeneral.Controls.Add(Me.dfHRMDateOfBirthFrom)
        Me.gbHRMGeneral.Controls.Add(Me.dfHRMDateOfBirthTo)
        Me.gbHRMGeneral.Controls.Add(Me.cmbHRMAvailability)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMAvailability)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMNationalityName)
        Me.gbHRMGeneral.Controls.Add(Me.cmbHRMRole)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMRole)
        Me.gbHRMGeneral.Controls.Add(Me.cmbHRMIsBlocked)
        Me.gbHRMGeneral.Controls.Add(Me.bfHRMNationalityName)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMBlocked)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMNameSearch)
        Me.gbHRMGeneral.Controls.Add(Me.cmbHRMNameSearchMode)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMDateMarried)
        Me.gbHRMGeneral.Controls.Add(Me.cmbHRMMarital)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMMarital)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMGender)
        Me.gbHRMGeneral.Controls.Add(Me.cmbHRMGender)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMLanguageName)
        Me.gbHRMGeneral.Controls.Add(Me.bfHRMLanguageName)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMProjectName)
        Me.gbHRMGeneral.Controls.Add(Me.txtHRMName)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMName)
        Me.gbHRMGeneral.Controls.Add(Me.dfHRMDateMarriedFrom)
        Me.gbHRMGeneral.Controls.Add(Me.dfHRMDateMarriedTo)
        Me.gbHRMGeneral.Controls.Add(Me.lblHRMManagerEmpty)
        Me.gbHRMGeneral.Controls.Add(Me.chkHRMManagerEmpty)
        Me.gbHRMGeneral.Controls.Add(Me.bfHRMProjectName)
        Me.gbHRMGeneral.Location = New System.Drawing.Point(7, 2)
        Me.gbHRMGeneral.Name = "gbHRMGeneral"
        Me.gbHRMGeneral.Size = New System.Drawing.Size(798, 198)
        Me.gbHRMGeneral.TabIndex = 4
        Me.gbHRMGeneral.TabStop = False
        Me.gbHRMGeneral.Text = "General"
        '
        'lblHRM_1
        '
        Me.lblHRM_1.AutoSize = True
        Me.lblHRM_1.Location = New System.Drawing.Point(650, 142)
        Me.lblHRM_1.Name = "lblHRM_1"
        Me.lblHRM_1.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_1.TabIndex = 44
        Me.lblHRM_1.Text = "_"
        '
        'lblHRM_2
        '
        Me.lblHRM_2.AutoSize = True
        Me.lblHRM_2.Location = New System.Drawing.Point(244, 166)
        Me.lblHRM_2.Name = "lblHRM_2"
        Me.lblHRM_2.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_2.TabIndex = 43
        Me.lblHRM_2.Text = "_"
        '
        'txtHRMPlaceBirth
        '
        Me.txtHRMPlaceBirth.Location = New System.Drawing.Point(520, 167)
        Me.txtHRMPlaceBirth.Name = "txtHRMPlaceBirth"
        Me.txtHRMPlaceBirth.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMPlaceBirth.TabIndex = 29
        '
        'lblHRMPlaceBirth
        '
        Me.lblHRMPlaceBirth.AutoSize = True
        Me.lblHRMPlaceBirth.Location = New System.Drawing.Point(403, 170)
        Me.lblHRMPlaceBirth.Name = "lblHRMPlaceBirth"
        Me.lblHRMPlaceBirth.Size = New System.Drawing.Size(69, 13)
        Me.lblHRMPlaceBirth.TabIndex = 41
        Me.lblHRMPlaceBirth.Text = "Place of birth"
        '
        'lblHRMDateOfBirth
        '
        Me.lblHRMDateOfBirth.AutoSize = True
        Me.lblHRMDateOfBirth.Location = New System.Drawing.Point(403, 142)
        Me.lblHRMDateOfBirth.Name = "lblHRMDateOfBirth"
        Me.lblHRMDateOfBirth.Size = New System.Drawing.Size(65, 13)
        Me.lblHRMDateOfBirth.TabIndex = 40
        Me.lblHRMDateOfBirth.Text = "Date of birth"
        '
        'dfHRMDateOfBirthFrom
        '
        Me.dfHRMDateOfBirthFrom.AlternateMandatoryProvider = Nothing
        Me.dfHRMDateOfBirthFrom.AlwaysShowMandatoryIcon = False
        Me.dfHRMDateOfBirthFrom.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMDateOfBirthFrom.Caption = ""
        Me.dfHRMDateOfBirthFrom.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMDateOfBirthFrom.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMDateOfBirthFrom.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMDateOfBirthFrom.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMDateOfBirthFrom.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMDateOfBirthFrom.ID = Nothing
        Me.dfHRMDateOfBirthFrom.Location = New System.Drawing.Point(406, 140)
        Me.dfHRMDateOfBirthFrom.Mandatory = False
        Me.dfHRMDateOfBirthFrom.MandatoryMessage = Nothing
        Me.dfHRMDateOfBirthFrom.MandatoryProvider = Nothing
        Me.dfHRMDateOfBirthFrom.Name = "dfHRMDateOfBirthFrom"
        Me.dfHRMDateOfBirthFrom.OriginalMandatoryState = False
        Me.dfHRMDateOfBirthFrom.ReadOnly = False
        Me.dfHRMDateOfBirthFrom.ShowCaption = True
        Me.dfHRMDateOfBirthFrom.Size = New System.Drawing.Size(238, 26)
        Me.dfHRMDateOfBirthFrom.TabIndex = 25
        Me.dfHRMDateOfBirthFrom.UseAlternateMandatoryProvider = False
        Me.dfHRMDateOfBirthFrom.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMDateOfBirthFrom.Value = Nothing
        '
        'dfHRMDateOfBirthTo
        '
        Me.dfHRMDateOfBirthTo.AlternateMandatoryProvider = Nothing
        Me.dfHRMDateOfBirthTo.AlwaysShowMandatoryIcon = False
        Me.dfHRMDateOfBirthTo.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMDateOfBirthTo.Caption = "Label"
        Me.dfHRMDateOfBirthTo.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMDateOfBirthTo.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMDateOfBirthTo.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMDateOfBirthTo.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMDateOfBirthTo.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMDateOfBirthTo.ID = Nothing
        Me.dfHRMDateOfBirthTo.Location = New System.Drawing.Point(553, 140)
        Me.dfHRMDateOfBirthTo.Mandatory = False
        Me.dfHRMDateOfBirthTo.MandatoryMessage = Nothing
        Me.dfHRMDateOfBirthTo.MandatoryProvider = Nothing
        Me.dfHRMDateOfBirthTo.Name = "dfHRMDateOfBirthTo"
        Me.dfHRMDateOfBirthTo.OriginalMandatoryState = False
        Me.dfHRMDateOfBirthTo.ReadOnly = False
        Me.dfHRMDateOfBirthTo.ShowCaption = False
        Me.dfHRMDateOfBirthTo.Size = New System.Drawing.Size(237, 26)
        Me.dfHRMDateOfBirthTo.TabIndex = 26
        Me.dfHRMDateOfBirthTo.UseAlternateMandatoryProvider = False
        Me.dfHRMDateOfBirthTo.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMDateOfBirthTo.Value = Nothing
        '
        'cmbHRMAvailability
        '
        Me.cmbHRMAvailability.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMAvailability.FormattingEnabled = True
        Me.cmbHRMAvailability.Location = New System.Drawing.Point(520, 115)
        Me.cmbHRMAvailability.Name = "cmbHRMAvailability"
        Me.cmbHRMAvailability.Size = New System.Drawing.Size(268, 21)
        Me.cmbHRMAvailability.TabIndex = 23
        '
        'lblHRMAvailability
        '
        Me.lblHRMAvailability.AutoSize = True
        Me.lblHRMAvailability.Location = New System.Drawing.Point(403, 119)
        Me.lblHRMAvailability.Name = "lblHRMAvailability"
        Me.lblHRMAvailability.Size = New System.Drawing.Size(56, 13)
        Me.lblHRMAvailability.TabIndex = 36
        Me.lblHRMAvailability.Text = "Availability"
        '
        'lblHRMNationalityName
        '
        Me.lblHRMNationalityName.AutoSize = True
        Me.lblHRMNationalityName.Location = New System.Drawing.Point(403, 70)
        Me.lblHRMNationalityName.Name = "lblHRMNationalityName"
        Me.lblHRMNationalityName.Size = New System.Drawing.Size(56, 13)
        Me.lblHRMNationalityName.TabIndex = 35
        Me.lblHRMNationalityName.Text = "Nationality"
        '
        'cmbHRMRole
        '
        Me.cmbHRMRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMRole.FormattingEnabled = True
        Me.cmbHRMRole.Location = New System.Drawing.Point(520, 91)
        Me.cmbHRMRole.Name = "cmbHRMRole"
        Me.cmbHRMRole.Size = New System.Drawing.Size(268, 21)
        Me.cmbHRMRole.TabIndex = 21
        '
        'lblHRMRole
        '
        Me.lblHRMRole.AutoSize = True
        Me.lblHRMRole.Location = New System.Drawing.Point(403, 94)
        Me.lblHRMRole.Name = "lblHRMRole"
        Me.lblHRMRole.Size = New System.Drawing.Size(29, 13)
        Me.lblHRMRole.TabIndex = 33
        Me.lblHRMRole.Text = "Role"
        '
        'cmbHRMIsBlocked
        '
        Me.cmbHRMIsBlocked.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMIsBlocked.FormattingEnabled = True
        Me.cmbHRMIsBlocked.Location = New System.Drawing.Point(520, 41)
        Me.cmbHRMIsBlocked.Name = "cmbHRMIsBlocked"
        Me.cmbHRMIsBlocked.Size = New System.Drawing.Size(268, 21)
        Me.cmbHRMIsBlocked.TabIndex = 17
        '
        'bfHRMNationalityName
        '
        Me.bfHRMNationalityName.AlternateMandatoryProvider = Nothing
        Me.bfHRMNationalityName.AlwaysShowMandatoryIcon = False
        Me.bfHRMNationalityName.AutoSize = True
        Me.bfHRMNationalityName.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMNationalityName.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfHRMNationalityName.BrowseUrl = Nothing
        Me.bfHRMNationalityName.Caption = ""
        Me.bfHRMNationalityName.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMNationalityName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMNationalityName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMNationalityName.Code = Nothing
        Me.bfHRMNationalityName.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMNationalityName.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMNationalityName.Description = ""
        Me.bfHRMNationalityName.DescriptionBoxWidth = 2531
        Me.bfHRMNationalityName.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMNationalityName.ExtraCode = Nothing
        Me.bfHRMNationalityName.ID = Nothing
        Me.bfHRMNationalityName.Location = New System.Drawing.Point(504, 65)
        Me.bfHRMNationalityName.Mandatory = False
        Me.bfHRMNationalityName.MandatoryMessage = Nothing
        Me.bfHRMNationalityName.MandatoryProvider = Nothing
        Me.bfHRMNationalityName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMNationalityName.Name = "bfHRMNationalityName"
        Me.bfHRMNationalityName.OriginalMandatoryState = False
        Me.bfHRMNationalityName.ParamBrowser = CType(resources.GetObject("bfHRMNationalityName.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMNationalityName.ParamControlIdBrowser = CType(resources.GetObject("bfHRMNationalityName.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMNationalityName.ParamControlIdKey = Nothing
        Me.bfHRMNationalityName.ParamExtra = Nothing
        Me.bfHRMNationalityName.ReadOnly = False
        Me.bfHRMNationalityName.ShowCaption = False
        Me.bfHRMNationalityName.Size = New System.Drawing.Size(2788, 26)
        Me.bfHRMNationalityName.TabIndex = 19
        Me.bfHRMNationalityName.TextBoxWidth = 102
        Me.bfHRMNationalityName.UseAlternateMandatoryProvider = False
        Me.bfHRMNationalityName.UseParamExtra = False
        '
        'lblHRMBlocked
        '
        Me.lblHRMBlocked.AutoSize = True
        Me.lblHRMBlocked.Location = New System.Drawing.Point(403, 47)
        Me.lblHRMBlocked.Name = "lblHRMBlocked"
        Me.lblHRMBlocked.Size = New System.Drawing.Size(46, 13)
        Me.lblHRMBlocked.TabIndex = 30
        Me.lblHRMBlocked.Text = "Blocked"
        '
        'lblHRMNameSearch
        '
        Me.lblHRMNameSearch.AutoSize = True
        Me.lblHRMNameSearch.Location = New System.Drawing.Point(403, 20)
        Me.lblHRMNameSearch.Name = "lblHRMNameSearch"
        Me.lblHRMNameSearch.Size = New System.Drawing.Size(75, 13)
        Me.lblHRMNameSearch.TabIndex = 28
        Me.lblHRMNameSearch.Text = "Name: Search"
        '
        'cmbHRMNameSearchMode
        '
        Me.cmbHRMNameSearchMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMNameSearchMode.FormattingEnabled = True
        Me.cmbHRMNameSearchMode.Location = New System.Drawing.Point(520, 17)
        Me.cmbHRMNameSearchMode.Name = "cmbHRMNameSearchMode"
        Me.cmbHRMNameSearchMode.Size = New System.Drawing.Size(268, 21)
        Me.cmbHRMNameSearchMode.TabIndex = 15
        '
        'lblHRMDateMarried
        '
        Me.lblHRMDateMarried.AutoSize = True
        Me.lblHRMDateMarried.Location = New System.Drawing.Point(10, 169)
        Me.lblHRMDateMarried.Name = "lblHRMDateMarried"
        Me.lblHRMDateMarried.Size = New System.Drawing.Size(67, 13)
        Me.lblHRMDateMarried.TabIndex = 26
        Me.lblHRMDateMarried.Text = "Date married"
        '
        'cmbHRMMarital
        '
        Me.cmbHRMMarital.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMMarital.FormattingEnabled = True
        Me.cmbHRMMarital.Location = New System.Drawing.Point(118, 142)
        Me.cmbHRMMarital.Name = "cmbHRMMarital"
        Me.cmbHRMMarital.Size = New System.Drawing.Size(264, 21)
        Me.cmbHRMMarital.TabIndex = 24
        '
        'lblHRMMarital
        '
        Me.lblHRMMarital.AutoSize = True
        Me.lblHRMMarital.Location = New System.Drawing.Point(10, 145)
        Me.lblHRMMarital.Name = "lblHRMMarital"
        Me.lblHRMMarital.Size = New System.Drawing.Size(38, 13)
        Me.lblHRMMarital.TabIndex = 24
        Me.lblHRMMarital.Text = "Marital"
        '
        'lblHRMGender
        '
        Me.lblHRMGender.AutoSize = True
        Me.lblHRMGender.Location = New System.Drawing.Point(10, 94)
        Me.lblHRMGender.Name = "lblHRMGender"
        Me.lblHRMGender.Size = New System.Drawing.Size(42, 13)
        Me.lblHRMGender.TabIndex = 23
        Me.lblHRMGender.Text = "Gender"
        '
        'cmbHRMGender
        '
        Me.cmbHRMGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMGender.FormattingEnabled = True
        Me.cmbHRMGender.Location = New System.Drawing.Point(118, 91)
        Me.cmbHRMGender.Name = "cmbHRMGender"
        Me.cmbHRMGender.Size = New System.Drawing.Size(264, 21)
        Me.cmbHRMGender.TabIndex = 20
        '
        'lblHRMLanguageName
        '
        Me.lblHRMLanguageName.AutoSize = True
        Me.lblHRMLanguageName.Location = New System.Drawing.Point(10, 70)
        Me.lblHRMLanguageName.Name = "lblHRMLanguageName"
        Me.lblHRMLanguageName.Size = New System.Drawing.Size(55, 13)
        Me.lblHRMLanguageName.TabIndex = 21
        Me.lblHRMLanguageName.Text = "Language"
        '
        'bfHRMLanguageName
        '
        Me.bfHRMLanguageName.AlternateMandatoryProvider = Nothing
        Me.bfHRMLanguageName.AlwaysShowMandatoryIcon = False
        Me.bfHRMLanguageName.AutoSize = True
        Me.bfHRMLanguageName.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMLanguageName.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfHRMLanguageName.BrowseUrl = Nothing
        Me.bfHRMLanguageName.Caption = ""
        Me.bfHRMLanguageName.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMLanguageName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMLanguageName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMLanguageName.Code = Nothing
        Me.bfHRMLanguageName.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMLanguageName.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMLanguageName.Description = ""
        Me.bfHRMLanguageName.DescriptionBoxWidth = 2531
        Me.bfHRMLanguageName.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMLanguageName.ExtraCode = Nothing
        Me.bfHRMLanguageName.ID = Nothing
        Me.bfHRMLanguageName.Location = New System.Drawing.Point(102, 65)
        Me.bfHRMLanguageName.Mandatory = False
        Me.bfHRMLanguageName.MandatoryMessage = Nothing
        Me.bfHRMLanguageName.MandatoryProvider = Nothing
        Me.bfHRMLanguageName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMLanguageName.Name = "bfHRMLanguageName"
        Me.bfHRMLanguageName.OriginalMandatoryState = False
        Me.bfHRMLanguageName.ParamBrowser = CType(resources.GetObject("bfHRMLanguageName.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMLanguageName.ParamControlIdBrowser = CType(resources.GetObject("bfHRMLanguageName.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMLanguageName.ParamControlIdKey = Nothing
        Me.bfHRMLanguageName.ParamExtra = Nothing
        Me.bfHRMLanguageName.ReadOnly = False
        Me.bfHRMLanguageName.ShowCaption = False
        Me.bfHRMLanguageName.Size = New System.Drawing.Size(2788, 26)
        Me.bfHRMLanguageName.TabIndex = 18
        Me.bfHRMLanguageName.TextBoxWidth = 102
        Me.bfHRMLanguageName.UseAlternateMandatoryProvider = False
        Me.bfHRMLanguageName.UseParamExtra = False
        '
        'lblHRMProjectName
        '
        Me.lblHRMProjectName.AutoSize = True
        Me.lblHRMProjectName.Location = New System.Drawing.Point(10, 47)
        Me.lblHRMProjectName.Name = "lblHRMProjectName"
        Me.lblHRMProjectName.Size = New System.Drawing.Size(40, 13)
        Me.lblHRMProjectName.TabIndex = 19
        Me.lblHRMProjectName.Text = "Project"
        '
        'txtHRMName
        '
        Me.txtHRMName.Location = New System.Drawing.Point(118, 17)
        Me.txtHRMName.Name = "txtHRMName"
        Me.txtHRMName.Size = New System.Drawing.Size(264, 20)
        Me.txtHRMName.TabIndex = 14
        '
        'lblHRMName
        '
        Me.lblHRMName.AutoSize = True
        Me.lblHRMName.Location = New System.Drawing.Point(10, 20)
        Me.lblHRMName.Name = "lblHRMName"
        Me.lblHRMName.Size = New System.Drawing.Size(35, 13)
        Me.lblHRMName.TabIndex = 17
        Me.lblHRMName.Text = "Name"
        '
        'dfHRMDateMarriedFrom
        '
        Me.dfHRMDateMarriedFrom.AlternateMandatoryProvider = Nothing
        Me.dfHRMDateMarriedFrom.AlwaysShowMandatoryIcon = False
        Me.dfHRMDateMarriedFrom.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMDateMarriedFrom.Caption = ""
        Me.dfHRMDateMarriedFrom.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMDateMarriedFrom.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMDateMarriedFrom.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMDateMarriedFrom.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMDateMarriedFrom.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMDateMarriedFrom.ID = Nothing
        Me.dfHRMDateMarriedFrom.Location = New System.Drawing.Point(4, 166)
        Me.dfHRMDateMarriedFrom.Mandatory = False
        Me.dfHRMDateMarriedFrom.MandatoryMessage = Nothing
        Me.dfHRMDateMarriedFrom.MandatoryProvider = Nothing
        Me.dfHRMDateMarriedFrom.Name = "dfHRMDateMarriedFrom"
        Me.dfHRMDateMarriedFrom.OriginalMandatoryState = False
        Me.dfHRMDateMarriedFrom.ReadOnly = False
        Me.dfHRMDateMarriedFrom.ShowCaption = True
        Me.dfHRMDateMarriedFrom.Size = New System.Drawing.Size(239, 26)
        Me.dfHRMDateMarriedFrom.TabIndex = 27
        Me.dfHRMDateMarriedFrom.UseAlternateMandatoryProvider = False
        Me.dfHRMDateMarriedFrom.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMDateMarriedFrom.Value = Nothing
        '
        'dfHRMDateMarriedTo
        '
        Me.dfHRMDateMarriedTo.AlternateMandatoryProvider = Nothing
        Me.dfHRMDateMarriedTo.AlwaysShowMandatoryIcon = False
        Me.dfHRMDateMarriedTo.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMDateMarriedTo.Caption = "Label"
        Me.dfHRMDateMarriedTo.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMDateMarriedTo.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMDateMarriedTo.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMDateMarriedTo.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMDateMarriedTo.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMDateMarriedTo.ID = Nothing
        Me.dfHRMDateMarriedTo.Location = New System.Drawing.Point(147, 166)
        Me.dfHRMDateMarriedTo.Mandatory = False
        Me.dfHRMDateMarriedTo.MandatoryMessage = Nothing
        Me.dfHRMDateMarriedTo.MandatoryProvider = Nothing
        Me.dfHRMDateMarriedTo.Name = "dfHRMDateMarriedTo"
        Me.dfHRMDateMarriedTo.OriginalMandatoryState = False
        Me.dfHRMDateMarriedTo.ReadOnly = False
        Me.dfHRMDateMarriedTo.ShowCaption = False
        Me.dfHRMDateMarriedTo.Size = New System.Drawing.Size(239, 26)
        Me.dfHRMDateMarriedTo.TabIndex = 28
        Me.dfHRMDateMarriedTo.UseAlternateMandatoryProvider = False
        Me.dfHRMDateMarriedTo.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMDateMarriedTo.Value = Nothing
        '
        'lblHRMManagerEmpty
        '
        Me.lblHRMManagerEmpty.AutoSize = True
        Me.lblHRMManagerEmpty.Location = New System.Drawing.Point(10, 119)
        Me.lblHRMManagerEmpty.Name = "lblHRMManagerEmpty"
        Me.lblHRMManagerEmpty.Size = New System.Drawing.Size(87, 13)
        Me.lblHRMManagerEmpty.TabIndex = 13
        Me.lblHRMManagerEmpty.Text = "Manager:  Empty"
        '
        'chkHRMManagerEmpty
        '
        Me.chkHRMManagerEmpty.AutoSize = True
        Me.chkHRMManagerEmpty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHRMManagerEmpty.Location = New System.Drawing.Point(118, 122)
        Me.chkHRMManagerEmpty.Name = "chkHRMManagerEmpty"
        Me.chkHRMManagerEmpty.Size = New System.Drawing.Size(15, 14)
        Me.chkHRMManagerEmpty.TabIndex = 22
        Me.chkHRMManagerEmpty.UseVisualStyleBackColor = True
        '
        'bfHRMProjectName
        '
        Me.bfHRMProjectName.AlternateMandatoryProvider = Nothing
        Me.bfHRMProjectName.AlwaysShowMandatoryIcon = False
        Me.bfHRMProjectName.AutoSize = True
        Me.bfHRMProjectName.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMProjectName.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfHRMProjectName.BrowseUrl = Nothing
        Me.bfHRMProjectName.Caption = ""
        Me.bfHRMProjectName.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMProjectName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMProjectName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMProjectName.Code = Nothing
        Me.bfHRMProjectName.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMProjectName.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMProjectName.Description = ""
        Me.bfHRMProjectName.DescriptionBoxWidth = 2531
        Me.bfHRMProjectName.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMProjectName.ExtraCode = Nothing
        Me.bfHRMProjectName.ID = Nothing
        Me.bfHRMProjectName.Location = New System.Drawing.Point(102, 41)
        Me.bfHRMProjectName.Mandatory = False
        Me.bfHRMProjectName.MandatoryMessage = Nothing
        Me.bfHRMProjectName.MandatoryProvider = Nothing
        Me.bfHRMProjectName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMProjectName.Name = "bfHRMProjectName"
        Me.bfHRMProjectName.OriginalMandatoryState = False
        Me.bfHRMProjectName.ParamBrowser = CType(resources.GetObject("bfHRMProjectName.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMProjectName.ParamControlIdBrowser = CType(resources.GetObject("bfHRMProjectName.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMProjectName.ParamControlIdKey = Nothing
        Me.bfHRMProjectName.ParamExtra = Nothing
        Me.bfHRMProjectName.ReadOnly = False
        Me.bfHRMProjectName.ShowCaption = False
        Me.bfHRMProjectName.Size = New System.Drawing.Size(2788, 26)
        Me.bfHRMProjectName.TabIndex = 16
        Me.bfHRMProjectName.TextBoxWidth = 102
        Me.bfHRMProjectName.UseAlternateMandatoryProvider = False
        Me.bfHRMProjectName.UseParamExtra = False
        '
        'gbHRMOrganization
        '
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMSecurityLevelTo)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRM_9)
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMSecurityLevelFrom)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMSecurityLevel)
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMAssistant)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMAssistant)
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMManager)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMManager)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMCostCenterName)
        Me.gbHRMOrganization.Controls.Add(Me.bfHRMCostCenterName)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMDivisionName)
        Me.gbHRMOrganization.Controls.Add(Me.bfHRMDivisionName)
        Me.gbHRMOrganization.Controls.Add(Me.cmbHRMDivisionGroup)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMDivisionGroup)
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMJobLevel02To)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRM_8)
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMJobLevel02From)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMJobLevel02)
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMFocus)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMFocus)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMJobActivity)
        Me.gbHRMOrganization.Controls.Add(Me.cmbHRMJobActivity)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMJobGroup)
        Me.gbHRMOrganization.Controls.Add(Me.cmbHRMJobGroup)
        Me.gbHRMOrganization.Controls.Add(Me.txtHRMJobTitle)
        Me.gbHRMOrganization.Controls.Add(Me.lblHRMJobTitle)
        Me.gbHRMOrganization.Location = New System.Drawing.Point(7, 504)
        Me.gbHRMOrganization.Name = "gbHRMOrganization"
        Me.gbHRMOrganization.Size = New System.Drawing.Size(798, 170)
        Me.gbHRMOrganization.TabIndex = 8
        Me.gbHRMOrganization.TabStop = False
        Me.gbHRMOrganization.Text = "Organization"
        '
        'txtHRMSecurityLevelTo
        '
        Me.txtHRMSecurityLevelTo.Location = New System.Drawing.Point(664, 138)
        Me.txtHRMSecurityLevelTo.Name = "txtHRMSecurityLevelTo"
        Me.txtHRMSecurityLevelTo.Size = New System.Drawing.Size(124, 20)
        Me.txtHRMSecurityLevelTo.TabIndex = 64
        '
        'lblHRM_9
        '
        Me.lblHRM_9.AutoSize = True
        Me.lblHRM_9.Location = New System.Drawing.Point(644, 138)
        Me.lblHRM_9.Name = "lblHRM_9"
        Me.lblHRM_9.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_9.TabIndex = 56
        Me.lblHRM_9.Text = "_"
        '
        'txtHRMSecurityLevelFrom
        '
        Me.txtHRMSecurityLevelFrom.Location = New System.Drawing.Point(520, 138)
        Me.txtHRMSecurityLevelFrom.Name = "txtHRMSecurityLevelFrom"
        Me.txtHRMSecurityLevelFrom.Size = New System.Drawing.Size(120, 20)
        Me.txtHRMSecurityLevelFrom.TabIndex = 63
        '
        'lblHRMSecurityLevel
        '
        Me.lblHRMSecurityLevel.AutoSize = True
        Me.lblHRMSecurityLevel.Location = New System.Drawing.Point(402, 141)
        Me.lblHRMSecurityLevel.Name = "lblHRMSecurityLevel"
        Me.lblHRMSecurityLevel.Size = New System.Drawing.Size(70, 13)
        Me.lblHRMSecurityLevel.TabIndex = 54
        Me.lblHRMSecurityLevel.Text = "Security level"
        '
        'txtHRMAssistant
        '
        Me.txtHRMAssistant.Location = New System.Drawing.Point(520, 115)
        Me.txtHRMAssistant.Name = "txtHRMAssistant"
        Me.txtHRMAssistant.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMAssistant.TabIndex = 62
        '
        'lblHRMAssistant
        '
        Me.lblHRMAssistant.AutoSize = True
        Me.lblHRMAssistant.Location = New System.Drawing.Point(401, 118)
        Me.lblHRMAssistant.Name = "lblHRMAssistant"
        Me.lblHRMAssistant.Size = New System.Drawing.Size(49, 13)
        Me.lblHRMAssistant.TabIndex = 52
        Me.lblHRMAssistant.Text = "Assistant"
        '
        'txtHRMManager
        '
        Me.txtHRMManager.Location = New System.Drawing.Point(520, 93)
        Me.txtHRMManager.Name = "txtHRMManager"
        Me.txtHRMManager.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMManager.TabIndex = 59
        '
        'lblHRMManager
        '
        Me.lblHRMManager.AutoSize = True
        Me.lblHRMManager.Location = New System.Drawing.Point(401, 95)
        Me.lblHRMManager.Name = "lblHRMManager"
        Me.lblHRMManager.Size = New System.Drawing.Size(49, 13)
        Me.lblHRMManager.TabIndex = 50
        Me.lblHRMManager.Text = "Manager"
        '
        'lblHRMCostCenterName
        '
        Me.lblHRMCostCenterName.AutoSize = True
        Me.lblHRMCostCenterName.Location = New System.Drawing.Point(404, 71)
        Me.lblHRMCostCenterName.Name = "lblHRMCostCenterName"
        Me.lblHRMCostCenterName.Size = New System.Drawing.Size(61, 13)
        Me.lblHRMCostCenterName.TabIndex = 49
        Me.lblHRMCostCenterName.Text = "Cost center"
        '
        'bfHRMCostCenterName
        '
        Me.bfHRMCostCenterName.AlternateMandatoryProvider = Nothing
        Me.bfHRMCostCenterName.AlwaysShowMandatoryIcon = False
        Me.bfHRMCostCenterName.AutoSize = True
        Me.bfHRMCostCenterName.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMCostCenterName.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfHRMCostCenterName.BrowseUrl = Nothing
        Me.bfHRMCostCenterName.Caption = ""
        Me.bfHRMCostCenterName.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMCostCenterName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMCostCenterName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMCostCenterName.Code = Nothing
        Me.bfHRMCostCenterName.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMCostCenterName.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMCostCenterName.Description = ""
        Me.bfHRMCostCenterName.DescriptionBoxWidth = 2531
        Me.bfHRMCostCenterName.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMCostCenterName.ExtraCode = Nothing
        Me.bfHRMCostCenterName.ID = Nothing
        Me.bfHRMCostCenterName.Location = New System.Drawing.Point(504, 66)
        Me.bfHRMCostCenterName.Mandatory = False
        Me.bfHRMCostCenterName.MandatoryMessage = Nothing
        Me.bfHRMCostCenterName.MandatoryProvider = Nothing
        Me.bfHRMCostCenterName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMCostCenterName.Name = "bfHRMCostCenterName"
        Me.bfHRMCostCenterName.OriginalMandatoryState = False
        Me.bfHRMCostCenterName.ParamBrowser = CType(resources.GetObject("bfHRMCostCenterName.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMCostCenterName.ParamControlIdBrowser = CType(resources.GetObject("bfHRMCostCenterName.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMCostCenterName.ParamControlIdKey = Nothing
        Me.bfHRMCostCenterName.ParamExtra = Nothing
        Me.bfHRMCostCenterName.ReadOnly = False
        Me.bfHRMCostCenterName.ShowCaption = False
        Me.bfHRMCostCenterName.Size = New System.Drawing.Size(2788, 26)
        Me.bfHRMCostCenterName.TabIndex = 57
        Me.bfHRMCostCenterName.TextBoxWidth = 102
        Me.bfHRMCostCenterName.UseAlternateMandatoryProvider = False
        Me.bfHRMCostCenterName.UseParamExtra = False
        '
        'lblHRMDivisionName
        '
        Me.lblHRMDivisionName.AutoSize = True
        Me.lblHRMDivisionName.Location = New System.Drawing.Point(404, 45)
        Me.lblHRMDivisionName.Name = "lblHRMDivisionName"
        Me.lblHRMDivisionName.Size = New System.Drawing.Size(44, 13)
        Me.lblHRMDivisionName.TabIndex = 47
        Me.lblHRMDivisionName.Text = "Division"
        '
        'bfHRMDivisionName
        '
        Me.bfHRMDivisionName.AlternateMandatoryProvider = Nothing
        Me.bfHRMDivisionName.AlwaysShowMandatoryIcon = False
        Me.bfHRMDivisionName.AutoSize = True
        Me.bfHRMDivisionName.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMDivisionName.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfHRMDivisionName.BrowseUrl = Nothing
        Me.bfHRMDivisionName.Caption = ""
        Me.bfHRMDivisionName.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMDivisionName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMDivisionName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMDivisionName.Code = Nothing
        Me.bfHRMDivisionName.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMDivisionName.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMDivisionName.Description = ""
        Me.bfHRMDivisionName.DescriptionBoxWidth = 2531
        Me.bfHRMDivisionName.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMDivisionName.ExtraCode = Nothing
        Me.bfHRMDivisionName.ID = Nothing
        Me.bfHRMDivisionName.Location = New System.Drawing.Point(504, 42)
        Me.bfHRMDivisionName.Mandatory = False
        Me.bfHRMDivisionName.MandatoryMessage = Nothing
        Me.bfHRMDivisionName.MandatoryProvider = Nothing
        Me.bfHRMDivisionName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMDivisionName.Name = "bfHRMDivisionName"
        Me.bfHRMDivisionName.OriginalMandatoryState = False
        Me.bfHRMDivisionName.ParamBrowser = CType(resources.GetObject("bfHRMDivisionName.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMDivisionName.ParamControlIdBrowser = CType(resources.GetObject("bfHRMDivisionName.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMDivisionName.ParamControlIdKey = Nothing
        Me.bfHRMDivisionName.ParamExtra = Nothing
        Me.bfHRMDivisionName.ReadOnly = False
        Me.bfHRMDivisionName.ShowCaption = False
        Me.bfHRMDivisionName.Size = New System.Drawing.Size(2788, 26)
        Me.bfHRMDivisionName.TabIndex = 55
        Me.bfHRMDivisionName.TextBoxWidth = 102
        Me.bfHRMDivisionName.UseAlternateMandatoryProvider = False
        Me.bfHRMDivisionName.UseParamExtra = False
        '
        'cmbHRMDivisionGroup
        '
        Me.cmbHRMDivisionGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMDivisionGroup.FormattingEnabled = True
        Me.cmbHRMDivisionGroup.Location = New System.Drawing.Point(520, 18)
        Me.cmbHRMDivisionGroup.Name = "cmbHRMDivisionGroup"
        Me.cmbHRMDivisionGroup.Size = New System.Drawing.Size(268, 21)
        Me.cmbHRMDivisionGroup.TabIndex = 53
        '
        'lblHRMDivisionGroup
        '
        Me.lblHRMDivisionGroup.AutoSize = True
        Me.lblHRMDivisionGroup.Location = New System.Drawing.Point(404, 22)
        Me.lblHRMDivisionGroup.Name = "lblHRMDivisionGroup"
        Me.lblHRMDivisionGroup.Size = New System.Drawing.Size(36, 13)
        Me.lblHRMDivisionGroup.TabIndex = 44
        Me.lblHRMDivisionGroup.Text = "Group"
        '
        'txtHRMJobLevel02To
        '
        Me.txtHRMJobLevel02To.Location = New System.Drawing.Point(258, 112)
        Me.txtHRMJobLevel02To.Name = "txtHRMJobLevel02To"
        Me.txtHRMJobLevel02To.Size = New System.Drawing.Size(124, 20)
        Me.txtHRMJobLevel02To.TabIndex = 61
        '
        'lblHRM_8
        '
        Me.lblHRM_8.AutoSize = True
        Me.lblHRM_8.Location = New System.Drawing.Point(244, 113)
        Me.lblHRM_8.Name = "lblHRM_8"
        Me.lblHRM_8.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_8.TabIndex = 42
        Me.lblHRM_8.Text = "_"
        '
        'txtHRMJobLevel02From
        '
        Me.txtHRMJobLevel02From.Location = New System.Drawing.Point(118, 112)
        Me.txtHRMJobLevel02From.Name = "txtHRMJobLevel02From"
        Me.txtHRMJobLevel02From.Size = New System.Drawing.Size(120, 20)
        Me.txtHRMJobLevel02From.TabIndex = 60
        '
        'lblHRMJobLevel02
        '
        Me.lblHRMJobLevel02.AutoSize = True
        Me.lblHRMJobLevel02.Location = New System.Drawing.Point(10, 115)
        Me.lblHRMJobLevel02.Name = "lblHRMJobLevel02"
        Me.lblHRMJobLevel02.Size = New System.Drawing.Size(49, 13)
        Me.lblHRMJobLevel02.TabIndex = 40
        Me.lblHRMJobLevel02.Text = "Job level"
        '
        'txtHRMFocus
        '
        Me.txtHRMFocus.Location = New System.Drawing.Point(118, 90)
        Me.txtHRMFocus.Name = "txtHRMFocus"
        Me.txtHRMFocus.Size = New System.Drawing.Size(264, 20)
        Me.txtHRMFocus.TabIndex = 58
        '
        'lblHRMFocus
        '
        Me.lblHRMFocus.AutoSize = True
        Me.lblHRMFocus.Location = New System.Drawing.Point(10, 93)
        Me.lblHRMFocus.Name = "lblHRMFocus"
        Me.lblHRMFocus.Size = New System.Drawing.Size(36, 13)
        Me.lblHRMFocus.TabIndex = 34
        Me.lblHRMFocus.Text = "Focus"
        '
        'lblHRMJobActivity
        '
        Me.lblHRMJobActivity.AutoSize = True
        Me.lblHRMJobActivity.Location = New System.Drawing.Point(9, 69)
        Me.lblHRMJobActivity.Name = "lblHRMJobActivity"
        Me.lblHRMJobActivity.Size = New System.Drawing.Size(60, 13)
        Me.lblHRMJobActivity.TabIndex = 33
        Me.lblHRMJobActivity.Text = "Job activity"
        '
        'cmbHRMJobActivity
        '
        Me.cmbHRMJobActivity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMJobActivity.FormattingEnabled = True
        Me.cmbHRMJobActivity.Location = New System.Drawing.Point(118, 66)
        Me.cmbHRMJobActivity.Name = "cmbHRMJobActivity"
        Me.cmbHRMJobActivity.Size = New System.Drawing.Size(264, 21)
        Me.cmbHRMJobActivity.TabIndex = 56
        '
        'lblHRMJobGroup
        '
        Me.lblHRMJobGroup.AutoSize = True
        Me.lblHRMJobGroup.Location = New System.Drawing.Point(9, 45)
        Me.lblHRMJobGroup.Name = "lblHRMJobGroup"
        Me.lblHRMJobGroup.Size = New System.Drawing.Size(54, 13)
        Me.lblHRMJobGroup.TabIndex = 31
        Me.lblHRMJobGroup.Text = "Job group"
        '
        'cmbHRMJobGroup
        '
        Me.cmbHRMJobGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMJobGroup.FormattingEnabled = True
        Me.cmbHRMJobGroup.Location = New System.Drawing.Point(118, 42)
        Me.cmbHRMJobGroup.Name = "cmbHRMJobGroup"
        Me.cmbHRMJobGroup.Size = New System.Drawing.Size(264, 21)
        Me.cmbHRMJobGroup.TabIndex = 54
        '
        'txtHRMJobTitle
        '
        Me.txtHRMJobTitle.Location = New System.Drawing.Point(118, 19)
        Me.txtHRMJobTitle.Name = "txtHRMJobTitle"
        Me.txtHRMJobTitle.Size = New System.Drawing.Size(264, 20)
        Me.txtHRMJobTitle.TabIndex = 52
        '
        'lblHRMJobTitle
        '
        Me.lblHRMJobTitle.AutoSize = True
        Me.lblHRMJobTitle.Location = New System.Drawing.Point(9, 23)
        Me.lblHRMJobTitle.Name = "lblHRMJobTitle"
        Me.lblHRMJobTitle.Size = New System.Drawing.Size(43, 13)
        Me.lblHRMJobTitle.TabIndex = 26
        Me.lblHRMJobTitle.Text = "Job title"
        '
        'gbHRMEmployment
        '
        Me.gbHRMEmployment.Controls.Add(Me.lblHRM_7)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRM_5)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRM_4)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRM_3)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRMProbationEndDate)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMProbationEndDateFrom)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMProbationEndDateTo)
        Me.gbHRMEmployment.Controls.Add(Me.txtHRMProbation)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRMProPeriod)
        Me.gbHRMEmployment.Controls.Add(Me.txtHRMRating)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRMRating)
        Me.gbHRMEmployment.Controls.Add(Me.txtHRMFTETo)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRM_6)
        Me.gbHRMEmployment.Controls.Add(Me.txtHRMFTEFrom)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRMFTE)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRMContractEndDate)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMContractEndDateFrom)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMContractEndDateTo)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRMInactiveDate)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMInactiveDateFrom)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMInactiveDateTo)
        Me.gbHRMEmployment.Controls.Add(Me.lblHRMEmpStartDate)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMEmpStartDateFrom)
        Me.gbHRMEmployment.Controls.Add(Me.dfHRMEmpStartDateTo)
        Me.gbHRMEmployment.Location = New System.Drawing.Point(7, 381)
        Me.gbHRMEmployment.Name = "gbHRMEmployment"
        Me.gbHRMEmployment.Size = New System.Drawing.Size(798, 117)
        Me.gbHRMEmployment.TabIndex = 7
        Me.gbHRMEmployment.TabStop = False
        Me.gbHRMEmployment.Text = "Employment"
        '
        'lblHRM_7
        '
        Me.lblHRM_7.AutoSize = True
        Me.lblHRM_7.Location = New System.Drawing.Point(650, 64)
        Me.lblHRM_7.Name = "lblHRM_7"
        Me.lblHRM_7.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_7.TabIndex = 55
        Me.lblHRM_7.Text = "_"
        '
        'lblHRM_5
        '
        Me.lblHRM_5.AutoSize = True
        Me.lblHRM_5.Location = New System.Drawing.Point(244, 64)
        Me.lblHRM_5.Name = "lblHRM_5"
        Me.lblHRM_5.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_5.TabIndex = 54
        Me.lblHRM_5.Text = "_"
        '
        'lblHRM_4
        '
        Me.lblHRM_4.AutoSize = True
        Me.lblHRM_4.Location = New System.Drawing.Point(244, 44)
        Me.lblHRM_4.Name = "lblHRM_4"
        Me.lblHRM_4.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_4.TabIndex = 53
        Me.lblHRM_4.Text = "_"
        '
        'lblHRM_3
        '
        Me.lblHRM_3.AutoSize = True
        Me.lblHRM_3.Location = New System.Drawing.Point(244, 19)
        Me.lblHRM_3.Name = "lblHRM_3"
        Me.lblHRM_3.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_3.TabIndex = 52
        Me.lblHRM_3.Text = "_"
        '
        'lblHRMProbationEndDate
        '
        Me.lblHRMProbationEndDate.AutoSize = True
        Me.lblHRMProbationEndDate.Location = New System.Drawing.Point(404, 70)
        Me.lblHRMProbationEndDate.Name = "lblHRMProbationEndDate"
        Me.lblHRMProbationEndDate.Size = New System.Drawing.Size(97, 13)
        Me.lblHRMProbationEndDate.TabIndex = 51
        Me.lblHRMProbationEndDate.Text = "Probation end date"
        '
        'dfHRMProbationEndDateFrom
        '
        Me.dfHRMProbationEndDateFrom.AlternateMandatoryProvider = Nothing
        Me.dfHRMProbationEndDateFrom.AlwaysShowMandatoryIcon = False
        Me.dfHRMProbationEndDateFrom.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMProbationEndDateFrom.Caption = ""
        Me.dfHRMProbationEndDateFrom.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMProbationEndDateFrom.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMProbationEndDateFrom.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMProbationEndDateFrom.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMProbationEndDateFrom.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMProbationEndDateFrom.ID = Nothing
        Me.dfHRMProbationEndDateFrom.Location = New System.Drawing.Point(406, 64)
        Me.dfHRMProbationEndDateFrom.Mandatory = False
        Me.dfHRMProbationEndDateFrom.MandatoryMessage = Nothing
        Me.dfHRMProbationEndDateFrom.MandatoryProvider = Nothing
        Me.dfHRMProbationEndDateFrom.Name = "dfHRMProbationEndDateFrom"
        Me.dfHRMProbationEndDateFrom.OriginalMandatoryState = False
        Me.dfHRMProbationEndDateFrom.ReadOnly = False
        Me.dfHRMProbationEndDateFrom.ShowCaption = True
        Me.dfHRMProbationEndDateFrom.Size = New System.Drawing.Size(238, 26)
        Me.dfHRMProbationEndDateFrom.TabIndex = 48
        Me.dfHRMProbationEndDateFrom.UseAlternateMandatoryProvider = False
        Me.dfHRMProbationEndDateFrom.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMProbationEndDateFrom.Value = Nothing
        '
        'dfHRMProbationEndDateTo
        '
        Me.dfHRMProbationEndDateTo.AlternateMandatoryProvider = Nothing
        Me.dfHRMProbationEndDateTo.AlwaysShowMandatoryIcon = False
        Me.dfHRMProbationEndDateTo.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMProbationEndDateTo.Caption = "Label"
        Me.dfHRMProbationEndDateTo.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMProbationEndDateTo.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMProbationEndDateTo.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMProbationEndDateTo.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMProbationEndDateTo.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMProbationEndDateTo.ID = Nothing
        Me.dfHRMProbationEndDateTo.Location = New System.Drawing.Point(553, 64)
        Me.dfHRMProbationEndDateTo.Mandatory = False
        Me.dfHRMProbationEndDateTo.MandatoryMessage = Nothing
        Me.dfHRMProbationEndDateTo.MandatoryProvider = Nothing
        Me.dfHRMProbationEndDateTo.Name = "dfHRMProbationEndDateTo"
        Me.dfHRMProbationEndDateTo.OriginalMandatoryState = False
        Me.dfHRMProbationEndDateTo.ReadOnly = False
        Me.dfHRMProbationEndDateTo.ShowCaption = False
        Me.dfHRMProbationEndDateTo.Size = New System.Drawing.Size(239, 26)
        Me.dfHRMProbationEndDateTo.TabIndex = 49
        Me.dfHRMProbationEndDateTo.UseAlternateMandatoryProvider = False
        Me.dfHRMProbationEndDateTo.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMProbationEndDateTo.Value = Nothing
        '
        'txtHRMProbation
        '
        Me.txtHRMProbation.Location = New System.Drawing.Point(520, 43)
        Me.txtHRMProbation.Name = "txtHRMProbation"
        Me.txtHRMProbation.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMProbation.TabIndex = 45
        '
        'lblHRMProPeriod
        '
        Me.lblHRMProPeriod.AutoSize = True
        Me.lblHRMProPeriod.Location = New System.Drawing.Point(404, 48)
        Me.lblHRMProPeriod.Name = "lblHRMProPeriod"
        Me.lblHRMProPeriod.Size = New System.Drawing.Size(84, 13)
        Me.lblHRMProPeriod.TabIndex = 47
        Me.lblHRMProPeriod.Text = "Probation period"
        '
        'txtHRMRating
        '
        Me.txtHRMRating.Location = New System.Drawing.Point(520, 19)
        Me.txtHRMRating.Name = "txtHRMRating"
        Me.txtHRMRating.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMRating.TabIndex = 42
        '
        'lblHRMRating
        '
        Me.lblHRMRating.AutoSize = True
        Me.lblHRMRating.Location = New System.Drawing.Point(404, 25)
        Me.lblHRMRating.Name = "lblHRMRating"
        Me.lblHRMRating.Size = New System.Drawing.Size(38, 13)
        Me.lblHRMRating.TabIndex = 45
        Me.lblHRMRating.Text = "Rating"
        '
        'txtHRMFTETo
        '
        Me.txtHRMFTETo.Location = New System.Drawing.Point(261, 90)
        Me.txtHRMFTETo.Name = "txtHRMFTETo"
        Me.txtHRMFTETo.Size = New System.Drawing.Size(122, 20)
        Me.txtHRMFTETo.TabIndex = 51
        '
        'lblHRM_6
        '
        Me.lblHRM_6.AutoSize = True
        Me.lblHRM_6.Location = New System.Drawing.Point(244, 88)
        Me.lblHRM_6.Name = "lblHRM_6"
        Me.lblHRM_6.Size = New System.Drawing.Size(13, 13)
        Me.lblHRM_6.TabIndex = 38
        Me.lblHRM_6.Text = "_"
        '
        'txtHRMFTEFrom
        '
        Me.txtHRMFTEFrom.Location = New System.Drawing.Point(117, 90)
        Me.txtHRMFTEFrom.Name = "txtHRMFTEFrom"
        Me.txtHRMFTEFrom.Size = New System.Drawing.Size(121, 20)
        Me.txtHRMFTEFrom.TabIndex = 50
        '
        'lblHRMFTE
        '
        Me.lblHRMFTE.AutoSize = True
        Me.lblHRMFTE.Location = New System.Drawing.Point(10, 94)
        Me.lblHRMFTE.Name = "lblHRMFTE"
        Me.lblHRMFTE.Size = New System.Drawing.Size(27, 13)
        Me.lblHRMFTE.TabIndex = 36
        Me.lblHRMFTE.Text = "FTE"
        '
        'lblHRMContractEndDate
        '
        Me.lblHRMContractEndDate.AutoSize = True
        Me.lblHRMContractEndDate.Location = New System.Drawing.Point(10, 70)
        Me.lblHRMContractEndDate.Name = "lblHRMContractEndDate"
        Me.lblHRMContractEndDate.Size = New System.Drawing.Size(92, 13)
        Me.lblHRMContractEndDate.TabIndex = 35
        Me.lblHRMContractEndDate.Text = "Contract end date"
        '
        'dfHRMContractEndDateFrom
        '
        Me.dfHRMContractEndDateFrom.AlternateMandatoryProvider = Nothing
        Me.dfHRMContractEndDateFrom.AlwaysShowMandatoryIcon = False
        Me.dfHRMContractEndDateFrom.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMContractEndDateFrom.Caption = ""
        Me.dfHRMContractEndDateFrom.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMContractEndDateFrom.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMContractEndDateFrom.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMContractEndDateFrom.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMContractEndDateFrom.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMContractEndDateFrom.ID = Nothing
        Me.dfHRMContractEndDateFrom.Location = New System.Drawing.Point(3, 64)
        Me.dfHRMContractEndDateFrom.Mandatory = False
        Me.dfHRMContractEndDateFrom.MandatoryMessage = Nothing
        Me.dfHRMContractEndDateFrom.MandatoryProvider = Nothing
        Me.dfHRMContractEndDateFrom.Name = "dfHRMContractEndDateFrom"
        Me.dfHRMContractEndDateFrom.OriginalMandatoryState = False
        Me.dfHRMContractEndDateFrom.ReadOnly = False
        Me.dfHRMContractEndDateFrom.ShowCaption = True
        Me.dfHRMContractEndDateFrom.Size = New System.Drawing.Size(240, 26)
        Me.dfHRMContractEndDateFrom.TabIndex = 46
        Me.dfHRMContractEndDateFrom.UseAlternateMandatoryProvider = False
        Me.dfHRMContractEndDateFrom.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMContractEndDateFrom.Value = Nothing
        '
        'dfHRMContractEndDateTo
        '
        Me.dfHRMContractEndDateTo.AlternateMandatoryProvider = Nothing
        Me.dfHRMContractEndDateTo.AlwaysShowMandatoryIcon = False
        Me.dfHRMContractEndDateTo.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMContractEndDateTo.Caption = "Label"
        Me.dfHRMContractEndDateTo.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMContractEndDateTo.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMContractEndDateTo.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMContractEndDateTo.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMContractEndDateTo.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMContractEndDateTo.ID = Nothing
        Me.dfHRMContractEndDateTo.Location = New System.Drawing.Point(147, 64)
        Me.dfHRMContractEndDateTo.Mandatory = False
        Me.dfHRMContractEndDateTo.MandatoryMessage = Nothing
        Me.dfHRMContractEndDateTo.MandatoryProvider = Nothing
        Me.dfHRMContractEndDateTo.Name = "dfHRMContractEndDateTo"
        Me.dfHRMContractEndDateTo.OriginalMandatoryState = False
        Me.dfHRMContractEndDateTo.ReadOnly = False
        Me.dfHRMContractEndDateTo.ShowCaption = False
        Me.dfHRMContractEndDateTo.Size = New System.Drawing.Size(235, 26)
        Me.dfHRMContractEndDateTo.TabIndex = 47
        Me.dfHRMContractEndDateTo.UseAlternateMandatoryProvider = False
        Me.dfHRMContractEndDateTo.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMContractEndDateTo.Value = Nothing
        '
        'lblHRMInactiveDate
        '
        Me.lblHRMInactiveDate.AutoSize = True
        Me.lblHRMInactiveDate.Location = New System.Drawing.Point(10, 48)
        Me.lblHRMInactiveDate.Name = "lblHRMInactiveDate"
        Me.lblHRMInactiveDate.Size = New System.Drawing.Size(45, 13)
        Me.lblHRMInactiveDate.TabIndex = 32
        Me.lblHRMInactiveDate.Text = "Inactive"
        '
        'dfHRMInactiveDateFrom
        '
        Me.dfHRMInactiveDateFrom.AccessibleDescription = ""
        Me.dfHRMInactiveDateFrom.AlternateMandatoryProvider = Nothing
        Me.dfHRMInactiveDateFrom.AlwaysShowMandatoryIcon = False
        Me.dfHRMInactiveDateFrom.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMInactiveDateFrom.Caption = ""
        Me.dfHRMInactiveDateFrom.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMInactiveDateFrom.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMInactiveDateFrom.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMInactiveDateFrom.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMInactiveDateFrom.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMInactiveDateFrom.ID = Nothing
        Me.dfHRMInactiveDateFrom.Location = New System.Drawing.Point(3, 41)
        Me.dfHRMInactiveDateFrom.Mandatory = False
        Me.dfHRMInactiveDateFrom.MandatoryMessage = Nothing
        Me.dfHRMInactiveDateFrom.MandatoryProvider = Nothing
        Me.dfHRMInactiveDateFrom.Name = "dfHRMInactiveDateFrom"
        Me.dfHRMInactiveDateFrom.OriginalMandatoryState = False
        Me.dfHRMInactiveDateFrom.ReadOnly = False
        Me.dfHRMInactiveDateFrom.ShowCaption = True
        Me.dfHRMInactiveDateFrom.Size = New System.Drawing.Size(235, 26)
        Me.dfHRMInactiveDateFrom.TabIndex = 43
        Me.dfHRMInactiveDateFrom.UseAlternateMandatoryProvider = False
        Me.dfHRMInactiveDateFrom.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMInactiveDateFrom.Value = Nothing
        '
        'dfHRMInactiveDateTo
        '
        Me.dfHRMInactiveDateTo.AlternateMandatoryProvider = Nothing
        Me.dfHRMInactiveDateTo.AlwaysShowMandatoryIcon = False
        Me.dfHRMInactiveDateTo.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMInactiveDateTo.Caption = "Label"
        Me.dfHRMInactiveDateTo.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMInactiveDateTo.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMInactiveDateTo.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMInactiveDateTo.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMInactiveDateTo.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMInactiveDateTo.ID = Nothing
        Me.dfHRMInactiveDateTo.Location = New System.Drawing.Point(147, 41)
        Me.dfHRMInactiveDateTo.Mandatory = False
        Me.dfHRMInactiveDateTo.MandatoryMessage = Nothing
        Me.dfHRMInactiveDateTo.MandatoryProvider = Nothing
        Me.dfHRMInactiveDateTo.Name = "dfHRMInactiveDateTo"
        Me.dfHRMInactiveDateTo.OriginalMandatoryState = False
        Me.dfHRMInactiveDateTo.ReadOnly = False
        Me.dfHRMInactiveDateTo.ShowCaption = False
        Me.dfHRMInactiveDateTo.Size = New System.Drawing.Size(235, 26)
        Me.dfHRMInactiveDateTo.TabIndex = 44
        Me.dfHRMInactiveDateTo.UseAlternateMandatoryProvider = False
        Me.dfHRMInactiveDateTo.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMInactiveDateTo.Value = Nothing
        '
        'lblHRMEmpStartDate
        '
        Me.lblHRMEmpStartDate.AutoSize = True
        Me.lblHRMEmpStartDate.Location = New System.Drawing.Point(10, 25)
        Me.lblHRMEmpStartDate.Name = "lblHRMEmpStartDate"
        Me.lblHRMEmpStartDate.Size = New System.Drawing.Size(53, 13)
        Me.lblHRMEmpStartDate.TabIndex = 29
        Me.lblHRMEmpStartDate.Text = "Start date"
        '
        'dfHRMEmpStartDateFrom
        '
        Me.dfHRMEmpStartDateFrom.AlternateMandatoryProvider = Nothing
        Me.dfHRMEmpStartDateFrom.AlwaysShowMandatoryIcon = False
        Me.dfHRMEmpStartDateFrom.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMEmpStartDateFrom.Caption = ""
        Me.dfHRMEmpStartDateFrom.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMEmpStartDateFrom.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMEmpStartDateFrom.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMEmpStartDateFrom.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMEmpStartDateFrom.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMEmpStartDateFrom.ID = Nothing
        Me.dfHRMEmpStartDateFrom.Location = New System.Drawing.Point(3, 18)
        Me.dfHRMEmpStartDateFrom.Mandatory = False
        Me.dfHRMEmpStartDateFrom.MandatoryMessage = Nothing
        Me.dfHRMEmpStartDateFrom.MandatoryProvider = Nothing
        Me.dfHRMEmpStartDateFrom.Name = "dfHRMEmpStartDateFrom"
        Me.dfHRMEmpStartDateFrom.OriginalMandatoryState = False
        Me.dfHRMEmpStartDateFrom.ReadOnly = False
        Me.dfHRMEmpStartDateFrom.ShowCaption = True
        Me.dfHRMEmpStartDateFrom.Size = New System.Drawing.Size(235, 26)
        Me.dfHRMEmpStartDateFrom.TabIndex = 40
        Me.dfHRMEmpStartDateFrom.UseAlternateMandatoryProvider = False
        Me.dfHRMEmpStartDateFrom.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMEmpStartDateFrom.Value = Nothing
        '
        'dfHRMEmpStartDateTo
        '
        Me.dfHRMEmpStartDateTo.AlternateMandatoryProvider = Nothing
        Me.dfHRMEmpStartDateTo.AlwaysShowMandatoryIcon = False
        Me.dfHRMEmpStartDateTo.BackColor = System.Drawing.SystemColors.Control
        Me.dfHRMEmpStartDateTo.Caption = "Label"
        Me.dfHRMEmpStartDateTo.CaptionAlign = System.Drawing.ContentAlignment.TopLeft
        Me.dfHRMEmpStartDateTo.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dfHRMEmpStartDateTo.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dfHRMEmpStartDateTo.DataPropertyAndFieldList = CType(resources.GetObject("dfHRMEmpStartDateTo.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfHRMEmpStartDateTo.ID = Nothing
        Me.dfHRMEmpStartDateTo.Location = New System.Drawing.Point(147, 18)
        Me.dfHRMEmpStartDateTo.Mandatory = False
        Me.dfHRMEmpStartDateTo.MandatoryMessage = Nothing
        Me.dfHRMEmpStartDateTo.MandatoryProvider = Nothing
        Me.dfHRMEmpStartDateTo.Name = "dfHRMEmpStartDateTo"
        Me.dfHRMEmpStartDateTo.OriginalMandatoryState = False
        Me.dfHRMEmpStartDateTo.ReadOnly = False
        Me.dfHRMEmpStartDateTo.ShowCaption = False
        Me.dfHRMEmpStartDateTo.Size = New System.Drawing.Size(240, 26)
        Me.dfHRMEmpStartDateTo.TabIndex = 41
        Me.dfHRMEmpStartDateTo.UseAlternateMandatoryProvider = False
        Me.dfHRMEmpStartDateTo.UserDateFormat = "dd-MM-yyyy"
        Me.dfHRMEmpStartDateTo.Value = Nothing
        '
        'gbHRMPersonal
        '
        Me.gbHRMPersonal.Controls.Add(Me.txtHRMSocialNum)
        Me.gbHRMPersonal.Controls.Add(Me.lblHRMSocialNum)
        Me.gbHRMPersonal.Controls.Add(Me.txtHRMSkills)
        Me.gbHRMPersonal.Controls.Add(Me.lblHRMSkills)
        Me.gbHRMPersonal.Controls.Add(Me.txtHRMPostcode)
        Me.gbHRMPersonal.Controls.Add(Me.lblHRMPostcode)
        Me.gbHRMPersonal.Controls.Add(Me.txtHRMCity)
        Me.gbHRMPersonal.Controls.Add(Me.lblHRMCity)
        Me.gbHRMPersonal.Controls.Add(Me.lblHRMStateName)
        Me.gbHRMPersonal.Controls.Add(Me.bfHRMStateName)
        Me.gbHRMPersonal.Controls.Add(Me.lblHRMCountryName)
        Me.gbHRMPersonal.Controls.Add(Me.bfHRMCountryName)
        Me.gbHRMPersonal.Location = New System.Drawing.Point(7, 280)
        Me.gbHRMPersonal.Name = "gbHRMPersonal"
        Me.gbHRMPersonal.Size = New System.Drawing.Size(798, 95)
        Me.gbHRMPersonal.TabIndex = 6
        Me.gbHRMPersonal.TabStop = False
        Me.gbHRMPersonal.Text = "Personal"
        '
        'txtHRMSocialNum
        '
        Me.txtHRMSocialNum.Location = New System.Drawing.Point(520, 67)
        Me.txtHRMSocialNum.Name = "txtHRMSocialNum"
        Me.txtHRMSocialNum.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMSocialNum.TabIndex = 39
        '
        'lblHRMSocialNum
        '
        Me.lblHRMSocialNum.AutoSize = True
        Me.lblHRMSocialNum.Location = New System.Drawing.Point(403, 70)
        Me.lblHRMSocialNum.Name = "lblHRMSocialNum"
        Me.lblHRMSocialNum.Size = New System.Drawing.Size(113, 13)
        Me.lblHRMSocialNum.TabIndex = 47
        Me.lblHRMSocialNum.Text = "Social security number"
        '
        'txtHRMSkills
        '
        Me.txtHRMSkills.Location = New System.Drawing.Point(520, 44)
        Me.txtHRMSkills.Name = "txtHRMSkills"
        Me.txtHRMSkills.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMSkills.TabIndex = 37
        '
        'lblHRMSkills
        '
        Me.lblHRMSkills.AutoSize = True
        Me.lblHRMSkills.Location = New System.Drawing.Point(403, 47)
        Me.lblHRMSkills.Name = "lblHRMSkills"
        Me.lblHRMSkills.Size = New System.Drawing.Size(31, 13)
        Me.lblHRMSkills.TabIndex = 45
        Me.lblHRMSkills.Text = "Skills"
        '
        'txtHRMPostcode
        '
        Me.txtHRMPostcode.Location = New System.Drawing.Point(520, 20)
        Me.txtHRMPostcode.Name = "txtHRMPostcode"
        Me.txtHRMPostcode.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMPostcode.TabIndex = 35
        '
        'lblHRMPostcode
        '
        Me.lblHRMPostcode.AutoSize = True
        Me.lblHRMPostcode.Location = New System.Drawing.Point(403, 25)
        Me.lblHRMPostcode.Name = "lblHRMPostcode"
        Me.lblHRMPostcode.Size = New System.Drawing.Size(52, 13)
        Me.lblHRMPostcode.TabIndex = 43
        Me.lblHRMPostcode.Text = "Postcode"
        '
        'txtHRMCity
        '
        Me.txtHRMCity.Location = New System.Drawing.Point(118, 67)
        Me.txtHRMCity.Name = "txtHRMCity"
        Me.txtHRMCity.Size = New System.Drawing.Size(264, 20)
        Me.txtHRMCity.TabIndex = 38
        '
        'lblHRMCity
        '
        Me.lblHRMCity.AutoSize = True
        Me.lblHRMCity.Location = New System.Drawing.Point(10, 70)
        Me.lblHRMCity.Name = "lblHRMCity"
        Me.lblHRMCity.Size = New System.Drawing.Size(24, 13)
        Me.lblHRMCity.TabIndex = 24
        Me.lblHRMCity.Text = "City"
        '
        'lblHRMStateName
        '
        Me.lblHRMStateName.AutoSize = True
        Me.lblHRMStateName.Location = New System.Drawing.Point(10, 47)
        Me.lblHRMStateName.Name = "lblHRMStateName"
        Me.lblHRMStateName.Size = New System.Drawing.Size(32, 13)
        Me.lblHRMStateName.TabIndex = 23
        Me.lblHRMStateName.Text = "State"
        '
        'bfHRMStateName
        '
        Me.bfHRMStateName.AlternateMandatoryProvider = Nothing
        Me.bfHRMStateName.AlwaysShowMandatoryIcon = False
        Me.bfHRMStateName.AutoSize = True
        Me.bfHRMStateName.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMStateName.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfHRMStateName.BrowseUrl = Nothing
        Me.bfHRMStateName.Caption = ""
        Me.bfHRMStateName.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMStateName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMStateName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMStateName.Code = Nothing
        Me.bfHRMStateName.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMStateName.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMStateName.Description = ""
        Me.bfHRMStateName.DescriptionBoxWidth = 2531
        Me.bfHRMStateName.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMStateName.ExtraCode = Nothing
        Me.bfHRMStateName.ID = Nothing
        Me.bfHRMStateName.Location = New System.Drawing.Point(102, 41)
        Me.bfHRMStateName.Mandatory = False
        Me.bfHRMStateName.MandatoryMessage = Nothing
        Me.bfHRMStateName.MandatoryProvider = Nothing
        Me.bfHRMStateName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMStateName.Name = "bfHRMStateName"
        Me.bfHRMStateName.OriginalMandatoryState = False
        Me.bfHRMStateName.ParamBrowser = CType(resources.GetObject("bfHRMStateName.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMStateName.ParamControlIdBrowser = CType(resources.GetObject("bfHRMStateName.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMStateName.ParamControlIdKey = Nothing
        Me.bfHRMStateName.ParamExtra = Nothing
        Me.bfHRMStateName.ReadOnly = False
        Me.bfHRMStateName.ShowCaption = False
        Me.bfHRMStateName.Size = New System.Drawing.Size(2788, 26)
        Me.bfHRMStateName.TabIndex = 36
        Me.bfHRMStateName.TextBoxWidth = 102
        Me.bfHRMStateName.UseAlternateMandatoryProvider = False
        Me.bfHRMStateName.UseParamExtra = False
        '
        'lblHRMCountryName
        '
        Me.lblHRMCountryName.AutoSize = True
        Me.lblHRMCountryName.Location = New System.Drawing.Point(10, 25)
        Me.lblHRMCountryName.Name = "lblHRMCountryName"
        Me.lblHRMCountryName.Size = New System.Drawing.Size(43, 13)
        Me.lblHRMCountryName.TabIndex = 21
        Me.lblHRMCountryName.Text = "Country"
        '
        'bfHRMCountryName
        '
        Me.bfHRMCountryName.AlternateMandatoryProvider = Nothing
        Me.bfHRMCountryName.AlwaysShowMandatoryIcon = False
        Me.bfHRMCountryName.AutoSize = True
        Me.bfHRMCountryName.BackColor = System.Drawing.SystemColors.Control
        Me.bfHRMCountryName.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfHRMCountryName.BrowseUrl = Nothing
        Me.bfHRMCountryName.Caption = ""
        Me.bfHRMCountryName.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfHRMCountryName.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfHRMCountryName.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfHRMCountryName.Code = Nothing
        Me.bfHRMCountryName.DataPropertyAndFieldList = CType(resources.GetObject("bfHRMCountryName.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfHRMCountryName.Description = ""
        Me.bfHRMCountryName.DescriptionBoxWidth = 2531
        Me.bfHRMCountryName.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfHRMCountryName.ExtraCode = Nothing
        Me.bfHRMCountryName.ID = Nothing
        Me.bfHRMCountryName.Location = New System.Drawing.Point(102, 18)
        Me.bfHRMCountryName.Mandatory = False
        Me.bfHRMCountryName.MandatoryMessage = Nothing
        Me.bfHRMCountryName.MandatoryProvider = Nothing
        Me.bfHRMCountryName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfHRMCountryName.Name = "bfHRMCountryName"
        Me.bfHRMCountryName.OriginalMandatoryState = False
        Me.bfHRMCountryName.ParamBrowser = CType(resources.GetObject("bfHRMCountryName.ParamBrowser"), System.Collections.ArrayList)
        Me.bfHRMCountryName.ParamControlIdBrowser = CType(resources.GetObject("bfHRMCountryName.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfHRMCountryName.ParamControlIdKey = Nothing
        Me.bfHRMCountryName.ParamExtra = Nothing
        Me.bfHRMCountryName.ReadOnly = False
        Me.bfHRMCountryName.ShowCaption = False
        Me.bfHRMCountryName.Size = New System.Drawing.Size(2788, 26)
        Me.bfHRMCountryName.TabIndex = 34
        Me.bfHRMCountryName.TextBoxWidth = 102
        Me.bfHRMCountryName.UseAlternateMandatoryProvider = False
        Me.bfHRMCountryName.UseParamExtra = False
        '
        'gbHRMOffice
        '
        Me.gbHRMOffice.Controls.Add(Me.txtHRMPhone)
        Me.gbHRMOffice.Controls.Add(Me.lblHRMPhone)
        Me.gbHRMOffice.Controls.Add(Me.txtHRMRoom)
        Me.gbHRMOffice.Controls.Add(Me.lblHRMRoom)
        Me.gbHRMOffice.Controls.Add(Me.lblHRMPLocation)
        Me.gbHRMOffice.Controls.Add(Me.cmbHRMPhysicalLocation)
        Me.gbHRMOffice.Controls.Add(Me.lblHRMCLocation)
        Me.gbHRMOffice.Controls.Add(Me.cmbHRMContractLocation)
        Me.gbHRMOffice.Location = New System.Drawing.Point(7, 205)
        Me.gbHRMOffice.Name = "gbHRMOffice"
        Me.gbHRMOffice.Size = New System.Drawing.Size(798, 69)
        Me.gbHRMOffice.TabIndex = 5
        Me.gbHRMOffice.TabStop = False
        Me.gbHRMOffice.Text = "Office"
        '
        'txtHRMPhone
        '
        Me.txtHRMPhone.Location = New System.Drawing.Point(520, 42)
        Me.txtHRMPhone.Name = "txtHRMPhone"
        Me.txtHRMPhone.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMPhone.TabIndex = 33
        '
        'lblHRMPhone
        '
        Me.lblHRMPhone.AutoSize = True
        Me.lblHRMPhone.Location = New System.Drawing.Point(403, 45)
        Me.lblHRMPhone.Name = "lblHRMPhone"
        Me.lblHRMPhone.Size = New System.Drawing.Size(111, 13)
        Me.lblHRMPhone.TabIndex = 45
        Me.lblHRMPhone.Text = "Phone/Fax/Extension"
        '
        'txtHRMRoom
        '
        Me.txtHRMRoom.Location = New System.Drawing.Point(520, 16)
        Me.txtHRMRoom.Name = "txtHRMRoom"
        Me.txtHRMRoom.Size = New System.Drawing.Size(268, 20)
        Me.txtHRMRoom.TabIndex = 31
        '
        'lblHRMRoom
        '
        Me.lblHRMRoom.AutoSize = True
        Me.lblHRMRoom.Location = New System.Drawing.Point(403, 19)
        Me.lblHRMRoom.Name = "lblHRMRoom"
        Me.lblHRMRoom.Size = New System.Drawing.Size(35, 13)
        Me.lblHRMRoom.TabIndex = 43
        Me.lblHRMRoom.Text = "Room"
        '
        'lblHRMPLocation
        '
        Me.lblHRMPLocation.AutoSize = True
        Me.lblHRMPLocation.Location = New System.Drawing.Point(10, 19)
        Me.lblHRMPLocation.Name = "lblHRMPLocation"
        Me.lblHRMPLocation.Size = New System.Drawing.Size(86, 13)
        Me.lblHRMPLocation.TabIndex = 25
        Me.lblHRMPLocation.Text = "Physical location"
        '
        'cmbHRMPhysicalLocation
        '
        Me.cmbHRMPhysicalLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMPhysicalLocation.FormattingEnabled = True
        Me.cmbHRMPhysicalLocation.Location = New System.Drawing.Point(118, 16)
        Me.cmbHRMPhysicalLocation.Name = "cmbHRMPhysicalLocation"
        Me.cmbHRMPhysicalLocation.Size = New System.Drawing.Size(264, 21)
        Me.cmbHRMPhysicalLocation.TabIndex = 30
        '
        'lblHRMCLocation
        '
        Me.lblHRMCLocation.AutoSize = True
        Me.lblHRMCLocation.Location = New System.Drawing.Point(10, 45)
        Me.lblHRMCLocation.Name = "lblHRMCLocation"
        Me.lblHRMCLocation.Size = New System.Drawing.Size(102, 13)
        Me.lblHRMCLocation.TabIndex = 10
        Me.lblHRMCLocation.Text = "Contracture location"
        '
        'cmbHRMContractLocation
        '
        Me.cmbHRMContractLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHRMContractLocation.FormattingEnabled = True
        Me.cmbHRMContractLocation.Location = New System.Drawing.Point(118, 42)
        Me.cmbHRMContractLocation.Name = "cmbHRMContractLocation"
        Me.cmbHRMContractLocation.Size = New System.Drawing.Size(264, 21)
        Me.cmbHRMContractLocation.TabIndex = 32
        '
        'gbHRMStatus
        '
        Me.gbHRMStatus.Controls.Add(Me.chkHRMStatus_T)
        Me.gbHRMStatus.Controls.Add(Me.chkHRMStatus_R)
        Me.gbHRMStatus.Controls.Add(Me.chkHRMStatus_F)
        Me.gbHRMStatus.Controls.Add(Me.chkHRMStatus_I)
        Me.gbHRMStatus.Controls.Add(Me.chkHRMStatus_H)
        Me.gbHRMStatus.Controls.Add(Me.chkHRMStatus_A)
        Me.gbHRMStatus.Location = New System.Drawing.Point(12, 95)
        Me.gbHRMStatus.Name = "gbHRMStatus"
        Me.gbHRMStatus.Size = New System.Drawing.Size(798, 44)
        Me.gbHRMStatus.TabIndex = 2
        Me.gbHRMStatus.TabStop = False
        Me.gbHRMStatus.Text = "Status"
        '
        'chkHRMStatus_T
        '
        Me.chkHRMStatus_T.AutoSize = True
        Me.chkHRMStatus_T.Location = New System.Drawing.Point(662, 19)
        Me.chkHRMStatus_T.Name = "chkHRMStatus_T"
        Me.chkHRMStatus_T.Size = New System.Drawing.Size(56, 17)
        Me.chkHRMStatus_T.TabIndex = 13
        Me.chkHRMStatus_T.Text = "Future"
        Me.chkHRMStatus_T.UseVisualStyleBackColor = True
        '
        'chkHRMStatus_R
        '
        Me.chkHRMStatus_R.AutoSize = True
        Me.chkHRMStatus_R.Location = New System.Drawing.Point(532, 19)
        Me.chkHRMStatus_R.Name = "chkHRMStatus_R"
        Me.chkHRMStatus_R.Size = New System.Drawing.Size(69, 17)
        Me.chkHRMStatus_R.TabIndex = 12
        Me.chkHRMStatus_R.Text = "Rejected"
        Me.chkHRMStatus_R.UseVisualStyleBackColor = True
        '
        'chkHRMStatus_F
        '
        Me.chkHRMStatus_F.AutoSize = True
        Me.chkHRMStatus_F.Location = New System.Drawing.Point(402, 19)
        Me.chkHRMStatus_F.Name = "chkHRMStatus_F"
        Me.chkHRMStatus_F.Size = New System.Drawing.Size(61, 17)
        Me.chkHRMStatus_F.TabIndex = 11
        Me.chkHRMStatus_F.Text = "Fulfilled"
        Me.chkHRMStatus_F.UseVisualStyleBackColor = True
        '
        'chkHRMStatus_I
        '
        Me.chkHRMStatus_I.AutoSize = True
        Me.chkHRMStatus_I.Location = New System.Drawing.Point(272, 19)
        Me.chkHRMStatus_I.Name = "chkHRMStatus_I"
        Me.chkHRMStatus_I.Size = New System.Drawing.Size(64, 17)
        Me.chkHRMStatus_I.TabIndex = 10
        Me.chkHRMStatus_I.Text = "Inactive"
        Me.chkHRMStatus_I.UseVisualStyleBackColor = True
        '
        'chkHRMStatus_H
        '
        Me.chkHRMStatus_H.AutoSize = True
        Me.chkHRMStatus_H.Location = New System.Drawing.Point(142, 19)
        Me.chkHRMStatus_H.Name = "chkHRMStatus_H"
        Me.chkHRMStatus_H.Size = New System.Drawing.Size(51, 17)
        Me.chkHRMStatus_H.TabIndex = 9
        Me.chkHRMStatus_H.Text = "Hired"
        Me.chkHRMStatus_H.UseVisualStyleBackColor = True
        '
        'chkHRMStatus_A
        '
        Me.chkHRMStatus_A.AutoSize = True
        Me.chkHRMStatus_A.Location = New System.Drawing.Point(12, 19)
        Me.chkHRMStatus_A.Name = "chkHRMStatus_A"
        Me.chkHRMStatus_A.Size = New System.Drawing.Size(56, 17)
        Me.chkHRMStatus_A.TabIndex = 8
        Me.chkHRMStatus_A.Text = "Active"
        Me.chkHRMStatus_A.UseVisualStyleBackColor = True
        '
        'gbHRMType
        '
        Me.gbHRMType.Controls.Add(Me.chkHRMType_V)
        Me.gbHRMType.Controls.Add(Me.chkHRMType_A)
        Me.gbHRMType.Controls.Add(Me.chkHRMType_T)
        Me.gbHRMType.Controls.Add(Me.chkHRMType_S)
        Me.gbHRMType.Controls.Add(Me.chkHRMType_C)
        Me.gbHRMType.Controls.Add(Me.chkHRMType_E)
        Me.gbHRMType.Location = New System.Drawing.Point(12, 45)
        Me.gbHRMType.Name = "gbHRMType"
        Me.gbHRMType.Size = New System.Drawing.Size(798, 44)
        Me.gbHRMType.TabIndex = 1
        Me.gbHRMType.TabStop = False
        Me.gbHRMType.Text = "Type"
        '
        'chkHRMType_V
        '
        Me.chkHRMType_V.AutoSize = True
        Me.chkHRMType_V.Location = New System.Drawing.Point(662, 19)
        Me.chkHRMType_V.Name = "chkHRMType_V"
        Me.chkHRMType_V.Size = New System.Drawing.Size(68, 17)
        Me.chkHRMType_V.TabIndex = 7
        Me.chkHRMType_V.Text = "Vacancy"
        Me.chkHRMType_V.UseVisualStyleBackColor = True
        '
        'chkHRMType_A
        '
        Me.chkHRMType_A.AutoSize = True
        Me.chkHRMType_A.Location = New System.Drawing.Point(532, 19)
        Me.chkHRMType_A.Name = "chkHRMType_A"
        Me.chkHRMType_A.Size = New System.Drawing.Size(70, 17)
        Me.chkHRMType_A.TabIndex = 6
        Me.chkHRMType_A.Text = "Applicant"
        Me.chkHRMType_A.UseVisualStyleBackColor = True
        '
        'chkHRMType_T
        '
        Me.chkHRMType_T.AutoSize = True
        Me.chkHRMType_T.Location = New System.Drawing.Point(402, 19)
        Me.chkHRMType_T.Name = "chkHRMType_T"
        Me.chkHRMType_T.Size = New System.Drawing.Size(76, 17)
        Me.chkHRMType_T.TabIndex = 5
        Me.chkHRMType_T.Text = "Temporary"
        Me.chkHRMType_T.UseVisualStyleBackColor = True
        '
        'chkHRMType_S
        '
        Me.chkHRMType_S.AutoSize = True
        Me.chkHRMType_S.Location = New System.Drawing.Point(272, 19)
        Me.chkHRMType_S.Name = "chkHRMType_S"
        Me.chkHRMType_S.Size = New System.Drawing.Size(61, 17)
        Me.chkHRMType_S.TabIndex = 4
        Me.chkHRMType_S.Text = "student"
        Me.chkHRMType_S.UseVisualStyleBackColor = True
        '
        'chkHRMType_C
        '
        Me.chkHRMType_C.AutoSize = True
        Me.chkHRMType_C.Location = New System.Drawing.Point(142, 19)
        Me.chkHRMType_C.Name = "chkHRMType_C"
        Me.chkHRMType_C.Size = New System.Drawing.Size(75, 17)
        Me.chkHRMType_C.TabIndex = 3
        Me.chkHRMType_C.Text = "Contractor"
        Me.chkHRMType_C.UseVisualStyleBackColor = True
        '
        'chkHRMType_E
        '
        Me.chkHRMType_E.AutoSize = True
        Me.chkHRMType_E.Location = New System.Drawing.Point(12, 19)
        Me.chkHRMType_E.Name = "chkHRMType_E"
        Me.chkHRMType_E.Size = New System.Drawing.Size(72, 17)
        Me.chkHRMType_E.TabIndex = 2
        Me.chkHRMType_E.Text = "Employee"
        Me.chkHRMType_E.UseVisualStyleBackColor = True
        '
        'tpTemplate
        '
        Me.tpTemplate.BackColor = System.Drawing.SystemColors.Control
        Me.tpTemplate.Controls.Add(Me.pnlTemplate)
        Me.tpTemplate.Location = New System.Drawing.Point(4, 22)
        Me.tpTemplate.Name = "tpTemplate"
        Me.tpTemplate.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTemplate.Size = New System.Drawing.Size(849, 582)
        Me.tpTemplate.TabIndex = 2
        Me.tpTemplate.Text = "Templates"
        '
        'pnlTemplate
        '
        Me.pnlTemplate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTemplate.Controls.Add(Me.gbTemplate)
        Me.pnlTemplate.Location = New System.Drawing.Point(7, 7)
        Me.pnlTemplate.Name = "pnlTemplate"
        Me.pnlTemplate.Size = New System.Drawing.Size(622, 71)
        Me.pnlTemplate.TabIndex = 0
        '
        'gbTemplate
        '
        Me.gbTemplate.Controls.Add(Me.bfTemplate)
        Me.gbTemplate.Location = New System.Drawing.Point(3, 3)
        Me.gbTemplate.Name = "gbTemplate"
        Me.gbTemplate.Size = New System.Drawing.Size(612, 59)
        Me.gbTemplate.TabIndex = 0
        Me.gbTemplate.TabStop = False
        '
        'bfTemplate
        '
        Me.bfTemplate.AlternateMandatoryProvider = Nothing
        Me.bfTemplate.AlwaysShowMandatoryIcon = False
        Me.bfTemplate.AutoSize = True
        Me.bfTemplate.BackColor = System.Drawing.SystemColors.Control
        Me.bfTemplate.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.DescriptionButton
        Me.bfTemplate.BrowseUrl = Nothing
        Me.bfTemplate.Caption = "Template"
        Me.bfTemplate.CaptionAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bfTemplate.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.bfTemplate.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.bfTemplate.Code = Nothing
        Me.bfTemplate.DataPropertyAndFieldList = CType(resources.GetObject("bfTemplate.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfTemplate.Description = ""
        Me.bfTemplate.DescriptionBoxWidth = 1036
        Me.bfTemplate.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.bfTemplate.ExtraCode = Nothing
        Me.bfTemplate.ID = Nothing
        Me.bfTemplate.Location = New System.Drawing.Point(6, 19)
        Me.bfTemplate.Mandatory = False
        Me.bfTemplate.MandatoryMessage = Nothing
        Me.bfTemplate.MandatoryProvider = Nothing
        Me.bfTemplate.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfTemplate.Name = "bfTemplate"
        Me.bfTemplate.OriginalMandatoryState = False
        Me.bfTemplate.ParamBrowser = CType(resources.GetObject("bfTemplate.ParamBrowser"), System.Collections.ArrayList)
        Me.bfTemplate.ParamControlIdBrowser = CType(resources.GetObject("bfTemplate.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfTemplate.ParamControlIdKey = Nothing
        Me.bfTemplate.ParamExtra = Nothing
        Me.bfTemplate.ReadOnly = False
        Me.bfTemplate.ShowCaption = True
        Me.bfTemplate.Size = New System.Drawing.Size(1293, 26)
        Me.bfTemplate.TabIndex = 0
        Me.bfTemplate.TextBoxWidth = 102
        Me.bfTemplate.UseAlternateMandatoryProvider = False
        Me.bfTemplate.UseParamExtra = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.SsStatus)
        Me.pnlBottom.Controls.Add(Me.lblStatus)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnDownload)
        Me.pnlBottom.Controls.Add(Me.btnColumns)
        Me.pnlBottom.Location = New System.Drawing.Point(6, 622)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(853, 57)
        Me.pnlBottom.TabIndex = 9
        '
        'SsStatus
        '
        Me.SsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SslStatus})
        Me.SsStatus.Location = New System.Drawing.Point(0, 35)
        Me.SsStatus.Name = "SsStatus"
        Me.SsStatus.Size = New System.Drawing.Size(853, 22)
        Me.SsStatus.SizingGrip = False
        Me.SsStatus.TabIndex = 16
        Me.SsStatus.Text = "StatusStrip1"
        '
        'SslStatus
        '
        Me.SslStatus.Name = "SslStatus"
        Me.SslStatus.Size = New System.Drawing.Size(0, 17)
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Enabled = False
        Me.lblStatus.Location = New System.Drawing.Point(12, 36)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 15
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(507, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(126, 23)
        Me.btnCancel.TabIndex = 67
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(381, 4)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(120, 23)
        Me.btnDownload.TabIndex = 66
        Me.btnDownload.Text = "Download"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'btnColumns
        '
        Me.btnColumns.Location = New System.Drawing.Point(6, 4)
        Me.btnColumns.Name = "btnColumns"
        Me.btnColumns.Size = New System.Drawing.Size(125, 23)
        Me.btnColumns.TabIndex = 65
        Me.btnColumns.Text = "Columns..."
        Me.btnColumns.UseVisualStyleBackColor = True
        Me.btnColumns.Visible = False
        '
        'MailMergeSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 681)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.tcMerge)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MailMergeSearchForm"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MailMergeSearchForm"
        Me.tcMerge.ResumeLayout(False)
        Me.tpCRM.ResumeLayout(False)
        Me.pnlTabCRM.ResumeLayout(False)
        Me.PnlCRM.ResumeLayout(False)
        Me.PnlCRM.PerformLayout()
        Me.gbContact.ResumeLayout(False)
        Me.gbContact.PerformLayout()
        Me.gbStatus.ResumeLayout(False)
        Me.gbStatus.PerformLayout()
        Me.gbType.ResumeLayout(False)
        Me.gbType.PerformLayout()
        Me.gbAccount.ResumeLayout(False)
        Me.gbAccount.PerformLayout()
        Me.gbMarketing.ResumeLayout(False)
        Me.gbMarketing.PerformLayout()
        Me.gbAddress.ResumeLayout(False)
        Me.gbAddress.PerformLayout()
        Me.tpHRM.ResumeLayout(False)
        Me.pnlTabHRM.ResumeLayout(False)
        Me.pnlTabHRM.PerformLayout()
        Me.pnlHRM.ResumeLayout(False)
        Me.gbHRMGeneral.ResumeLayout(False)
        Me.gbHRMGeneral.PerformLayout()
        Me.gbHRMOrganization.ResumeLayout(False)
        Me.gbHRMOrganization.PerformLayout()
        Me.gbHRMEmployment.ResumeLayout(False)
        Me.gbHRMEmployment.PerformLayout()
        Me.gbHRMPersonal.ResumeLayout(False)
        Me.gbHRMPersonal.PerformLayout()
        Me.gbHRMOffice.ResumeLayout(False)
        Me.gbHRMOffice.PerformLayout()
        Me.gbHRMStatus.ResumeLayout(False)
        Me.gbHRMStatus.PerformLayout()
        Me.gbHRMType.ResumeLayout(False)
        Me.gbHRMType.PerformLayout()
        Me.tpTemplate.ResumeLayout(False)
        Me.pnlTemplate.ResumeLayout(False)
        Me.gbTemplate.ResumeLayout(False)
        Me.gbTemplate.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.SsStatus.ResumeLayout(False)
        Me.SsStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
