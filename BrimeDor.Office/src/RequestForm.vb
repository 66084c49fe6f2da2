Imports System.Collections.Specialized

''' <summary>
''' Shows the server's new-request page, with the document and the prefilled values as its URL
''' parameters, so the user can make the follow-up request of a saved document.
''' </summary>
Public Class RequestForm
    Inherits Form

    Private ReadOnly _browser As New WebBrowser With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = OfficeCore.Term.String(16, "Request")
        Size = New Size(900, 700)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(_browser)
    End Sub

    Public Property ServerURL As String
    Public ReadOnly Property UrlParameters As New NameValueCollection()

    ''' <summary>The request page with the parameters: ServerURL + "docs/WflRequest.aspx?BCAction=0&amp;DocID=..."</summary>
    Public ReadOnly Property RequestUrl As String
        Get
            Dim url As New Text.StringBuilder(ServerURL)
            If Not ServerURL.EndsWith("/") Then url.Append("/")
            url.Append("docs/WflRequest.aspx?BCAction=0")
            For Each name As String In UrlParameters
                url.Append("&").Append(name).Append("=").Append(UrlParameters(name))
            Next
            Return url.ToString()
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        _browser.Navigate(RequestUrl)
    End Sub

End Class
