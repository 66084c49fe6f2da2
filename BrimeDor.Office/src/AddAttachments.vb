''' <summary>
''' Hidden host form that opens the portal file browser and hands the pick back through Value and
''' DialogResult.
''' </summary>
Public Class AddAttachments


    Public Value As Controls.BrowserControlReturnedValue

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub AddAttachments_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Visible = False

        Dim browseControl As New Controls.BrowseControl

        With browseControl

            Dim url As New System.Text.StringBuilder

            With url

                .Append(OfficeCore.Setting.DefaultWebSite)

                ' A slash is added only when missing, so "galnenix" and "galnenix/" both give
                ' "galnenix/docs/SysBrowserSpawn.aspx".
                If Not OfficeCore.Setting.DefaultWebSite.EndsWith("/") Then
                    .Append("/")
                End If

                .Append("docs/SysBrowserSpawn.aspx")

            End With

            .NoClear = False

            .Browse(url.ToString, BrimeDor.Office.Controls.StandardBrowser.Attachments, Common.Constants.MSOUTLOOK)

            If (.IsCanceled = False) Then
                ' Value is set only when the browse was not canceled; on cancel it keeps whatever
                ' it held before.
                Value = .Value
                Me.DialogResult = Windows.Forms.DialogResult.OK

                Me.Close()
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

                Me.Close()
            End If

        End With

    End Sub
End Class
