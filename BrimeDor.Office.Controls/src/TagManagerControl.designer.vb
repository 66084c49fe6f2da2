<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TagManagerControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TagManagerControl))
        Me.Label = New System.Windows.Forms.Label()
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.pnlTagList = New System.Windows.Forms.Panel()
        Me.TagList = New TagControlList()
        Me.pnlLabel.SuspendLayout()
        Me.pnlTagList.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' Label
        ' 
        resources.ApplyResources(Me.Label, "Label")
        Me.Label.MaximumSize = New System.Drawing.Size(0, 21)
        Me.Label.Name = "Label"
        ' 
        ' pnlLabel
        ' 
        Me.pnlLabel.Controls.Add(Me.Label)
        resources.ApplyResources(Me.pnlLabel, "pnlLabel")
        Me.pnlLabel.Name = "pnlLabel"
        ' 
        ' pnlTagList
        ' 
        resources.ApplyResources(Me.pnlTagList, "pnlTagList")
        Me.pnlTagList.Controls.Add(Me.TagList)
        Me.pnlTagList.MinimumSize = New System.Drawing.Size(0, 21)
        Me.pnlTagList.Name = "pnlTagList"
        ' 
        ' TagList
        ' 
        Me.TagList.AllowTagRemoval = True
        resources.ApplyResources(Me.TagList, "TagList")
        Me.TagList.BackColor = System.Drawing.Color.Transparent
        Me.TagList.MinimumSize = New System.Drawing.Size(0, 21)
        Me.TagList.Name = "TagList"
        Me.TagList.ParentPanel = Nothing
        Me.TagList.RemoveButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TagList.RemoveButtonForeColor = System.Drawing.SystemColors.ControlText
        Me.TagList.ShowHandCursor = True
        Me.TagList.ShowRemoveButton = True
        Me.TagList.ShowRemoveButtonAsImage = False
        Me.TagList.ShowSeparator = True
        Me.TagList.ShowUnderline = False
        Me.TagList.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TagList.TextForeColor = System.Drawing.SystemColors.ControlText
        ' 
        ' TagManagerControl
        ' 
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlTagList)
        Me.Controls.Add(Me.pnlLabel)
        Me.Name = "TagManagerControl"
        Me.pnlLabel.ResumeLayout(False)
        Me.pnlTagList.ResumeLayout(False)
        Me.pnlTagList.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
    Friend WithEvents TagList As TagControlList
    Friend WithEvents pnlTagList As System.Windows.Forms.Panel
End Class
