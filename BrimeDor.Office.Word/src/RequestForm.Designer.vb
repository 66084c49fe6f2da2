<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RequestForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RequestForm))
        Me.gbRemarks = New System.Windows.Forms.GroupBox()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnCreate = New System.Windows.Forms.Button()
        Me.bfProject = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.bfDocument = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.bfAccount = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.bfItem = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.dfEndDate = New BrimeDor.Office.Controls.DateFieldControl()
        Me.dfStartDate = New BrimeDor.Office.Controls.DateFieldControl()
        Me.ddfPriority = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.txtDescription = New BrimeDor.Office.Controls.TextFieldControl()
        Me.bfResource = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.bfType = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.gbRemarks.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbRemarks
        '
        Me.gbRemarks.Controls.Add(Me.txtRemarks)
        Me.gbRemarks.Location = New System.Drawing.Point(19, 338)
        Me.gbRemarks.Name = "gbRemarks"
        Me.gbRemarks.Size = New System.Drawing.Size(442, 114)
        Me.gbRemarks.TabIndex = 41
        Me.gbRemarks.TabStop = False
        Me.gbRemarks.Text = "Remarks: Request"
        '
        'txtRemarks
        '
        Me.txtRemarks.Location = New System.Drawing.Point(6, 19)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(430, 89)
        Me.txtRemarks.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.AutoEllipsis = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(355, 473)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 23)
        Me.btnCancel.TabIndex = 40
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.AutoEllipsis = True
        Me.btnClear.Location = New System.Drawing.Point(250, 473)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 23)
        Me.btnClear.TabIndex = 39
        Me.btnClear.Text = "Clear: All"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnCreate
        '
        Me.btnCreate.AutoEllipsis = True
        Me.btnCreate.Location = New System.Drawing.Point(144, 473)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(100, 23)
        Me.btnCreate.TabIndex = 38
        Me.btnCreate.Text = "Create: Link"
        Me.btnCreate.UseVisualStyleBackColor = True
        '
        'bfProject
        '
        Me.bfProject.AlwaysShowMandatoryIcon = False
        Me.bfProject.AutoSize = True
        Me.bfProject.BackColor = System.Drawing.SystemColors.Control
        Me.bfProject.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfProject.BrowseUrl = Nothing
        Me.bfProject.Caption = "Project"
        Me.bfProject.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfProject.Code = Nothing
        Me.bfProject.DataPropertyAndFieldList = CType(resources.GetObject("bfProject.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfProject.Description = Nothing
        Me.bfProject.DescriptionBoxWidth = 194
        Me.bfProject.Entity = BrimeDor.Office.Controls.StandardBrowser.Project
        Me.bfProject.ExtraCode = Nothing
        Me.bfProject.ID = "BrowseProject"
        Me.bfProject.Location = New System.Drawing.Point(12, 299)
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
        Me.bfProject.Size = New System.Drawing.Size(458, 26)
        Me.bfProject.TabIndex = 37
        Me.bfProject.TextBoxWidth = 102
        Me.bfProject.UseParamExtra = False
        '
        'bfDocument
        '
        Me.bfDocument.AlwaysShowMandatoryIcon = False
        Me.bfDocument.AutoSize = True
        Me.bfDocument.BackColor = System.Drawing.SystemColors.Control
        Me.bfDocument.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfDocument.BrowseUrl = Nothing
        Me.bfDocument.Caption = "Document"
        Me.bfDocument.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfDocument.Code = Nothing
        Me.bfDocument.DataPropertyAndFieldList = CType(resources.GetObject("bfDocument.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfDocument.Description = Nothing
        Me.bfDocument.DescriptionBoxWidth = 194
        Me.bfDocument.Entity = BrimeDor.Office.Controls.StandardBrowser.Document
        Me.bfDocument.ExtraCode = Nothing
        Me.bfDocument.ID = "BrowseDocument"
        Me.bfDocument.Location = New System.Drawing.Point(12, 267)
        Me.bfDocument.Mandatory = False
        Me.bfDocument.MandatoryMessage = Nothing
        Me.bfDocument.MandatoryProvider = Nothing
        Me.bfDocument.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfDocument.Name = "bfDocument"
        Me.bfDocument.OriginalMandatoryState = False
        Me.bfDocument.ParamBrowser = CType(resources.GetObject("bfDocument.ParamBrowser"), System.Collections.ArrayList)
        Me.bfDocument.ParamControlIdBrowser = CType(resources.GetObject("bfDocument.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfDocument.ParamControlIdKey = Nothing
        Me.bfDocument.ParamExtra = Nothing
        Me.bfDocument.ReadOnly = False
        Me.bfDocument.ShowCaption = True
        Me.bfDocument.Size = New System.Drawing.Size(457, 26)
        Me.bfDocument.TabIndex = 36
        Me.bfDocument.TextBoxWidth = 102
        Me.bfDocument.UseParamExtra = False
        '
        'bfAccount
        '
        Me.bfAccount.AlwaysShowMandatoryIcon = False
        Me.bfAccount.AutoSize = True
        Me.bfAccount.BackColor = System.Drawing.SystemColors.Control
        Me.bfAccount.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfAccount.BrowseUrl = Nothing
        Me.bfAccount.Caption = "Account"
        Me.bfAccount.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfAccount.Code = Nothing
        Me.bfAccount.DataPropertyAndFieldList = CType(resources.GetObject("bfAccount.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfAccount.Description = Nothing
        Me.bfAccount.DescriptionBoxWidth = 194
        Me.bfAccount.Entity = BrimeDor.Office.Controls.StandardBrowser.Account
        Me.bfAccount.ExtraCode = Nothing
        Me.bfAccount.ID = "BrowseAccount"
        Me.bfAccount.Location = New System.Drawing.Point(12, 235)
        Me.bfAccount.Mandatory = False
        Me.bfAccount.MandatoryMessage = Nothing
        Me.bfAccount.MandatoryProvider = Nothing
        Me.bfAccount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfAccount.Name = "bfAccount"
        Me.bfAccount.OriginalMandatoryState = False
        Me.bfAccount.ParamBrowser = CType(resources.GetObject("bfAccount.ParamBrowser"), System.Collections.ArrayList)
        Me.bfAccount.ParamControlIdBrowser = CType(resources.GetObject("bfAccount.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfAccount.ParamControlIdKey = Nothing
        Me.bfAccount.ParamExtra = Nothing
        Me.bfAccount.ReadOnly = False
        Me.bfAccount.ShowCaption = True
        Me.bfAccount.Size = New System.Drawing.Size(457, 26)
        Me.bfAccount.TabIndex = 35
        Me.bfAccount.TextBoxWidth = 102
        Me.bfAccount.UseParamExtra = False
        '
        'bfItem
        '
        Me.bfItem.AlwaysShowMandatoryIcon = False
        Me.bfItem.AutoSize = True
        Me.bfItem.BackColor = System.Drawing.SystemColors.Control
        Me.bfItem.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfItem.BrowseUrl = Nothing
        Me.bfItem.Caption = "Item"
        Me.bfItem.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfItem.Code = Nothing
        Me.bfItem.DataPropertyAndFieldList = CType(resources.GetObject("bfItem.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfItem.Description = Nothing
        Me.bfItem.DescriptionBoxWidth = 194
        Me.bfItem.Entity = BrimeDor.Office.Controls.StandardBrowser.Item
        Me.bfItem.ExtraCode = Nothing
        Me.bfItem.ID = "BrowseItem"
        Me.bfItem.Location = New System.Drawing.Point(12, 203)
        Me.bfItem.Mandatory = False
        Me.bfItem.MandatoryMessage = Nothing
        Me.bfItem.MandatoryProvider = Nothing
        Me.bfItem.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfItem.Name = "bfItem"
        Me.bfItem.OriginalMandatoryState = False
        Me.bfItem.ParamBrowser = CType(resources.GetObject("bfItem.ParamBrowser"), System.Collections.ArrayList)
        Me.bfItem.ParamControlIdBrowser = CType(resources.GetObject("bfItem.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfItem.ParamControlIdKey = Nothing
        Me.bfItem.ParamExtra = Nothing
        Me.bfItem.ReadOnly = False
        Me.bfItem.ShowCaption = True
        Me.bfItem.Size = New System.Drawing.Size(458, 26)
        Me.bfItem.TabIndex = 34
        Me.bfItem.TextBoxWidth = 102
        Me.bfItem.UseParamExtra = False
        '
        'dfEndDate
        '
        Me.dfEndDate.AlwaysShowMandatoryIcon = False
        Me.dfEndDate.BackColor = System.Drawing.SystemColors.Control
        Me.dfEndDate.Caption = "End Date"
        Me.dfEndDate.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfEndDate.DataPropertyAndFieldList = CType(resources.GetObject("dfEndDate.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfEndDate.ID = Nothing
        Me.dfEndDate.Location = New System.Drawing.Point(12, 171)
        Me.dfEndDate.Mandatory = False
        Me.dfEndDate.MandatoryMessage = Nothing
        Me.dfEndDate.MandatoryProvider = Nothing
        Me.dfEndDate.Name = "dfEndDate"
        Me.dfEndDate.OriginalMandatoryState = False
        Me.dfEndDate.ReadOnly = False
        Me.dfEndDate.ShowCaption = True
        Me.dfEndDate.Size = New System.Drawing.Size(280, 26)
        Me.dfEndDate.TabIndex = 33
        Me.dfEndDate.UserDateFormat = "dd-MM-yyyy"
        Me.dfEndDate.Value = Nothing
        '
        'dfStartDate
        '
        Me.dfStartDate.AlwaysShowMandatoryIcon = False
        Me.dfStartDate.BackColor = System.Drawing.SystemColors.Control
        Me.dfStartDate.Caption = "Start Date"
        Me.dfStartDate.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dfStartDate.DataPropertyAndFieldList = CType(resources.GetObject("dfStartDate.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dfStartDate.ID = "StartDate"
        Me.dfStartDate.Location = New System.Drawing.Point(12, 139)
        Me.dfStartDate.Mandatory = False
        Me.dfStartDate.MandatoryMessage = Nothing
        Me.dfStartDate.MandatoryProvider = Nothing
        Me.dfStartDate.Name = "dfStartDate"
        Me.dfStartDate.OriginalMandatoryState = False
        Me.dfStartDate.ReadOnly = False
        Me.dfStartDate.ShowCaption = True
        Me.dfStartDate.Size = New System.Drawing.Size(280, 26)
        Me.dfStartDate.TabIndex = 32
        Me.dfStartDate.UserDateFormat = "dd-MM-yyyy"
        Me.dfStartDate.Value = Nothing
        '
        'ddfPriority
        '
        Me.ddfPriority.AlwaysShowMandatoryIcon = False
        Me.ddfPriority.AutoSize = True
        Me.ddfPriority.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ddfPriority.BackColor = System.Drawing.SystemColors.Control
        Me.ddfPriority.Caption = "Priority"
        Me.ddfPriority.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddfPriority.DataPropertyAndFieldList = CType(resources.GetObject("ddfPriority.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.ddfPriority.DropDownList = False
        Me.ddfPriority.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.ddfPriority.DropDownTextFieldIsNumericOnly = False
        Me.ddfPriority.DropDownTextFieldMaxLength = 32767
        Me.ddfPriority.DropDownTextFieldMaxNumericValue = -1
        Me.ddfPriority.DropDownTextFieldText = ""
        Me.ddfPriority.DropdownWidth = 100
        Me.ddfPriority.FieldSize = 100
        Me.ddfPriority.ID = Nothing
        Me.ddfPriority.Location = New System.Drawing.Point(12, 108)
        Me.ddfPriority.Mandatory = False
        Me.ddfPriority.MandatoryMessage = Nothing
        Me.ddfPriority.MandatoryProvider = Nothing
        Me.ddfPriority.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ddfPriority.Name = "ddfPriority"
        Me.ddfPriority.OriginalMandatoryState = False
        Me.ddfPriority.ReadOnly = False
        Me.ddfPriority.SelectedDescription = Nothing
        Me.ddfPriority.SelectedIndex = -1
        Me.ddfPriority.SelectedKey = Nothing
        Me.ddfPriority.SelectedValue = Nothing
        Me.ddfPriority.ShowCaption = True
        Me.ddfPriority.Size = New System.Drawing.Size(257, 27)
        Me.ddfPriority.TabIndex = 31
        Me.ddfPriority.ValueTextField = False
        '
        'txtDescription
        '
        Me.txtDescription.AlwaysShowMandatoryIcon = False
        Me.txtDescription.AutoSize = True
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescription.Caption = "Description"
        Me.txtDescription.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.DataPropertyAndFieldList = CType(resources.GetObject("txtDescription.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.txtDescription.DockPanels = False
        Me.txtDescription.FieldSize = 325
        Me.txtDescription.HideCaption = True
        Me.txtDescription.ID = Nothing
        Me.txtDescription.Location = New System.Drawing.Point(12, 76)
        Me.txtDescription.Mandatory = False
        Me.txtDescription.MandatoryMessage = Nothing
        Me.txtDescription.MandatoryProvider = Nothing
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.OriginalMandatoryState = False
        Me.txtDescription.ReadOnly = False
        Me.txtDescription.ShowButton = False
        Me.txtDescription.ShowCaption = True
        Me.txtDescription.Size = New System.Drawing.Size(450, 26)
        Me.txtDescription.TabIndex = 30
        Me.txtDescription.TextFieldMaxLength = 32767
        Me.txtDescription.ValidateAs = BrimeDor.Office.Controls.TextFieldControl.InputValidateAs.Text
        '
        'bfResource
        '
        Me.bfResource.AlwaysShowMandatoryIcon = False
        Me.bfResource.AutoSize = True
        Me.bfResource.BackColor = System.Drawing.SystemColors.Control
        Me.bfResource.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfResource.BrowseUrl = Nothing
        Me.bfResource.Caption = "Resource"
        Me.bfResource.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfResource.Code = Nothing
        Me.bfResource.DataPropertyAndFieldList = CType(resources.GetObject("bfResource.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfResource.Description = Nothing
        Me.bfResource.DescriptionBoxWidth = 194
        Me.bfResource.Entity = BrimeDor.Office.Controls.StandardBrowser.Resource
        Me.bfResource.ExtraCode = Nothing
        Me.bfResource.ID = "BrowseResource"
        Me.bfResource.Location = New System.Drawing.Point(12, 44)
        Me.bfResource.Mandatory = False
        Me.bfResource.MandatoryMessage = Nothing
        Me.bfResource.MandatoryProvider = Nothing
        Me.bfResource.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfResource.Name = "bfResource"
        Me.bfResource.OriginalMandatoryState = False
        Me.bfResource.ParamBrowser = CType(resources.GetObject("bfResource.ParamBrowser"), System.Collections.ArrayList)
        Me.bfResource.ParamControlIdBrowser = CType(resources.GetObject("bfResource.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfResource.ParamControlIdKey = Nothing
        Me.bfResource.ParamExtra = Nothing
        Me.bfResource.ReadOnly = False
        Me.bfResource.ShowCaption = True
        Me.bfResource.Size = New System.Drawing.Size(458, 26)
        Me.bfResource.TabIndex = 29
        Me.bfResource.TextBoxWidth = 102
        Me.bfResource.UseParamExtra = False
        '
        'bfType
        '
        Me.bfType.AlwaysShowMandatoryIcon = False
        Me.bfType.AutoSize = True
        Me.bfType.BackColor = System.Drawing.SystemColors.Control
        Me.bfType.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.TextBoxButtonDescription
        Me.bfType.BrowseUrl = Nothing
        Me.bfType.Caption = "Type"
        Me.bfType.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bfType.Code = Nothing
        Me.bfType.DataPropertyAndFieldList = CType(resources.GetObject("bfType.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.bfType.Description = Nothing
        Me.bfType.DescriptionBoxWidth = 194
        Me.bfType.Entity = BrimeDor.Office.Controls.StandardBrowser.RequestType
        Me.bfType.ExtraCode = Nothing
        Me.bfType.ID = "BrowseType"
        Me.bfType.Location = New System.Drawing.Point(12, 12)
        Me.bfType.Mandatory = False
        Me.bfType.MandatoryMessage = Nothing
        Me.bfType.MandatoryProvider = Nothing
        Me.bfType.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.bfType.Name = "bfType"
        Me.bfType.OriginalMandatoryState = False
        Me.bfType.ParamBrowser = CType(resources.GetObject("bfType.ParamBrowser"), System.Collections.ArrayList)
        Me.bfType.ParamControlIdBrowser = CType(resources.GetObject("bfType.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.bfType.ParamControlIdKey = Nothing
        Me.bfType.ParamExtra = Nothing
        Me.bfType.ReadOnly = False
        Me.bfType.ShowCaption = True
        Me.bfType.Size = New System.Drawing.Size(458, 26)
        Me.bfType.TabIndex = 28
        Me.bfType.TextBoxWidth = 102
        Me.bfType.UseParamExtra = False
        '
        'RequestForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 510)
        Me.Controls.Add(Me.gbRemarks)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.bfProject)
        Me.Controls.Add(Me.bfDocument)
        Me.Controls.Add(Me.bfAccount)
        Me.Controls.Add(Me.bfItem)
        Me.Controls.Add(Me.dfEndDate)
        Me.Controls.Add(Me.dfStartDate)
        Me.Controls.Add(Me.ddfPriority)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.bfResource)
        Me.Controls.Add(Me.bfType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "RequestForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmReq"
        Me.gbRemarks.ResumeLayout(False)
        Me.gbRemarks.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbRemarks As System.Windows.Forms.GroupBox
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnCreate As System.Windows.Forms.Button
    Friend WithEvents bfProject As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents bfDocument As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents bfAccount As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents bfItem As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents dfEndDate As BrimeDor.Office.Controls.DateFieldControl
    Friend WithEvents dfStartDate As BrimeDor.Office.Controls.DateFieldControl
    Friend WithEvents ddfPriority As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents txtDescription As BrimeDor.Office.Controls.TextFieldControl
    Friend WithEvents bfResource As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents bfType As BrimeDor.Office.Controls.BrowserFieldControl
End Class
