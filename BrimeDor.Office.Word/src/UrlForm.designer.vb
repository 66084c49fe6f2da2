Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UrlForm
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UrlForm))
        Me.cmdLink = New System.Windows.Forms.Button()
        Me.cmdFavorites = New System.Windows.Forms.Button()
        Me.cmdContinue = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmbTarget = New BrimeDor.Office.Controls.DropDownFieldControl()
        Me.txtURL = New BrimeDor.Office.Controls.TextFieldControl()
        Me.txtLink = New BrimeDor.Office.Controls.TextFieldControl()
        Me.SuspendLayout()
        '
        'cmdLink
        '
        Me.cmdLink.AutoEllipsis = True
        Me.cmdLink.Location = New System.Drawing.Point(18, 96)
        Me.cmdLink.Name = "cmdLink"
        Me.cmdLink.Size = New System.Drawing.Size(100, 23)
        Me.cmdLink.TabIndex = 3
        Me.cmdLink.Text = "&Link"
        Me.cmdLink.UseVisualStyleBackColor = True
        '
        'cmdFavorites
        '
        Me.cmdFavorites.AutoEllipsis = True
        Me.cmdFavorites.Location = New System.Drawing.Point(127, 96)
        Me.cmdFavorites.Name = "cmdFavorites"
        Me.cmdFavorites.Size = New System.Drawing.Size(100, 23)
        Me.cmdFavorites.TabIndex = 4
        Me.cmdFavorites.Text = "&Add: Favorites"
        Me.cmdFavorites.UseVisualStyleBackColor = True
        '
        'cmdContinue
        '
        Me.cmdContinue.AutoEllipsis = True
        Me.cmdContinue.Location = New System.Drawing.Point(234, 96)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.Size = New System.Drawing.Size(100, 23)
        Me.cmdContinue.TabIndex = 5
        Me.cmdContinue.Text = "Con&tinue"
        Me.cmdContinue.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.AutoEllipsis = True
        Me.cmdCancel.Location = New System.Drawing.Point(342, 96)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmbTarget
        '
        Me.cmbTarget.AlwaysShowMandatoryIcon = False
        Me.cmbTarget.AutoSize = True
        Me.cmbTarget.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmbTarget.BackColor = System.Drawing.SystemColors.Control
        Me.cmbTarget.Caption = "Window"
        Me.cmbTarget.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTarget.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTarget.DataPropertyAndFieldList = CType(resources.GetObject("cmbTarget.DataPropertyAndFieldList"),System.Collections.Generic.Dictionary(Of String, String))
        Me.cmbTarget.DropDownList = False
        Me.cmbTarget.DropDownTextControl = New System.Drawing.Size(40, 20)
        Me.cmbTarget.DropDownTextFieldIsNumericOnly = False
        Me.cmbTarget.DropDownTextFieldMaxLength = 32767
        Me.cmbTarget.DropDownTextFieldMaxNumericValue = -1
        Me.cmbTarget.DropDownTextFieldText = ""
        Me.cmbTarget.DropdownWidth = 150
        Me.cmbTarget.FieldSize = 150
        Me.cmbTarget.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbTarget.ID = "cmbTarget"
        Me.cmbTarget.Location = New System.Drawing.Point(11, 63)
        Me.cmbTarget.Mandatory = False
        Me.cmbTarget.MandatoryMessage = Nothing
        Me.cmbTarget.MandatoryProvider = Nothing
        Me.cmbTarget.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.cmbTarget.Name = "cmbTarget"
        Me.cmbTarget.OriginalMandatoryState = False
        Me.cmbTarget.ReadOnly = False
        Me.cmbTarget.SelectedDescription = Nothing
        Me.cmbTarget.SelectedIndex = -1
        Me.cmbTarget.SelectedKey = Nothing
        Me.cmbTarget.SelectedValue = Nothing
        Me.cmbTarget.ShowCaption = True
        Me.cmbTarget.Size = New System.Drawing.Size(307, 27)
        Me.cmbTarget.TabIndex = 16
        Me.cmbTarget.ValueTextField = False
        '
        'txtURL
        '
        Me.txtURL.AlwaysShowMandatoryIcon = False
        Me.txtURL.AutoSize = True
        Me.txtURL.BackColor = System.Drawing.SystemColors.Control
        Me.txtURL.Caption = "URL"
        Me.txtURL.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.DataPropertyAndFieldList = CType(resources.GetObject("txtURL.DataPropertyAndFieldList"),System.Collections.Generic.Dictionary(Of String, String))
        Me.txtURL.DockPanels = False
        Me.txtURL.FieldSize = 330
        Me.txtURL.HideCaption = True
        Me.txtURL.ID = "txtURL"
        Me.txtURL.Location = New System.Drawing.Point(11, 36)
        Me.txtURL.Mandatory = False
        Me.txtURL.MandatoryMessage = Nothing
        Me.txtURL.MandatoryProvider = Nothing
        Me.txtURL.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.OriginalMandatoryState = False
        Me.txtURL.ReadOnly = False
        Me.txtURL.ShowButton = False
        Me.txtURL.ShowCaption = True
        Me.txtURL.Size = New System.Drawing.Size(443, 29)
        Me.txtURL.TabIndex = 15
        Me.txtURL.TextFieldMaxLength = 32767
        Me.txtURL.ValidateAs = BrimeDor.Office.Controls.TextFieldControl.InputValidateAs.Text
        '
        'txtLink
        '
        Me.txtLink.AlwaysShowMandatoryIcon = False
        Me.txtLink.AutoSize = True
        Me.txtLink.BackColor = System.Drawing.SystemColors.Control
        Me.txtLink.Caption = "Link Text"
        Me.txtLink.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLink.DataPropertyAndFieldList = CType(resources.GetObject("txtLink.DataPropertyAndFieldList"),System.Collections.Generic.Dictionary(Of String, String))
        Me.txtLink.DockPanels = False
        Me.txtLink.FieldSize = 330
        Me.txtLink.HideCaption = True
        Me.txtLink.ID = "txtLink"
        Me.txtLink.Location = New System.Drawing.Point(11, 12)
        Me.txtLink.Mandatory = False
        Me.txtLink.MandatoryMessage = Nothing
        Me.txtLink.MandatoryProvider = Nothing
        Me.txtLink.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.txtLink.Name = "txtLink"
        Me.txtLink.OriginalMandatoryState = False
        Me.txtLink.ReadOnly = False
        Me.txtLink.ShowButton = False
        Me.txtLink.ShowCaption = True
        Me.txtLink.Size = New System.Drawing.Size(443, 29)
        Me.txtLink.TabIndex = 14
        Me.txtLink.TextFieldMaxLength = 32767
        Me.txtLink.ValidateAs = BrimeDor.Office.Controls.TextFieldControl.InputValidateAs.Text
        '
        'UrlForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 126)
        Me.Controls.Add(Me.cmbTarget)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.txtLink)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdContinue)
        Me.Controls.Add(Me.cmdFavorites)
        Me.Controls.Add(Me.cmdLink)
        Me.Name = "UrlForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmURL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdLink As System.Windows.Forms.Button
    Friend WithEvents cmdFavorites As System.Windows.Forms.Button
    Friend WithEvents cmdContinue As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtLink As BrimeDor.Office.Controls.TextFieldControl
    Friend WithEvents txtURL As BrimeDor.Office.Controls.TextFieldControl
    Friend WithEvents cmbTarget As BrimeDor.Office.Controls.DropDownFieldControl
End Class
