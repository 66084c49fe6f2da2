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
            Dim download As New DownloadContactForm With {.TopLevel = False, .FormBorderStyle = FormBorderStyle.None, .Dock = DockStyle.Fill}
            Me.Controls.Add(download)
            download.Show()
        End If
    End Sub

    Protected Overrides Sub OnBeforeNavigateTo()
        Me.AllowNavigation = True
    End Sub

End Class
