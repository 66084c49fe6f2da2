Imports BrimeDor.Office.PlugInModel

''' <summary>
''' Shows a page of the server in the task pane: the preferences page (Action LaunchPreference,
''' Parameter1 the pane, Parameter2 the Office application) or the help page (Action LaunchHelp).
''' </summary>
<PlugIn("WebBrowser", "Action,Parameter1,Parameter2", OfficeApplication.All)> _
Public Class WebBrowser
    Inherits PlugInBase

    Private ReadOnly _browser As New System.Windows.Forms.WebBrowser With {.Dock = DockStyle.Fill}

    Public Sub New()
        Dim attrib As PlugInAttribute = CType(Attribute.GetCustomAttribute(GetType(WebBrowser), GetType(PlugInAttribute)), PlugInAttribute)
        Me.Name = attrib.Name
        Me.Caption = attrib.Name
        Me.Controls.Add(_browser)
    End Sub

    ''' <summary>The page the pane shows.</summary>
    Public ReadOnly Property Address As String

    Protected Overrides Sub OnStart()
        Dim page As New Client.UrlCreator(If(Parameter("Action") = "LaunchHelp", "SysOfficeAddInHelp.aspx", "SysOfficeAddInPreferences.aspx"))
        If Parameter("Parameter1") <> "" Then page.Add("Pane", Parameter("Parameter1"))
        If Parameter("Parameter2") <> "" Then page.Add("Application", Parameter("Parameter2"))
        _Address = OfficeCore.Setting.DefaultWebSite(True) & "docs/" & page.ToString()
        Me.Size = New Size(ContainerWidth, ContainerHeight)
        _browser.Navigate(Address)
    End Sub

    ''' <summary>The page is for the user to see: placed in the task pane, the plug-in brings the pane into view.</summary>
    Private Sub WebBrowser_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ParentChanged
        TryCast(Parent, CalvetroTaskPaneManager)?.ShowCalvetroTaskPane()
    End Sub

    Protected Overrides Sub OnBeforeNavigateTo()
        Me.AllowNavigation = True
    End Sub

    Private Function Parameter(ByVal name As String) As String
        If CallParameters Is Nothing Then Return ""
        Return CStr(CallParameters(name))
    End Function

End Class
