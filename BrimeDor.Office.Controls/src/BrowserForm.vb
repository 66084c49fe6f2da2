' Hosts a web browser in a dialog and closes the dialog when navigation reaches one of two pages
' or when the hosted browser raises its Close event. Load locks down the browser (no drop, context
' menu or shortcuts, filling the form) and builds the window title from a localized term plus
' optional header text and ID. The Navigated handler is attached only at the end of Load, so
' navigations before then never close the form.
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Globalization
Imports BrimeDor.Office.Client.Security


Public Class BrowserForm

    Public ReadOnly Property WebBrowser() As ExtendedBrowserControl
        Get
            Return browser.WebBrowser
        End Get
    End Property

    Public Property FormHeaderText() As String
    Public Property FormHeaderID() As String

    Private Sub BrowserForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With browser.WebBrowser
            .IsAccessible = False
            .AllowNavigation = True
            .AllowWebBrowserDrop = False
            .IsWebBrowserContextMenuEnabled = False
            .WebBrowserShortcutsEnabled = False
            .Dock = DockStyle.Fill
        End With

        With Me
            .StartPosition = FormStartPosition.CenterParent
            .Width = 800
            .Height = 600
            .MinimizeBox = True
            .MaximizeBox = True
            .AllowDrop = False
            .BackColor = Color.Gray
            .Name = "Preview"
            .Text = TermManager.GetString(34430, "Synergy Enterprise")
            ' Example: term "Synergy Enterprise", header "Order", ID "42" gives "Synergy
            ' Enterprise: Order - 42". The ID is added only when header text is present, and Len
            ' treats Nothing as 0.
            If (Len(FormHeaderText) > 0) Then
                .Text = .Text & ": " & FormHeaderText

                If (Len(FormHeaderID) > 0) Then
                    .Text = .Text & " - " & FormHeaderID
                End If
            End If
        End With
        AddHandler browser.WebBrowser.Navigated, AddressOf browser_Navigated
    End Sub


    Private Sub browser_Navigated()
        Dim browserdoc As HtmlDocument = browser.WebBrowser.Document
        If Not browserdoc Is Nothing Then
            ' Substring test on the path, so any path containing either name, in any folder, also
            ' closes the form.
            If browserdoc.Url.AbsolutePath.Contains("Home.aspx") OrElse browserdoc.Url.AbsolutePath.Contains("DocNews.aspx") Then
                Me.Close()
            End If
        End If
    End Sub
    Private Sub browser_CloseBrowser() Handles browser.Close
        Me.Close()
    End Sub


End Class
