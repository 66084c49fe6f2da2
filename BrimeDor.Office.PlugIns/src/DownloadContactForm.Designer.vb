<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadContactForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DownloadContactForm))
        Me.GrpDownloadOption = New System.Windows.Forms.GroupBox()
        Me.optContacts = New System.Windows.Forms.RadioButton()
        Me.optResources = New System.Windows.Forms.RadioButton()
        Me.optMyContacts = New System.Windows.Forms.RadioButton()
        Me.optMyResources = New System.Windows.Forms.RadioButton()
        Me.GrpFilter = New System.Windows.Forms.GroupBox()
        Me.lblDivisionGroup4 = New System.Windows.Forms.Label()
        Me.lblDivisionGroup3 = New System.Windows.Forms.Label()
        Me.lblDivisionGroup2 = New System.Windows.Forms.Label()
        Me.lblDivisionGroup1 = New System.Windows.Forms.Label()
        Me.brwResource = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.brwAccount = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.brwManager = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.cmbJobTitle = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.cmbCostCenter = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.cmbDivision = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.cmbDivisionGroup4 = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.cmbDivisionGroup3 = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.cmbDivisionGroup2 = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.cmbDivisionGroup1 = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.GrpProgress = New System.Windows.Forms.GroupBox()
        Me.lblAnimation = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GrpDownloadOption.SuspendLayout()
        Me.GrpFilter.SuspendLayout()
        Me.GrpProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpDownloadOption
        '
        Me.GrpDownloadOption.Controls.Add(Me.optContacts)
        Me.GrpDownloadOption.Controls.Add(Me.optResources)
        Me.GrpDownloadOption.Controls.Add(Me.optMyContacts)
        Me.GrpDownloadOption.Controls.Add(Me.optMyResources)
        Me.GrpDownloadOption.Location = New System.Drawing.Point(12, 12)
        Me.GrpDownloadOption.Name = "GrpDownloadOption"
        Me.GrpDownloadOption.Size = New System.Drawing.Size(624, 48)
        Me.GrpDownloadOption.TabIndex = 1
        Me.GrpDownloadOption.TabStop = False
        Me.GrpDownloadOption.Text = "Select download option"
        '
        'optContacts
        '
        Me.optContacts.AutoSize = True
        Me.optContacts.Location = New System.Drawing.Point(312, 20)
        Me.optContacts.Name = "optContacts"
        Me.optContacts.Size = New System.Drawing.Size(67, 17)
        Me.optContacts.TabIndex = 3
        Me.optContacts.TabStop = True
        Me.optContacts.Text = "Contacts"
        Me.optContacts.UseVisualStyleBackColor = True
        '
        'optResources
        '
        Me.optResources.AutoSize = True
        Me.optResources.Location = New System.Drawing.Point(215, 19)
        Me.optResources.Name = "optResources"
        Me.optResources.Size = New System.Drawing.Size(76, 17)
        Me.optResources.TabIndex = 2
        Me.optResources.TabStop = True
        Me.optResources.Text = "Resources"
        Me.optResources.UseVisualStyleBackColor = True
        '
        'optMyContacts
        '
        Me.optMyContacts.AutoSize = True
        Me.optMyContacts.Location = New System.Drawing.Point(118, 20)
        Me.optMyContacts.Name = "optMyContacts"
        Me.optMyContacts.Size = New System.Drawing.Size(84, 17)
        Me.optMyContacts.TabIndex = 1
        Me.optMyContacts.TabStop = True
        Me.optMyContacts.Text = "My Contacts"
        Me.optMyContacts.UseVisualStyleBackColor = True
        '
        'optMyResources
        '
        Me.optMyResources.AutoSize = True
        Me.optMyResources.Location = New System.Drawing.Point(18, 19)
        Me.optMyResources.Name = "optMyResources"
        Me.optMyResources.Size = New System.Drawing.Size(93, 17)
        Me.optMyResources.TabIndex = 0
        Me.optMyResources.TabStop = True
        Me.optMyResources.Text = "My Resources"
        Me.optMyResources.UseVisualStyleBackColor = True
        '
        'GrpFilter
        '
        Me.GrpFilter.Controls.Add(Me.lblDivisionGroup4)
        Me.GrpFilter.Controls.Add(Me.lblDivisionGroup3)
        Me.GrpFilter.Controls.Add(Me.lblDivisionGroup2)
        Me.GrpFilter.Controls.Add(Me.lblDivisionGroup1)
        Me.GrpFilter.Controls.Add(Me.brwResource)
        Me.GrpFilter.Controls.Add(Me.brwAccount)
        Me.GrpFilter.Controls.Add(Me.brwManager)
        Me.GrpFilter.Controls.Add(Me.cmbJobTitle)
        Me.GrpFilter.Controls.Add(Me.cmbCostCenter)
        Me.GrpFilter.Controls.Add(Me.cmbDivision)
        Me.GrpFilter.Controls.Add(Me.cmbDivisionGroup4)
        Me.GrpFilter.Controls.Add(Me.cmbDivisionGroup3)
        Me.GrpFilter.Controls.Add(Me.cmbDivisionGroup2)
        Me.GrpFilter.Controls.Add(Me.cmbDivisionGroup1)
        Me.GrpFilter.Location = New System.Drawing.Point(12, 66)
        Me.GrpFilter.Name = "GrpFilter"
        Me.GrpFilter.Size = New System.Drawing.Size(624, 378)
        Me.GrpFilter.TabIndex = 2
        Me.GrpFilter.TabStop = False
        Me.GrpFilter.Text = "Filter"
        '
        'lblDivisionGroup4
        '
        Me.lblDivisionGroup4.AutoSize = True
        Me.lblDivisionGroup4.Location = New System.Drawing.Point(10, 126)
        Me.lblDivisionGroup4.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDivisionGroup4.Name = "lblDivisionGroup4"
        Me.lblDivisionGroup4.Size = New System.Drawing.Size(85, 13)
        Me.lblDivisionGroup4.TabIndex = 13
        Me.lblDivisionGroup4.Text = "Division Group 4"
        Me.lblDivisionGroup4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDivisionGroup3
        '
        Me.lblDivisionGroup3.AutoSize = True
        Me.lblDivisionGroup3.Location = New System.Drawing.Point(10, 90)
        Me.lblDivisionGroup3.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDivisionGroup3.Name = "lblDivisionGroup3"
        Me.lblDivisionGroup3.Size = New System.Drawing.Size(85, 13)
        Me.lblDivisionGroup3.TabIndex = 12
        Me.lblDivisionGroup3.Text = "Division Group 3"
        Me.lblDivisionGroup3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDivisionGroup2
        '
        Me.lblDivisionGroup2.AutoSize = True
        Me.lblDivisionGroup2.Location = New System.Drawing.Point(10, 57)
        Me.lblDivisionGroup2.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDivisionGroup2.Name = "lblDivisionGroup2"
        Me.lblDivisionGroup2.Size = New System.Drawing.Size(85, 13)
        Me.lblDivisionGroup2.TabIndex = 11
        Me.lblDivisionGroup2.Text = "Division Group 2"
        Me.lblDivisionGroup2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDivisionGroup1
        '
        Me.lblDivisionGroup1.AutoSize = True
        Me.lblDivisionGroup1.Location = New System.Drawing.Point(10, 24)
        Me.lblDivisionGroup1.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDivisionGroup1.Name = "lblDivisionGroup1"
        Me.lblDivisionGroup1.Size = New System.Drawing.Size(85, 13)
        Me.lblDivisionGroup1.TabIndex = 10
        Me.lblDivisionGroup1.Text = "Division Group 1"
        Me.lblDivisionGroup1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'brwResource
        '
        Me.brwResource.AlwaysShowMandatoryIcon = False
        Me.brwResource.AutoSize = True
        Me.brwResource.BackColor = System.Drawing.SystemColors.Control
        Me.brwResource.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.brwResource.BrowseUrl = ""
        Me.brwResource.Caption = "Resource"
        Me.brwResource.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.brwResource.Code = Nothing
        Me.brwResource.DataPropertyAndFieldList = CType(resources.GetObject("brwResource.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.brwResource.Description = Nothing
        Me.brwResource.DescriptionBoxWidth = 194
        Me.brwResource.Entity = BrimeDor.Office.Controls.StandardBrowser.Resource
        Me.brwResource.ExtraCode = Nothing
        Me.brwResource.ID = Nothing
        Me.brwResource.Location = New System.Drawing.Point(6, 327)
        Me.brwResource.Mandatory = False
        Me.brwResource.MandatoryMessage = Nothing
        Me.brwResource.MandatoryProvider = Nothing
        Me.brwResource.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.brwResource.Name = "brwResource"
        Me.brwResource.OriginalMandatoryState = False
        Me.brwResource.ParamBrowser = CType(resources.GetObject("brwResource.ParamBrowser"), System.Collections.ArrayList)
        Me.brwResource.ParamControlIdBrowser = CType(resources.GetObject("brwResource.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.brwResource.ParamControlIdKey = Nothing
        Me.brwResource.ParamExtra = Nothing
        Me.brwResource.ReadOnly = False
        Me.brwResource.ShowCaption = True
        Me.brwResource.Size = New System.Drawing.Size(518, 32)
        Me.brwResource.TabIndex = 9
        Me.brwResource.TextBoxWidth = 102
        Me.brwResource.UseParamExtra = False
        '
        'brwAccount
        '
        Me.brwAccount.AlwaysShowMandatoryIcon = False
        Me.brwAccount.AutoSize = True
        Me.brwAccount.BackColor = System.Drawing.SystemColors.Control
        Me.brwAccount.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.brwAccount.BrowseUrl = ""
        Me.brwAccount.Caption = "Account"
        Me.brwAccount.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.brwAccount.Code = Nothing
        Me.brwAccount.DataPropertyAndFieldList = CType(resources.GetObject("brwAccount.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.brwAccount.Description = Nothing
        Me.brwAccount.DescriptionBoxWidth = 194
        Me.brwAccount.Entity = BrimeDor.Office.Controls.StandardBrowser.Account
        Me.brwAccount.ExtraCode = Nothing
        Me.brwAccount.ID = Nothing
        Me.brwAccount.Location = New System.Drawing.Point(7, 295)
        Me.brwAccount.Mandatory = False
        Me.brwAccount.MandatoryMessage = Nothing
        Me.brwAccount.MandatoryProvider = Nothing
        Me.brwAccount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.brwAccount.Name = "brwAccount"
        Me.brwAccount.OriginalMandatoryState = False
        Me.brwAccount.ParamBrowser = CType(resources.GetObject("brwAccount.ParamBrowser"), System.Collections.ArrayList)
        Me.brwAccount.ParamControlIdBrowser = CType(resources.GetObject("brwAccount.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.brwAccount.ParamControlIdKey = Nothing
        Me.brwAccount.ParamExtra = Nothing
        Me.brwAccount.ReadOnly = False
        Me.brwAccount.ShowCaption = True
        Me.brwAccount.Size = New System.Drawing.Size(517, 26)
        Me.brwAccount.TabIndex = 8
        Me.brwAccount.TextBoxWidth = 102
        Me.brwAccount.UseParamExtra = False
        '
        'brwManager
        '
        Me.brwManager.AlwaysShowMandatoryIcon = False
        Me.brwManager.AutoSize = True
        Me.brwManager.BackColor = System.Drawing.SystemColors.Control
        Me.brwManager.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.brwManager.BrowseUrl = ""
        Me.brwManager.Caption = "Manager"
        Me.brwManager.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.brwManager.Code = Nothing
        Me.brwManager.DataPropertyAndFieldList = CType(resources.GetObject("brwManager.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.brwManager.Description = Nothing
        Me.brwManager.DescriptionBoxWidth = 194
        Me.brwManager.Entity = BrimeDor.Office.Controls.StandardBrowser.Resource
        Me.brwManager.ExtraCode = Nothing
        Me.brwManager.ID = Nothing
        Me.brwManager.Location = New System.Drawing.Point(7, 263)
        Me.brwManager.Mandatory = False
        Me.brwManager.MandatoryMessage = Nothing
        Me.brwManager.MandatoryProvider = Nothing
        Me.brwManager.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.brwManager.Name = "brwManager"
        Me.brwManager.OriginalMandatoryState = False
        Me.brwManager.ParamBrowser = CType(resources.GetObject("brwManager.ParamBrowser"), System.Collections.ArrayList)
        Me.brwManager.ParamControlIdBrowser = CType(resources.GetObject("brwManager.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.brwManager.ParamControlIdKey = Nothing
        Me.brwManager.ParamExtra = Nothing
        Me.brwManager.ReadOnly = False
        Me.brwManager.ShowCaption = True
        Me.brwManager.Size = New System.Drawing.Size(517, 26)
        Me.brwManager.TabIndex = 7
        Me.brwManager.TextBoxWidth = 102
        Me.brwManager.UseParamExtra = False
        '
        'cmbJobTitle
        '
        Me.cmbJobTitle.AlwaysShowMandatoryIcon = False
        Me.cmbJobTitle.AutoSize = True
        Me.cmbJobTitle.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbJobTitle.BackColor = System.Drawing.SystemColors.Control
        Me.cmbJobTitle.Caption = "Job title"
        Me.cmbJobTitle.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmbJobTitle.DataPropertyAndFieldList = CType(resources.GetObject("cmbJobTitle.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbJobTitle.DropDownList = False
        Me.cmbJobTitle.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbJobTitle.DropDownTextFieldIsNumericOnly = False
        Me.cmbJobTitle.DropDownTextFieldMaxLength = 32767
        Me.cmbJobTitle.DropDownTextFieldMaxNumericValue = -1
        Me.cmbJobTitle.DropDownTextFieldText = ""
        Me.cmbJobTitle.DropdownWidth = 160
        Me.cmbJobTitle.FieldSize = 160
        Me.cmbJobTitle.ID = "cmbJobTitle"
        Me.cmbJobTitle.Location = New System.Drawing.Point(6, 227)
        Me.cmbJobTitle.Mandatory = False
        Me.cmbJobTitle.MandatoryMessage = Nothing
        Me.cmbJobTitle.MandatoryProvider = Nothing
        Me.cmbJobTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbJobTitle.Name = "cmbJobTitle"
        Me.cmbJobTitle.OriginalMandatoryState = False
        Me.cmbJobTitle.ReadOnly = False
        Me.cmbJobTitle.SelectedDescription = Nothing
        Me.cmbJobTitle.SelectedIndex = -1
        Me.cmbJobTitle.SelectedKey = Nothing
        Me.cmbJobTitle.SelectedValue = Nothing
        Me.cmbJobTitle.ShowCaption = True
        Me.cmbJobTitle.Size = New System.Drawing.Size(317, 27)
        Me.cmbJobTitle.TabIndex = 6
        Me.cmbJobTitle.ValueTextField = False
        '
        'cmbCostCenter
        '
        Me.cmbCostCenter.AlwaysShowMandatoryIcon = False
        Me.cmbCostCenter.AutoSize = True
        Me.cmbCostCenter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbCostCenter.BackColor = System.Drawing.SystemColors.Control
        Me.cmbCostCenter.Caption = "Cost center"
        Me.cmbCostCenter.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmbCostCenter.DataPropertyAndFieldList = CType(resources.GetObject("cmbCostCenter.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbCostCenter.DropDownList = False
        Me.cmbCostCenter.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbCostCenter.DropDownTextFieldIsNumericOnly = False
        Me.cmbCostCenter.DropDownTextFieldMaxLength = 32767
        Me.cmbCostCenter.DropDownTextFieldMaxNumericValue = -1
        Me.cmbCostCenter.DropDownTextFieldText = ""
        Me.cmbCostCenter.DropdownWidth = 160
        Me.cmbCostCenter.FieldSize = 160
        Me.cmbCostCenter.ID = "cmbCostCenter"
        Me.cmbCostCenter.Location = New System.Drawing.Point(6, 190)
        Me.cmbCostCenter.Mandatory = False
        Me.cmbCostCenter.MandatoryMessage = Nothing
        Me.cmbCostCenter.MandatoryProvider = Nothing
        Me.cmbCostCenter.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbCostCenter.Name = "cmbCostCenter"
        Me.cmbCostCenter.OriginalMandatoryState = False
        Me.cmbCostCenter.ReadOnly = False
        Me.cmbCostCenter.SelectedDescription = Nothing
        Me.cmbCostCenter.SelectedIndex = -1
        Me.cmbCostCenter.SelectedKey = Nothing
        Me.cmbCostCenter.SelectedValue = Nothing
        Me.cmbCostCenter.ShowCaption = True
        Me.cmbCostCenter.Size = New System.Drawing.Size(317, 27)
        Me.cmbCostCenter.TabIndex = 5
        Me.cmbCostCenter.ValueTextField = False
        '
        'cmbDivision
        '
        Me.cmbDivision.AlwaysShowMandatoryIcon = False
        Me.cmbDivision.AutoSize = True
        Me.cmbDivision.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbDivision.BackColor = System.Drawing.SystemColors.Control
        Me.cmbDivision.Caption = "Division"
        Me.cmbDivision.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmbDivision.DataPropertyAndFieldList = CType(resources.GetObject("cmbDivision.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbDivision.DropDownList = False
        Me.cmbDivision.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbDivision.DropDownTextFieldIsNumericOnly = False
        Me.cmbDivision.DropDownTextFieldMaxLength = 32767
        Me.cmbDivision.DropDownTextFieldMaxNumericValue = -1
        Me.cmbDivision.DropDownTextFieldText = ""
        Me.cmbDivision.DropdownWidth = 160
        Me.cmbDivision.FieldSize = 160
        Me.cmbDivision.ID = "cmbDivision"
        Me.cmbDivision.Location = New System.Drawing.Point(7, 156)
        Me.cmbDivision.Mandatory = False
        Me.cmbDivision.MandatoryMessage = Nothing
        Me.cmbDivision.MandatoryProvider = Nothing
        Me.cmbDivision.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbDivision.Name = "cmbDivision"
        Me.cmbDivision.OriginalMandatoryState = False
        Me.cmbDivision.ReadOnly = False
        Me.cmbDivision.SelectedDescription = Nothing
        Me.cmbDivision.SelectedIndex = -1
        Me.cmbDivision.SelectedKey = Nothing
        Me.cmbDivision.SelectedValue = Nothing
        Me.cmbDivision.ShowCaption = True
        Me.cmbDivision.Size = New System.Drawing.Size(317, 27)
        Me.cmbDivision.TabIndex = 4
        Me.cmbDivision.ValueTextField = False
        '
        'cmbDivisionGroup4
        '
        Me.cmbDivisionGroup4.AlwaysShowMandatoryIcon = False
        Me.cmbDivisionGroup4.AutoSize = True
        Me.cmbDivisionGroup4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbDivisionGroup4.BackColor = System.Drawing.SystemColors.Control
        Me.cmbDivisionGroup4.Caption = "Division group 4"
        Me.cmbDivisionGroup4.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmbDivisionGroup4.DataPropertyAndFieldList = CType(resources.GetObject("cmbDivisionGroup4.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbDivisionGroup4.DropDownList = False
        Me.cmbDivisionGroup4.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbDivisionGroup4.DropDownTextFieldIsNumericOnly = False
        Me.cmbDivisionGroup4.DropDownTextFieldMaxLength = 32767
        Me.cmbDivisionGroup4.DropDownTextFieldMaxNumericValue = -1
        Me.cmbDivisionGroup4.DropDownTextFieldText = ""
        Me.cmbDivisionGroup4.DropdownWidth = 160
        Me.cmbDivisionGroup4.FieldSize = 160
        Me.cmbDivisionGroup4.ID = "cmbDivisionGroup4"
        Me.cmbDivisionGroup4.Location = New System.Drawing.Point(180, 121)
        Me.cmbDivisionGroup4.Mandatory = False
        Me.cmbDivisionGroup4.MandatoryMessage = Nothing
        Me.cmbDivisionGroup4.MandatoryProvider = Nothing
        Me.cmbDivisionGroup4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbDivisionGroup4.Name = "cmbDivisionGroup4"
        Me.cmbDivisionGroup4.OriginalMandatoryState = False
        Me.cmbDivisionGroup4.ReadOnly = False
        Me.cmbDivisionGroup4.SelectedDescription = Nothing
        Me.cmbDivisionGroup4.SelectedIndex = -1
        Me.cmbDivisionGroup4.SelectedKey = Nothing
        Me.cmbDivisionGroup4.SelectedValue = Nothing
        Me.cmbDivisionGroup4.ShowCaption = False
        Me.cmbDivisionGroup4.Size = New System.Drawing.Size(317, 27)
        Me.cmbDivisionGroup4.TabIndex = 3
        Me.cmbDivisionGroup4.ValueTextField = False
        '
        'cmbDivisionGroup3
        '
        Me.cmbDivisionGroup3.AlwaysShowMandatoryIcon = False
        Me.cmbDivisionGroup3.AutoSize = True
        Me.cmbDivisionGroup3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbDivisionGroup3.BackColor = System.Drawing.SystemColors.Control
        Me.cmbDivisionGroup3.Caption = "Division group 3"
        Me.cmbDivisionGroup3.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmbDivisionGroup3.DataPropertyAndFieldList = CType(resources.GetObject("cmbDivisionGroup3.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbDivisionGroup3.DropDownList = False
        Me.cmbDivisionGroup3.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbDivisionGroup3.DropDownTextFieldIsNumericOnly = False
        Me.cmbDivisionGroup3.DropDownTextFieldMaxLength = 32767
        Me.cmbDivisionGroup3.DropDownTextFieldMaxNumericValue = -1
        Me.cmbDivisionGroup3.DropDownTextFieldText = ""
        Me.cmbDivisionGroup3.DropdownWidth = 160
        Me.cmbDivisionGroup3.FieldSize = 160
        Me.cmbDivisionGroup3.ID = "cmbDivisionGroup3"
        Me.cmbDivisionGroup3.Location = New System.Drawing.Point(180, 86)
        Me.cmbDivisionGroup3.Mandatory = False
        Me.cmbDivisionGroup3.MandatoryMessage = Nothing
        Me.cmbDivisionGroup3.MandatoryProvider = Nothing
        Me.cmbDivisionGroup3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbDivisionGroup3.Name = "cmbDivisionGroup3"
        Me.cmbDivisionGroup3.OriginalMandatoryState = False
        Me.cmbDivisionGroup3.ReadOnly = False
        Me.cmbDivisionGroup3.SelectedDescription = Nothing
        Me.cmbDivisionGroup3.SelectedIndex = -1
        Me.cmbDivisionGroup3.SelectedKey = Nothing
        Me.cmbDivisionGroup3.SelectedValue = Nothing
        Me.cmbDivisionGroup3.ShowCaption = False
        Me.cmbDivisionGroup3.Size = New System.Drawing.Size(317, 27)
        Me.cmbDivisionGroup3.TabIndex = 2
        Me.cmbDivisionGroup3.ValueTextField = False
        '
        'cmbDivisionGroup2
        '
        Me.cmbDivisionGroup2.AlwaysShowMandatoryIcon = False
        Me.cmbDivisionGroup2.AutoSize = True
        Me.cmbDivisionGroup2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbDivisionGroup2.BackColor = System.Drawing.SystemColors.Control
        Me.cmbDivisionGroup2.Caption = "Division group 2"
        Me.cmbDivisionGroup2.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmbDivisionGroup2.DataPropertyAndFieldList = CType(resources.GetObject("cmbDivisionGroup2.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbDivisionGroup2.DropDownList = False
        Me.cmbDivisionGroup2.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbDivisionGroup2.DropDownTextFieldIsNumericOnly = False
        Me.cmbDivisionGroup2.DropDownTextFieldMaxLength = 32767
        Me.cmbDivisionGroup2.DropDownTextFieldMaxNumericValue = -1
        Me.cmbDivisionGroup2.DropDownTextFieldText = ""
        Me.cmbDivisionGroup2.DropdownWidth = 160
        Me.cmbDivisionGroup2.FieldSize = 160
        Me.cmbDivisionGroup2.ID = "cmbDivisionGroup2"
        Me.cmbDivisionGroup2.Location = New System.Drawing.Point(180, 52)
        Me.cmbDivisionGroup2.Mandatory = False
        Me.cmbDivisionGroup2.MandatoryMessage = Nothing
        Me.cmbDivisionGroup2.MandatoryProvider = Nothing
        Me.cmbDivisionGroup2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbDivisionGroup2.Name = "cmbDivisionGroup2"
        Me.cmbDivisionGroup2.OriginalMandatoryState = False
        Me.cmbDivisionGroup2.ReadOnly = False
        Me.cmbDivisionGroup2.SelectedDescription = Nothing
        Me.cmbDivisionGroup2.SelectedIndex = -1
        Me.cmbDivisionGroup2.SelectedKey = Nothing
        Me.cmbDivisionGroup2.SelectedValue = Nothing
        Me.cmbDivisionGroup2.ShowCaption = False
        Me.cmbDivisionGroup2.Size = New System.Drawing.Size(317, 27)
        Me.cmbDivisionGroup2.TabIndex = 1
        Me.cmbDivisionGroup2.ValueTextField = False
        '
        'cmbDivisionGroup1
        '
        Me.cmbDivisionGroup1.AlwaysShowMandatoryIcon = False
        Me.cmbDivisionGroup1.AutoSize = True
        Me.cmbDivisionGroup1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbDivisionGroup1.BackColor = System.Drawing.SystemColors.Control
        Me.cmbDivisionGroup1.Caption = "Division group 1"
        Me.cmbDivisionGroup1.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmbDivisionGroup1.DataPropertyAndFieldList = CType(resources.GetObject("cmbDivisionGroup1.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbDivisionGroup1.DropDownList = False
        Me.cmbDivisionGroup1.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbDivisionGroup1.DropDownTextFieldIsNumericOnly = False
        Me.cmbDivisionGroup1.DropDownTextFieldMaxLength = 32767
        Me.cmbDivisionGroup1.DropDownTextFieldMaxNumericValue = -1
        Me.cmbDivisionGroup1.DropDownTextFieldText = ""
        Me.cmbDivisionGroup1.DropdownWidth = 160
        Me.cmbDivisionGroup1.FieldSize = 160
        Me.cmbDivisionGroup1.ID = "cmbDivisionGroup1"
        Me.cmbDivisionGroup1.Location = New System.Drawing.Point(180, 19)
        Me.cmbDivisionGroup1.Mandatory = False
        Me.cmbDivisionGroup1.MandatoryMessage = Nothing
        Me.cmbDivisionGroup1.MandatoryProvider = Nothing
        Me.cmbDivisionGroup1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbDivisionGroup1.Name = "cmbDivisionGroup1"
        Me.cmbDivisionGroup1.OriginalMandatoryState = False
        Me.cmbDivisionGroup1.ReadOnly = False
        Me.cmbDivisionGroup1.SelectedDescription = Nothing
        Me.cmbDivisionGroup1.SelectedIndex = -1
        Me.cmbDivisionGroup1.SelectedKey = Nothing
        Me.cmbDivisionGroup1.SelectedValue = Nothing
        Me.cmbDivisionGroup1.ShowCaption = False
        Me.cmbDivisionGroup1.Size = New System.Drawing.Size(317, 27)
        Me.cmbDivisionGroup1.TabIndex = 0
        Me.cmbDivisionGroup1.ValueTextField = False
        '
        'GrpProgress
        '
        Me.GrpProgress.Controls.Add(Me.lblAnimation)
        Me.GrpProgress.Location = New System.Drawing.Point(20, 456)
        Me.GrpProgress.Name = "GrpProgress"
        Me.GrpProgress.Size = New System.Drawing.Size(616, 49)
        Me.GrpProgress.TabIndex = 3
        Me.GrpProgress.TabStop = False
        Me.GrpProgress.Text = "Progress"
        '
        'lblAnimation
        '
        Me.lblAnimation.AutoSize = True
        Me.lblAnimation.Location = New System.Drawing.Point(7, 20)
        Me.lblAnimation.Name = "lblAnimation"
        Me.lblAnimation.Size = New System.Drawing.Size(24, 13)
        Me.lblAnimation.TabIndex = 0
        Me.lblAnimation.Text = "Idle"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(474, 518)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(561, 518)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'DownloadContactForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(648, 553)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.GrpProgress)
        Me.Controls.Add(Me.GrpFilter)
        Me.Controls.Add(Me.GrpDownloadOption)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DownloadContactForm"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DownloadContactForm"
        Me.GrpDownloadOption.ResumeLayout(False)
        Me.GrpDownloadOption.PerformLayout()
        Me.GrpFilter.ResumeLayout(False)
        Me.GrpFilter.PerformLayout()
        Me.GrpProgress.ResumeLayout(False)
        Me.GrpProgress.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpDownloadOption As System.Windows.Forms.GroupBox
    Friend WithEvents GrpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDivision As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents cmbDivisionGroup4 As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents cmbDivisionGroup3 As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents cmbDivisionGroup2 As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents cmbDivisionGroup1 As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents cmbJobTitle As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents cmbCostCenter As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents brwManager As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents brwResource As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents brwAccount As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents GrpProgress As System.Windows.Forms.GroupBox
    Friend WithEvents lblAnimation As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents optMyResources As System.Windows.Forms.RadioButton
    Friend WithEvents optContacts As System.Windows.Forms.RadioButton
    Friend WithEvents optResources As System.Windows.Forms.RadioButton
    Friend WithEvents optMyContacts As System.Windows.Forms.RadioButton
    Friend WithEvents lblDivisionGroup1 As System.Windows.Forms.Label
    Friend WithEvents lblDivisionGroup4 As System.Windows.Forms.Label
    Friend WithEvents lblDivisionGroup3 As System.Windows.Forms.Label
    Friend WithEvents lblDivisionGroup2 As System.Windows.Forms.Label
End Class
