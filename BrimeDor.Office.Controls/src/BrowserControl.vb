''' <summary>
''' Hosts an ExtendedBrowserControl, exposes it as WebBrowser, and re-raises its Close as this
''' control's Close. On load, when an application context exists, it shows a blank page and wraps
''' the browser in a BrowserRemotingProxy.
''' </summary>
Public Class BrowserControl

    Public Event Close()

    Public ReadOnly Property WebBrowser() As ExtendedBrowserControl
        Get
            Return browser
        End Get
    End Property

    Private browserProxy As BrimeDor.Office.Controls.BrowserRemotingProxy = Nothing

    Private Sub BrowserControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsNothing(BrimeDor.Office.Client.ApplicationContext.Current) Then
            Me.browser.Navigate("about:blank")
            Me.browserProxy = New BrimeDor.Office.Controls.BrowserRemotingProxy(Me.browser)
        End If
    End Sub

    Private Sub browser_WBWantsToClose() Handles browser.Close
        RaiseEvent Close()
    End Sub
End Class
