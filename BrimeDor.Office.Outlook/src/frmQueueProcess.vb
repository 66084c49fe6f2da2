' Asks the user at exit whether to stop while messages are still queued for upload. All captions
' come from Term.String lookups with English fallback text. A timer refreshes the pending count
' and closes the form by itself once the queue is empty. The close button lets the user give up
' the remaining uploads.
Imports BrimeDor.Office.OfficeCore

Public Class frmQueueProcess

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cParams As CreateParams = MyBase.CreateParams
            ' Adds a class style bit to the window's base creation parameters before the form's
            ' window is created.
            cParams.ClassStyle = cParams.ClassStyle Or &H200
            Return cParams
        End Get
    End Property


    Private Sub frmQueueProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Term.String(&H867E, "Calvetro Synergy Enterprise")
        lblMessage.Text = Term.String(&H9A28, "There are messages pending to be uploaded to Calvetro Synergy Enterprise. Do you want to exit Outlook and stop this process?")
        lblCountMessage.Text = Term.String(&H9A2A, "Number of pending messages") + ":"
        btnClose.Text = Term.String(&H9A29, "Exit and stop upload")

        ' The timer starts only when a folder manager exists, because the tick handler reads its
        ' queue without a check.
        If Not FolderManager.Instance Is Nothing Then
            lblCount.Text = FolderManager.Instance.Queue.Length.ToString()
            Me.TimerCheck.Enabled = True
        End If

    End Sub

    Private Sub TimerCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCheck.Tick
        lblCount.Text = FolderManager.Instance.Queue.Length.ToString()

        ' The comparison uses the label text just set from the queue length, so the form closes as
        ' soon as that length is zero.
        If lblCount.Text = "0" Then
            Me.Close()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub picIcon_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picIcon.Paint
        ' Draws the standard information icon at the picture box's top-left corner on every
        ' repaint.
        e.Graphics.DrawIcon(System.Drawing.SystemIcons.Information, 0, 0)
    End Sub
End Class
