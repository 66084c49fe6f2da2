' A browser form that loads a stored default web site and, while the link checkbox is ticked,
' intercepts each navigation to offer the clicked link to a UrlForm dialog. On Navigating, it
' takes the last path segment of the target URL, finds the anchor in the current page's HTML whose
' href contains it, and extracts the anchor's visible text or, for an image link, its ALT text.
' The button pressed in that dialog decides whether the navigation is cancelled and whether the
' host application is brought to the front. FirstLoad mutes interception from the moment Go starts
' a navigation until DocumentCompleted clears it. Skippages mutes it from the first URL containing
' "Section=" until a navigation targets the "MainWindow" frame.
Imports System.Text.RegularExpressions
Public Class HyperLinkForm
    ''' <summary>
    ''' Set true on Load and false on Disposed, so it shows whether this instance is currently open.
    ''' </summary>
    Public bFormIsRunning As Boolean = False
    Private FirstLoad As Boolean
    Private Skippages As Boolean
    ''' <summary>
    ''' Shared backing field, so every instance of the form sees one stored domain name.
    ''' </summary>
    Private Shared _Domainname As String
    Public Shared Property StoreDomainName() As String
        Get
            Return _Domainname
        End Get
        Set(ByVal value As String)
            _Domainname = value
        End Set
    End Property
    Private Sub HyperLink_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        bFormIsRunning = False
    End Sub
    Private Sub HyperLink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bFormIsRunning = True
        ' Reloaded from settings on every Load, replacing any value assigned earlier through the
        ' shared property.
        StoreDomainName = OfficeCore.Setting.DefaultWebSite(False)
        Me.Text = Client.Globalization.TermManager.GetString("34430", "Calvetro Synergy Enterprise") & " " & Client.Globalization.TermManager.GetString("02973", "Link")
        btnGo.Text = Client.Globalization.TermManager.GetString("00322", "Go")
        btnClose.Text = Client.Globalization.TermManager.GetString("08450", "Close")
        chkIslink.Text = Client.Globalization.TermManager.GetString("02973", "Link")

        ' When a site is stored, Go is called directly, which sets FirstLoad so the startup
        ' navigation opens no link dialog.
        If StoreDomainName <> "" Then
            txtAddress.Text = StoreDomainName
            btnGo_Click(sender, e)
        Else
            browser.GoHome()
        End If

    End Sub
    Private Sub btnForward_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnForward.Click
        Try
            browser.GoForward()
        Catch ex As Exception
            ' Only the message is kept; the original exception type and stack trace are lost.
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBack.Click
        Try
            browser.GoBack()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        Try
            If txtAddress.Text <> "" Then
                browser.Navigate(txtAddress.Text)
            End If
            ' Set even when the address is empty; it stays true until DocumentCompleted, so
            ' Navigating events raised in between skip the link dialog.
            FirstLoad = True
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    Private Sub browser_DocumentCompleted(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles browser.DocumentCompleted
        Dim url As String
        url = eventArgs.Url.ToString
        Try
            ' Shows the URL actually loaded, which can differ from the typed address after a
            ' redirect.
            txtAddress.Text = browser.Url.ToString
            FirstLoad = False
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Sub

    Private Sub browser_Navigating(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles browser.Navigating
        Dim curfoundpos As Short
        Dim url As String
        Dim curhyperlink As Object
        Dim i As Short
        Dim strRegex As String
        Dim strTarget As String
        Dim Txt As String
        Dim strAltText As String
        Dim Link As String
        Dim Reg0 As Regex
        Dim frmHyperLink As UrlForm
        Dim Ex As System.Exception
        url = eventArgs.Url.ToString
        strTarget = eventArgs.TargetFrameName
        Dim cancel As String = CType(eventArgs.Cancel, String)
        Try
            If InStr(url, "Section=") > 0 Then
                Skippages = True
            End If
            ' The operands are joined with And rather than AndAlso, so every condition is
            ' evaluated. The page named in the InStr test never triggers the dialog.
            If (Not FirstLoad) And chkIslink.Checked And (InStr(url, "WflAlertPopup.aspx") = 0) And Not Skippages Then
                curhyperlink = ""

                Txt = url
                Link = url
                If Microsoft.VisualBasic.Right(Link, 1) = "/" Then
                    Link = Mid(Link, 1, Len(Link) - 1)
                End If
                If InStrRev(Link, "/", Len(Link)) > 0 Then
                    Link = Mid(Link, InStrRev(Link, "/", Len(Link)) + 1)
                End If
                ' The segment is rewritten to match the page's innerHTML: "&" as the entity
                ' "&amp;", "?" escaped for the regex, and "%20" as a space. The example becomes
                ' "page.aspx\?id=1&amp;x=2".
                Link = Replace(Link, "&", "&amp;")
                Link = Replace(Link, "?", "\?")
                Link = Replace(Link, "%20", " ")
                ' Group 2 is the rest of the opening tag and group 3 is the anchor content.
                ' Without Singleline, "." stops at line breaks, so a match never spans lines.
                Reg0 = New Regex("(\<A[^>]*" & Link & ")([^>]*\>)(.*)(\<\/A\>)", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                ' With several frames, each frame's body is searched, and the last qualifying
                ' match across all frames wins.
                If browser.Document.DomDocument.Frames.length > 1 Then
                    For i = 0 To browser.Document.DomDocument.Frames.length - 1
                        For Each lmatch As Match In Regex.Matches(browser.Document.DomDocument.Frames(i).Document.Body.innerHTML, Reg0.ToString)
                            ' A match counts only when the text right after the segment is a
                            ' space, quote or ">", so the segment "page" does not match an href of
                            ' "page2.aspx".
                            If Mid(lmatch.Groups(2).Captures(0).ToString, 1, 1) = " " Or Mid(lmatch.Groups(2).Captures(0).ToString, 1, 1) = """" Or Mid(lmatch.Groups(2).Captures(0).ToString, 1, 1) = ">" Then
                                curhyperlink = lmatch.Groups(3).Captures(0).ToString
                                If InStr(1, curhyperlink, "</A>") > 0 Then
                                    ' The greedy group can run on to a later "</A>" on the same
                                    ' line, so the content is cut at the first one.
                                    curhyperlink = Mid(curhyperlink, 1, InStr(1, curhyperlink, "</A>") - 1)
                                End If
                            End If
                        Next
                    Next
                Else
                    ' With a single document, the last match wins.
                    For Each lmatch As Match In Regex.Matches(browser.Document.DomDocument.Body.innerHTML, Reg0.ToString)
                        curhyperlink = lmatch.Groups(3).Captures(0).ToString
                    Next
                End If
                If Len(curhyperlink) > 0 Then
                    'curhyperlink can be invalid link text or a valid image name.  Try HTML text first.
                    strRegex = curhyperlink
                    ' Tags are stripped first; if text remains, it becomes the link text,
                    ' otherwise the ALT attribute of an image is tried.
                    Reg0 = New Regex("<[^>]*>", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                    strRegex = Reg0.Replace(strRegex, "")
                    If Len(strRegex) > 0 Then
                        curhyperlink = strRegex
                    ElseIf InStr(1, curhyperlink, "ALT=", Microsoft.VisualBasic.CompareMethod.Text) > 0 Then
                        strAltText = Mid(curhyperlink, InStr(1, curhyperlink, "ALT=", Microsoft.VisualBasic.CompareMethod.Text) + 4)
                        If Mid(strAltText, 1, 1) = """" Then
                            ' A quoted value is taken up to the closing quote, so ALT="Save file"
                            ' gives "Save file".
                            curhyperlink = Mid(strAltText, 2, InStr(2, strAltText, """") - 2)
                        Else
                            ' An unquoted value is cut at whichever comes first, a space or ">".
                            curfoundpos = InStr(1, strAltText, " ")
                            If curfoundpos = 0 Then
                                curfoundpos = InStr(1, strAltText, ">")
                            ElseIf InStr(1, strAltText, ">") < curfoundpos Then
                                curfoundpos = InStr(1, strAltText, ">")
                            End If
                            curhyperlink = Mid(strAltText, 1, curfoundpos)
                        End If
                    Else
                        curhyperlink = ""
                    End If
                End If

                ' Non-breaking space entities are turned into ordinary spaces before the text is
                ' shown.
                curhyperlink = Replace(curhyperlink, "&nbsp;", " ")
                frmHyperLink = New UrlForm
                If url <> "about:blank" Then
                    frmHyperLink.Link = curhyperlink
                    frmHyperLink.URL = Txt
                    frmHyperLink.ShowParent = 0
                    frmHyperLink.ShowDialog(Me)
                End If
                ' "L" and "C" cancel the browser's navigation; "L" and "F" activate the host
                ' application.
                If frmHyperLink.PressedButton = "L" Or frmHyperLink.PressedButton = "C" Then
                    eventArgs.Cancel = True
                End If
                If frmHyperLink.PressedButton = "L" Or frmHyperLink.PressedButton = "F" Then
                    Globals.CalvetroAddIn.Application.Activate()
                End If

            End If

            ' Skippages is cleared only by a navigation aimed at the frame named "MainWindow".
            If Skippages And strTarget = "MainWindow" Then
                Skippages = False
            End If
        Catch Ex
            Throw New ApplicationException(Ex.Message)
        End Try
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Replaces the window's class style with a fixed value whenever the form's window
            ' handle is created.
            cp.ClassStyle = &H208
            Return cp
        End Get
    End Property

End Class
