' Dialog for editing a hyperlink's display text and address. The caller sets Link, URL and
' ShowParent before showing it, and reads Link, URL and PressedButton after it closes. On load,
' the dialog fills its text boxes from those fields. Each button copies the edited text back,
' records a one-letter code ("C", "T", "F" or "L") and closes. The Link button also inserts the
' hyperlink at the current Word selection. Favorites instead posts the pair to the configured web
' site and closes only if the server answers OK.
Imports System.Net
Imports System.Windows.Forms
Imports System.Xml
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Utils
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office
Partial Public Class UrlForm
    Private sLink As String
    Private sURL As String
    ''' <summary>
    ''' Any positive value selects the compact layout without the target list. Zero or negative
    ''' shows the full layout.
    ''' </summary>
    Private iShowParent As Int16
    Private sButton As String
    ''' <summary>
    ''' Frame target passed to AddLink. Only cmdLink_Click sets it.
    ''' </summary>
    Private sTarget As String

    ' Properties
    Public Property Link() As String
        Set(ByVal Value As String)
            sLink = Value
        End Set
        Get
            Link = sLink
        End Get
    End Property

    Public Property URL() As String
        Set(ByVal Value As String)
            sURL = Value
        End Set
        Get
            URL = sURL
        End Get
    End Property

    Public Property ShowParent() As Short
        Set(ByVal Value As Short)
            iShowParent = Value
        End Set
        Get
            ShowParent = iShowParent
        End Get
    End Property

    Public ReadOnly Property PressedButton() As String
        Get
            PressedButton = sButton
        End Get
    End Property

    Private Sub frmURL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = TermManager.GetString(2973, "Link") + ": " + TermManager.GetString(8642, "Information")
        txtLink.Caption = TermManager.GetString(2973, "Link") + ": " + TermManager.GetString(8893, "Text")
        cmbTarget.Caption = TermManager.GetString(8435, "Page")

        cmdLink.Text = TermManager.GetString(2973, "Link")
        cmdFavorites.Text = TermManager.GetString(8343, "Add") + ": " + TermManager.GetString(848, "Favorites")
        cmdContinue.Text = TermManager.GetString(3949, "Continue")
        cmdCancel.Text = TermManager.GetString(1021, "Cancel")
        txtLink.Text = sLink
        txtURL.Text = sURL
        ' With the target list hidden, the buttons move up to Top 70 and the form shrinks to
        ' height 130 so no empty gap remains. Continue is also disabled in this mode.
        If iShowParent > 0 Then ' Subject
            cmbTarget.Visible = False
            cmdContinue.Enabled = False
            cmdLink.Top = 70
            cmdFavorites.Top = 70
            cmdContinue.Top = 70
            cmdCancel.Top = 70
            Me.Height = 130
        Else
            cmbTarget.Visible = True
            cmdContinue.Enabled = True
        End If
        ' Favorites needs the default web site to build its request URL, so the button stays
        ' disabled when that setting is empty.
        cmdFavorites.Enabled = (Len(OfficeCore.Setting.DefaultWebSite(False)) > 0)
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Cancel still copies the edited text back, so Link and URL hold the edits even here.
            ' Callers must check PressedButton = "C" to ignore them.
            sLink = txtLink.Text
            sURL = txtURL.Text
            sButton = "C"
            Me.Close()
        Catch ex As Exception
            PrintErr(ex)
        End Try
    End Sub
    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        Try
            sLink = txtLink.Text
            sURL = txtURL.Text
            sButton = "T"
            Me.Close()
        Catch ex As Exception
            PrintErr(ex)
        End Try
    End Sub
    Private Sub cmdFavorites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFavorites.Click
        Dim httpResponse As HttpWebResponse
        Dim sRequest As String
        Dim objDom As XmlDocument
        ' When login does not succeed, nothing happens and the form stays open.
        If OfficeCore.DoLogIn() Then
            Try
                ' Both values are URL-encoded so characters such as "&" or spaces in the text
                ' cannot split the query string. The leading "&" lets this fragment follow
                ' "BCAction=2" directly.
                sRequest = "&Description=" + UrlCreator.URLEncode(txtLink.Text) + "&URL=" + UrlCreator.URLEncode(txtURL.Text)

                ' Adds "/" only when the site lacks one. For example, "srv/galnenix" and "srv/galnenix/"
                ' both give "srv/galnenix/docs/SysFavorite.aspx?BCAction=2&Description=...".
                sRequest = OfficeCore.Setting.DefaultWebSite(False) & IIf(Strings.Right(OfficeCore.Setting.DefaultWebSite(False), 1) = "/", _
                    String.Empty, "/") & "docs/SysFavorite.aspx?BCAction=2" & sRequest

                objDom = New XmlDocument()
                ' The status of this response decides whether the form closes. An exception here
                ' goes to PrintErr, leaving the form open and the fields unchanged.
                httpResponse = Utils.WebUtil.Send(sRequest)

                sLink = txtLink.Text
                ' After a favourite is saved, URL holds "&" escaped as "&amp;", unlike the other
                ' buttons.
                sURL = Replace(txtURL.Text, "&", "&amp;")
                ' The code is recorded before the status check, so a refused add still leaves
                ' PressedButton as "F" while the form stays open.
                sButton = "F"
                ' Only HttpStatusCode.OK closes the form. Any other status shows a warning and
                ' keeps the dialog open for another try.
                If httpResponse.StatusCode = HttpStatusCode.OK Then
                    MessageBox.Show(TermManager.GetString(848, "Favorites") + " : " + "Added" & ControlChars.CrLf & ControlChars.CrLf & sLink, TermManager.GetString(34430, "Calvetro Synergy Enterprise") + " : " + TermManager.GetString(2973, "Link"), MessageBoxButtons.OK)
                    Me.Close()
                Else
                    MessageBox.Show(TermManager.GetString(848, "Favorites") + " : " + "Unable to add", TermManager.GetString(4467, "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' The response is closed on both status branches.
                httpResponse.Close()
            Catch ex As Exception
                PrintErr(ex)
            End Try
        End If
    End Sub
    Private Sub cmdLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLink.Click
        Try
            ' Empty link text blocks insertion: nothing is copied back and the form stays open.
            If String.IsNullOrEmpty(txtLink.Text) Then
                MessageBox.Show(TermManager.GetString(1795, "Mandatory") + ": " + TermManager.GetString(2973, "Link") + ": " + TermManager.GetString(8893, "Text"), TermManager.GetString(4467, "Error"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                sLink = txtLink.Text
                sURL = txtURL.Text
                sTarget = String.Empty
                ' "Same" leaves the target empty and "Parent" becomes "_Parent". Any other key is
                ' passed to Word unchanged.
                If cmbTarget.SelectedKey = "Same" Then
                ElseIf cmbTarget.SelectedKey = "Parent" Then
                    sTarget = "_Parent"
                Else
                    sTarget = cmbTarget.SelectedKey
                End If
                sButton = "L"
                ' AddLink reads sURL, sLink and sTarget, so it must run after all three are
                ' assigned above.
                Call AddLink()
                Me.Close()
            End If
        Catch ex As Exception
            PrintErr(ex)
        End Try
    End Sub
    Private Sub cmbTarget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTarget.Load
        Dim cmbListItems = cmbTarget
        cmbListItems = Nothing
    End Sub
    Private Sub PrintErr(ByVal ex As Exception)
        ' The message comes from the VB Err object's description and source, separated by a
        ' carriage return.
        MessageBox.Show(Err.Description & Chr(13) & Err.Source, TermManager.GetString(4467, "Error"), MessageBoxButtons.OK)
    End Sub
    ''' <summary>
    ''' Adds a hyperlink over the active document's current selection, using sURL as the address,
    ''' sLink as the display text and sTarget as the frame. The two skipped optional arguments are
    ''' Hyperlinks.Add's SubAddress and ScreenTip.
    ''' </summary>
    Private Sub AddLink()
        Dim objHyper As Microsoft.Office.Interop.Word.Hyperlinks
        objHyper = Globals.CalvetroAddIn.Application.ActiveDocument.Content.Hyperlinks
        objHyper.Add(Globals.CalvetroAddIn.Application.Selection.Range, sURL, , , sLink, sTarget)
        objHyper = Nothing
    End Sub
End Class
