''' <summary>
''' Shows a dialog whose title and message come from frmWizard's shared resource manager, and closes
''' when OK is clicked.
''' </summary>
Public Class frmLater

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmLater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = frmWizard.resManager.GetString("later_title")
        lblLaterContent.Text = frmWizard.resManager.GetString("later_content")
        ' Focusing OK on load lets the keyboard dismiss the dialog right away.
        btnOK.Select()
        btnOK.Focus()
    End Sub
End Class
