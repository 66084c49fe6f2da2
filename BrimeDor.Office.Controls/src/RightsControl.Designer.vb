<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RightsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BrimeDor.Office.Controls.RightsControl))
        Me.dropDownCostCenterGroup = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.browseFieldCostCenter = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.dropDownReferencePoint = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.dropDownRoleLevel = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.browseFieldRole = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.browseFieldOwner = New BrimeDor.Office.Controls.BrowserFieldControl()
        Me.dropDownRights = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.SuspendLayout()
        '
        'dropDownCostCenterGroup
        '
        Me.dropDownCostCenterGroup.AlternateMandatoryProvider = Nothing
        Me.dropDownCostCenterGroup.AlwaysShowMandatoryIcon = False
        Me.dropDownCostCenterGroup.AutoSize = True
        Me.dropDownCostCenterGroup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dropDownCostCenterGroup.BackColor = System.Drawing.Color.Transparent
        Me.dropDownCostCenterGroup.Caption = "Cost center group"
        Me.dropDownCostCenterGroup.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.dropDownCostCenterGroup.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dropDownCostCenterGroup.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dropDownCostCenterGroup.DataPropertyAndFieldList = CType(resources.GetObject("dropDownCostCenterGroup.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dropDownCostCenterGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.dropDownCostCenterGroup.DropDownList = False
        Me.dropDownCostCenterGroup.DropDownTextControl = New System.Drawing.Size(100, 21)
        Me.dropDownCostCenterGroup.DropDownTextFieldIsNumericOnly = False
        Me.dropDownCostCenterGroup.DropDownTextFieldMaxLength = 32767
        Me.dropDownCostCenterGroup.DropDownTextFieldMaxNumericValue = -1
        Me.dropDownCostCenterGroup.DropDownTextFieldText = ""
        Me.dropDownCostCenterGroup.DropdownWidth = 120
        Me.dropDownCostCenterGroup.FieldSize = 120
        Me.dropDownCostCenterGroup.ID = Nothing
        Me.dropDownCostCenterGroup.Location = New System.Drawing.Point(0, 189)
        Me.dropDownCostCenterGroup.Mandatory = False
        Me.dropDownCostCenterGroup.MandatoryMessage = Nothing
        Me.dropDownCostCenterGroup.MandatoryProvider = Nothing
        Me.dropDownCostCenterGroup.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.dropDownCostCenterGroup.Name = "dropDownCostCenterGroup"
        Me.dropDownCostCenterGroup.OriginalMandatoryState = False
        Me.dropDownCostCenterGroup.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.dropDownCostCenterGroup.ReadOnly = False
        Me.dropDownCostCenterGroup.SelectedDescription = Nothing
        Me.dropDownCostCenterGroup.SelectedIndex = -1
        Me.dropDownCostCenterGroup.SelectedKey = Nothing
        Me.dropDownCostCenterGroup.SelectedValue = Nothing
        Me.dropDownCostCenterGroup.ShowCaption = True
        Me.dropDownCostCenterGroup.Size = New System.Drawing.Size(239, 34)
        Me.dropDownCostCenterGroup.TabIndex = 20
        Me.dropDownCostCenterGroup.UseAlternateMandatoryProvider = False
        Me.dropDownCostCenterGroup.ValueTextField = False
        Me.dropDownCostCenterGroup.Visible = False
        '
        'browseFieldCostCenter
        '
        Me.browseFieldCostCenter.AlternateMandatoryProvider = Nothing
        Me.browseFieldCostCenter.AlwaysShowMandatoryIcon = False
        Me.browseFieldCostCenter.AutoSize = True
        Me.browseFieldCostCenter.BackColor = System.Drawing.Color.Transparent
        Me.browseFieldCostCenter.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.ButtonDescription
        Me.browseFieldCostCenter.BrowseUrl = Nothing
        Me.browseFieldCostCenter.Caption = "Cost center"
        Me.browseFieldCostCenter.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.browseFieldCostCenter.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.browseFieldCostCenter.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.browseFieldCostCenter.Code = Nothing
        Me.browseFieldCostCenter.DataPropertyAndFieldList = CType(resources.GetObject("browseFieldCostCenter.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.browseFieldCostCenter.Description = ""
        Me.browseFieldCostCenter.DescriptionBoxWidth = 1975
        Me.browseFieldCostCenter.Dock = System.Windows.Forms.DockStyle.Top
        Me.browseFieldCostCenter.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.browseFieldCostCenter.ExtraCode = Nothing
        Me.browseFieldCostCenter.ID = Nothing
        Me.browseFieldCostCenter.Location = New System.Drawing.Point(0, 160)
        Me.browseFieldCostCenter.Mandatory = False
        Me.browseFieldCostCenter.MandatoryMessage = Nothing
        Me.browseFieldCostCenter.MandatoryProvider = Nothing
        Me.browseFieldCostCenter.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.browseFieldCostCenter.Name = "browseFieldCostCenter"
        Me.browseFieldCostCenter.OriginalMandatoryState = False
        Me.browseFieldCostCenter.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.browseFieldCostCenter.ParamBrowser = CType(resources.GetObject("browseFieldCostCenter.ParamBrowser"), System.Collections.ArrayList)
        Me.browseFieldCostCenter.ParamControlIdBrowser = CType(resources.GetObject("browseFieldCostCenter.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.browseFieldCostCenter.ParamControlIdKey = Nothing
        Me.browseFieldCostCenter.ParamExtra = Nothing
        Me.browseFieldCostCenter.ReadOnly = False
        Me.browseFieldCostCenter.ShowCaption = True
        Me.browseFieldCostCenter.Size = New System.Drawing.Size(239, 29)
        Me.browseFieldCostCenter.TabIndex = 19
        Me.browseFieldCostCenter.TextBoxWidth = 119
        Me.browseFieldCostCenter.UseAlternateMandatoryProvider = False
        Me.browseFieldCostCenter.UseParamExtra = False
        Me.browseFieldCostCenter.Visible = False
        '
        'dropDownReferencePoint
        '
        Me.dropDownReferencePoint.AlternateMandatoryProvider = Nothing
        Me.dropDownReferencePoint.AlwaysShowMandatoryIcon = False
        Me.dropDownReferencePoint.AutoSize = True
        Me.dropDownReferencePoint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dropDownReferencePoint.BackColor = System.Drawing.Color.Transparent
        Me.dropDownReferencePoint.Caption = "Reference point"
        Me.dropDownReferencePoint.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.dropDownReferencePoint.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dropDownReferencePoint.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dropDownReferencePoint.DataPropertyAndFieldList = CType(resources.GetObject("dropDownReferencePoint.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dropDownReferencePoint.Dock = System.Windows.Forms.DockStyle.Top
        Me.dropDownReferencePoint.DropDownList = False
        Me.dropDownReferencePoint.DropDownTextControl = New System.Drawing.Size(100, 21)
        Me.dropDownReferencePoint.DropDownTextFieldIsNumericOnly = False
        Me.dropDownReferencePoint.DropDownTextFieldMaxLength = 32767
        Me.dropDownReferencePoint.DropDownTextFieldMaxNumericValue = -1
        Me.dropDownReferencePoint.DropDownTextFieldText = ""
        Me.dropDownReferencePoint.DropdownWidth = 120
        Me.dropDownReferencePoint.FieldSize = 120
        Me.dropDownReferencePoint.ID = Nothing
        Me.dropDownReferencePoint.Location = New System.Drawing.Point(0, 126)
        Me.dropDownReferencePoint.Mandatory = False
        Me.dropDownReferencePoint.MandatoryMessage = Nothing
        Me.dropDownReferencePoint.MandatoryProvider = Nothing
        Me.dropDownReferencePoint.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.dropDownReferencePoint.Name = "dropDownReferencePoint"
        Me.dropDownReferencePoint.OriginalMandatoryState = False
        Me.dropDownReferencePoint.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.dropDownReferencePoint.ReadOnly = False
        Me.dropDownReferencePoint.SelectedDescription = Nothing
        Me.dropDownReferencePoint.SelectedIndex = -1
        Me.dropDownReferencePoint.SelectedKey = Nothing
        Me.dropDownReferencePoint.SelectedValue = Nothing
        Me.dropDownReferencePoint.ShowCaption = True
        Me.dropDownReferencePoint.Size = New System.Drawing.Size(239, 34)
        Me.dropDownReferencePoint.TabIndex = 18
        Me.dropDownReferencePoint.UseAlternateMandatoryProvider = False
        Me.dropDownReferencePoint.ValueTextField = False
        Me.dropDownReferencePoint.Visible = False
        '
        'dropDownRoleLevel
        '
        Me.dropDownRoleLevel.AlternateMandatoryProvider = Nothing
        Me.dropDownRoleLevel.AlwaysShowMandatoryIcon = False
        Me.dropDownRoleLevel.AutoSize = True
        Me.dropDownRoleLevel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dropDownRoleLevel.BackColor = System.Drawing.Color.Transparent
        Me.dropDownRoleLevel.Caption = "Role level"
        Me.dropDownRoleLevel.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.dropDownRoleLevel.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dropDownRoleLevel.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dropDownRoleLevel.DataPropertyAndFieldList = CType(resources.GetObject("dropDownRoleLevel.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dropDownRoleLevel.Dock = System.Windows.Forms.DockStyle.Top
        Me.dropDownRoleLevel.DropDownList = False
        Me.dropDownRoleLevel.DropDownTextControl = New System.Drawing.Size(100, 21)
        Me.dropDownRoleLevel.DropDownTextFieldIsNumericOnly = False
        Me.dropDownRoleLevel.DropDownTextFieldMaxLength = 32767
        Me.dropDownRoleLevel.DropDownTextFieldMaxNumericValue = -1
        Me.dropDownRoleLevel.DropDownTextFieldText = ""
        Me.dropDownRoleLevel.DropdownWidth = 120
        Me.dropDownRoleLevel.FieldSize = 120
        Me.dropDownRoleLevel.ID = Nothing
        Me.dropDownRoleLevel.Location = New System.Drawing.Point(0, 92)
        Me.dropDownRoleLevel.Mandatory = False
        Me.dropDownRoleLevel.MandatoryMessage = Nothing
        Me.dropDownRoleLevel.MandatoryProvider = Nothing
        Me.dropDownRoleLevel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.dropDownRoleLevel.Name = "dropDownRoleLevel"
        Me.dropDownRoleLevel.OriginalMandatoryState = False
        Me.dropDownRoleLevel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.dropDownRoleLevel.ReadOnly = False
        Me.dropDownRoleLevel.SelectedDescription = Nothing
        Me.dropDownRoleLevel.SelectedIndex = -1
        Me.dropDownRoleLevel.SelectedKey = Nothing
        Me.dropDownRoleLevel.SelectedValue = Nothing
        Me.dropDownRoleLevel.ShowCaption = True
        Me.dropDownRoleLevel.Size = New System.Drawing.Size(239, 34)
        Me.dropDownRoleLevel.TabIndex = 17
        Me.dropDownRoleLevel.UseAlternateMandatoryProvider = False
        Me.dropDownRoleLevel.ValueTextField = False
        Me.dropDownRoleLevel.Visible = False
        '
        'browseFieldRole
        '
        Me.browseFieldRole.AlternateMandatoryProvider = Nothing
        Me.browseFieldRole.AlwaysShowMandatoryIcon = False
        Me.browseFieldRole.AutoSize = True
        Me.browseFieldRole.BackColor = System.Drawing.Color.Transparent
        Me.browseFieldRole.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.ButtonDescription
        Me.browseFieldRole.BrowseUrl = Nothing
        Me.browseFieldRole.Caption = "Role"
        Me.browseFieldRole.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.browseFieldRole.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.browseFieldRole.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.browseFieldRole.Code = Nothing
        Me.browseFieldRole.DataPropertyAndFieldList = CType(resources.GetObject("browseFieldRole.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.browseFieldRole.Description = ""
        Me.browseFieldRole.DescriptionBoxWidth = 1975
        Me.browseFieldRole.Dock = System.Windows.Forms.DockStyle.Top
        Me.browseFieldRole.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.browseFieldRole.ExtraCode = Nothing
        Me.browseFieldRole.ID = Nothing
        Me.browseFieldRole.Location = New System.Drawing.Point(0, 63)
        Me.browseFieldRole.Mandatory = False
        Me.browseFieldRole.MandatoryMessage = Nothing
        Me.browseFieldRole.MandatoryProvider = Nothing
        Me.browseFieldRole.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.browseFieldRole.Name = "browseFieldRole"
        Me.browseFieldRole.OriginalMandatoryState = False
        Me.browseFieldRole.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.browseFieldRole.ParamBrowser = CType(resources.GetObject("browseFieldRole.ParamBrowser"), System.Collections.ArrayList)
        Me.browseFieldRole.ParamControlIdBrowser = CType(resources.GetObject("browseFieldRole.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.browseFieldRole.ParamControlIdKey = Nothing
        Me.browseFieldRole.ParamExtra = Nothing
        Me.browseFieldRole.ReadOnly = False
        Me.browseFieldRole.ShowCaption = True
        Me.browseFieldRole.Size = New System.Drawing.Size(239, 29)
        Me.browseFieldRole.TabIndex = 16
        Me.browseFieldRole.TextBoxWidth = 119
        Me.browseFieldRole.UseAlternateMandatoryProvider = False
        Me.browseFieldRole.UseParamExtra = False
        Me.browseFieldRole.Visible = False
        '
        'browseFieldOwner
        '
        Me.browseFieldOwner.AlternateMandatoryProvider = Nothing
        Me.browseFieldOwner.AlwaysShowMandatoryIcon = False
        Me.browseFieldOwner.AutoSize = True
        Me.browseFieldOwner.BackColor = System.Drawing.Color.Transparent
        Me.browseFieldOwner.BrowserFieldLayout = BrimeDor.Office.Controls.BrowserFieldLayout.ButtonDescription
        Me.browseFieldOwner.BrowseUrl = Nothing
        Me.browseFieldOwner.Caption = "Owner"
        Me.browseFieldOwner.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.browseFieldOwner.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.browseFieldOwner.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.browseFieldOwner.Code = Nothing
        Me.browseFieldOwner.DataPropertyAndFieldList = CType(resources.GetObject("browseFieldOwner.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.browseFieldOwner.Description = ""
        Me.browseFieldOwner.DescriptionBoxWidth = 1975
        Me.browseFieldOwner.Dock = System.Windows.Forms.DockStyle.Top
        Me.browseFieldOwner.Entity = BrimeDor.Office.Controls.StandardBrowser.Empty
        Me.browseFieldOwner.ExtraCode = Nothing
        Me.browseFieldOwner.ID = Nothing
        Me.browseFieldOwner.Location = New System.Drawing.Point(0, 34)
        Me.browseFieldOwner.Mandatory = False
        Me.browseFieldOwner.MandatoryMessage = Nothing
        Me.browseFieldOwner.MandatoryProvider = Nothing
        Me.browseFieldOwner.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.browseFieldOwner.Name = "browseFieldOwner"
        Me.browseFieldOwner.OriginalMandatoryState = False
        Me.browseFieldOwner.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.browseFieldOwner.ParamBrowser = CType(resources.GetObject("browseFieldOwner.ParamBrowser"), System.Collections.ArrayList)
        Me.browseFieldOwner.ParamControlIdBrowser = CType(resources.GetObject("browseFieldOwner.ParamControlIdBrowser"), System.Collections.ArrayList)
        Me.browseFieldOwner.ParamControlIdKey = Nothing
        Me.browseFieldOwner.ParamExtra = Nothing
        Me.browseFieldOwner.ReadOnly = False
        Me.browseFieldOwner.ShowCaption = True
        Me.browseFieldOwner.Size = New System.Drawing.Size(239, 29)
        Me.browseFieldOwner.TabIndex = 15
        Me.browseFieldOwner.TextBoxWidth = 119
        Me.browseFieldOwner.UseAlternateMandatoryProvider = False
        Me.browseFieldOwner.UseParamExtra = False
        Me.browseFieldOwner.Visible = False
        '
        'dropDownRights
        '
        Me.dropDownRights.AlternateMandatoryProvider = Nothing
        Me.dropDownRights.AlwaysShowMandatoryIcon = False
        Me.dropDownRights.AutoSize = True
        Me.dropDownRights.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dropDownRights.BackColor = System.Drawing.Color.Transparent
        Me.dropDownRights.Caption = "Rights"
        Me.dropDownRights.CaptionAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.dropDownRights.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dropDownRights.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dropDownRights.DataPropertyAndFieldList = CType(resources.GetObject("dropDownRights.DataPropertyAndFieldList"), System.Collections.Generic.Dictionary(Of String, String))
        Me.dropDownRights.Dock = System.Windows.Forms.DockStyle.Top
        Me.dropDownRights.DropDownList = False
        Me.dropDownRights.DropDownTextControl = New System.Drawing.Size(100, 21)
        Me.dropDownRights.DropDownTextFieldIsNumericOnly = False
        Me.dropDownRights.DropDownTextFieldMaxLength = 32767
        Me.dropDownRights.DropDownTextFieldMaxNumericValue = -1
        Me.dropDownRights.DropDownTextFieldText = ""
        Me.dropDownRights.DropdownWidth = 120
        Me.dropDownRights.FieldSize = 120
        Me.dropDownRights.ID = Nothing
        Me.dropDownRights.Location = New System.Drawing.Point(0, 0)
        Me.dropDownRights.Mandatory = False
        Me.dropDownRights.MandatoryMessage = Nothing
        Me.dropDownRights.MandatoryProvider = Nothing
        Me.dropDownRights.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.dropDownRights.Name = "dropDownRights"
        Me.dropDownRights.OriginalMandatoryState = False
        Me.dropDownRights.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.dropDownRights.ReadOnly = False
        Me.dropDownRights.SelectedDescription = Nothing
        Me.dropDownRights.SelectedIndex = -1
        Me.dropDownRights.SelectedKey = Nothing
        Me.dropDownRights.SelectedValue = Nothing
        Me.dropDownRights.ShowCaption = True
        Me.dropDownRights.Size = New System.Drawing.Size(239, 34)
        Me.dropDownRights.TabIndex = 14
        Me.dropDownRights.UseAlternateMandatoryProvider = False
        Me.dropDownRights.ValueTextField = False
        '
        'RightsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.dropDownCostCenterGroup)
        Me.Controls.Add(Me.browseFieldCostCenter)
        Me.Controls.Add(Me.dropDownReferencePoint)
        Me.Controls.Add(Me.dropDownRoleLevel)
        Me.Controls.Add(Me.browseFieldRole)
        Me.Controls.Add(Me.browseFieldOwner)
        Me.Controls.Add(Me.dropDownRights)
        Me.DoubleBuffered = True
        Me.Name = "RightsControl"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 8)
        Me.Size = New System.Drawing.Size(239, 231)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dropDownCostCenterGroup As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents browseFieldCostCenter As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents dropDownReferencePoint As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents dropDownRoleLevel As BrimeDor.Office.Controls.DropDownFieldControl
    Friend WithEvents browseFieldRole As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents browseFieldOwner As BrimeDor.Office.Controls.BrowserFieldControl
    Friend WithEvents dropDownRights As BrimeDor.Office.Controls.DropDownFieldControl
End Class
