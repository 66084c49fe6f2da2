Imports BrimeDor.Office.PlugInModel

''' <summary>
''' Contact persons in Outlook's task pane: with Action DownloadContacts it shows the download of
''' resources and contacts from the server into Outlook's contacts (DownloadContactForm).
''' </summary>
<PlugIn("ContactPerson", "Action", OfficeApplication.Outlook)> _
Public Class ContactPerson
    Inherits PlugInBase

    Public Sub New()
        Dim attrib As PlugInAttribute = CType(Attribute.GetCustomAttribute(GetType(ContactPerson), GetType(PlugInAttribute)), PlugInAttribute)
        Me.Name = attrib.Name
        Me.Caption = attrib.Name
    End Sub

    Protected Overrides Sub OnStart()
        Me.Size = New Size(ContainerWidth, ContainerHeight)
        If CallParameters IsNot Nothing AndAlso CStr(CallParameters("Action")) = "DownloadContacts" Then
            Dim download As New DownloadContactForm With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None}
            _formWidth = download.Width
            download.Dock = DockStyle.Fill
            Me.Controls.Add(download)
            download.Show()
        End If
    End Sub

    ''' <summary>The width that the download form needs.</summary>
    Private _formWidth As Integer

    ''' <summary>The download is for the user: placed in the task pane, the plug-in brings the pane into view, as wide as its form.</summary>
    Private Sub ContactPerson_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ParentChanged
        Dim pane As CalvetroTaskPaneManager = TryCast(Parent, CalvetroTaskPaneManager)
        If pane Is Nothing Then Return
        pane.ShowCalvetroTaskPane()
        pane.Width = Math.Max(pane.Width, _formWidth)
    End Sub

    Protected Overrides Sub OnBeforeNavigateTo()
        Me.AllowNavigation = True
    End Sub

End Class
