' A request form collects a type, resource, account, project, item, description, dates, remarks,
' document and priority, with captions filled from TermManager as each control loads. Create
' builds two strings: a link caption and a URL on the default web site. It then passes both to a
' UrlForm dialog. AddLinkUrl is called once per parameter in a fixed order, and only the "Type"
' call writes the page path and the "?BCAction=" part that every later "&name=value" pair is
' appended to. bFormIsRunning is True from Load until the form is disposed.
Imports BrimeDor.Office.Client

Public Class RequestForm

    ''' <summary>
    ''' Set in frmRequest_Load and cleared in frmRequest_Disposed; it is public so code outside the
    ''' form can read whether the form is open.
    ''' </summary>
    Public bFormIsRunning As Boolean = False
    ''' <summary>
    ''' Computed once when the form is constructed and shared by every browse field; "/docs/..." is
    ''' appended without the trailing-slash check that btnCreate_Click makes.
    ''' </summary>
    Private sBrowseUrl As String = OfficeCore.Setting.DefaultWebSite(False) & "/docs/SysBrowserSpawn.aspx"

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each browse field sets its own caption and BrowseUrl in its own Load handler, so the URL is
    ''' in place before the user can browse.
    ''' </summary>
    Private Sub bfResource_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bfResource.Load
        bfResource.Caption = Globalization.TermManager.GetString(12, "Resource")
        bfResource.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub frmRequest_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        bFormIsRunning = False
    End Sub

    ''' <summary>
    ''' Each GetString call takes a term number and an English text, and the title joins three terms
    ''' with " " and ": ".
    ''' </summary>
    Private Sub frmRequest_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bFormIsRunning = True
        Me.Text = Globalization.TermManager.GetString(34430, "Synergy Enterprise") & " " & Globalization.TermManager.GetString(16, "Request") & ": " & Globalization.TermManager.GetString(2973, "Link")
        gbRemarks.Text = Globalization.TermManager.GetString(228, "Remarks") & ": " & Globalization.TermManager.GetString(16, "Request")
        btnCreate.Text = Globalization.TermManager.GetString(20180, "Create") & ": " & Globalization.TermManager.GetString(2973, "Link")
        btnClear.Text = Globalization.TermManager.GetString(18360, "Clear") & ": " & Globalization.TermManager.GetString(5614, "All")
        btnCancel.Text = Globalization.TermManager.GetString(1021, "Cancel")
    End Sub

    Private Sub ddfPriority_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddfPriority.Load
        With ddfPriority
            .Caption = Globalization.TermManager.GetString(3217, "Priority")
        End With
    End Sub

    Private Sub bfType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bfType.Load
        bfType.Caption = Globalization.TermManager.GetString(3801, "Type")
        bfType.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub dfStartDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dfStartDate.Load
        dfStartDate.Caption = Globalization.TermManager.GetString(3392, "Start date")
    End Sub

    Private Sub bfProject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bfProject.Load
        bfProject.Caption = Globalization.TermManager.GetString(8657, "Project")
        bfProject.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bfDocument.Load
        bfDocument.Caption = Globalization.TermManager.GetString(7226, "Document")
        bfDocument.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfAccount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bfAccount.Load
        bfAccount.Caption = Globalization.TermManager.GetString(8, "Account") 'debiteur
        bfAccount.BrowseUrl = sBrowseUrl
    End Sub

    Private Sub bfItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bfItem.Load
        bfItem.Caption = Globalization.TermManager.GetString(8702, "Item") 'Item
        bfItem.BrowseUrl = sBrowseUrl
    End Sub
    Private Sub txtDescription_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.Load
        txtDescription.Caption = Globalization.TermManager.GetString(4243, "Description")
    End Sub
    Private Sub dfEndDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dfEndDate.Load
        dfEndDate.Caption = Globalization.TermManager.GetString(22526, "End date") 'Eind datum
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        ' The link starts as "Request". AddLinkUrl replaces it with the type description when a
        ' type is chosen, then appends ": ..." segments.
        Dim sMyLink As String = "Request"
        Dim sMyUrl As String = CStr(IIf(OfficeCore.Setting.DefaultWebSite(False).EndsWith("/"),
            OfficeCore.Setting.DefaultWebSite(False), OfficeCore.Setting.DefaultWebSite(False) & "/"))

        'Type,EmployeeID,CustomerCode,ProjectNumber,ItemCode,Description,StartDate,EndDate,"Requestcomments,DocID,Priority
        AddLinkUrl("Type", sMyLink, sMyUrl)
        ' Each call after "Type" adds "&name=value" only when its field holds a value, so empty
        ' fields are left out of the query entirely.
        AddLinkUrl("EmployeeID", sMyLink, sMyUrl)
        AddLinkUrl("CustomerCode", sMyLink, sMyUrl)
        AddLinkUrl("ProjectNumber", sMyLink, sMyUrl)
        AddLinkUrl("ItemCode", sMyLink, sMyUrl)
        AddLinkUrl("Description", sMyLink, sMyUrl)
        AddLinkUrl("StartDate", sMyLink, sMyUrl)
        AddLinkUrl("EndDate", sMyLink, sMyUrl)
        AddLinkUrl("RequestComments", sMyLink, sMyUrl)
        AddLinkUrl("DocID", sMyLink, sMyUrl)
        AddLinkUrl("Priority", sMyLink, sMyUrl)

        ' The dialog receives the caption and the finished URL; the form waits modally with itself
        ' as owner.
        Dim oUrl As UrlForm = New UrlForm()
        oUrl.Link = sMyLink
        oUrl.URL = sMyUrl
        oUrl.ShowParent = 1

        oUrl.ShowDialog(Me)
        ' When the dialog returns "C", RequestForm stays open with all inputs intact, so the user
        ' can edit and press Create again.
        If Not oUrl.PressedButton = "C" Then 'ikke cancel dan form sluiten
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both strings are ByRef, so each call grows the caller's values; a name that matches no Case
    ''' changes nothing.
    ''' </summary>
    Private Sub AddLinkUrl(ByVal sParamName As String, ByRef sMyLink As String, ByRef sMyUrl As String)
        Select Case sParamName
            Case "Type"
                If String.IsNullOrEmpty(bfType.Text) Then
                    sMyUrl &= "docs/WFLRequestTypes.aspx?BCAction=1"
                Else
                    sMyLink = bfType.Description
                    sMyUrl &= "docs/WflRequest.aspx?BCAction=0"
                    sMyUrl &= "&" & sParamName & "=" & bfType.Text
                End If
            Case "EmployeeID"
                If Not String.IsNullOrEmpty(bfResource.Text) Then
                    sMyUrl &= "&" & sParamName & "=" & bfResource.Text
                End If
            Case "CustomerCode"
                If Not String.IsNullOrEmpty(bfAccount.Text) Then
                    ' The account adds two parameters, its Text as CustomerCode and its Code as
                    ' CustomerID. Example link: "Leave: A1".
                    sMyLink &= ": " & bfAccount.Description
                    sMyUrl &= "&" & sParamName & "=" & bfAccount.Text
                    sMyUrl &= "&" & "CustomerID" & "=" & bfAccount.Code
                End If
            Case "ProjectNumber"
                If Not String.IsNullOrEmpty(bfProject.Text) Then
                    sMyLink &= ": " & bfProject.Description
                    sMyUrl &= "&" & sParamName & "=" & bfProject.Text
                End If
            Case "ItemCode"
                If Not String.IsNullOrEmpty(bfItem.Text) Then
                    sMyLink &= ": " & bfItem.Description
                    sMyUrl &= "&" & sParamName & "=" & bfItem.Text
                End If
            Case "Description"
                If Not String.IsNullOrEmpty(txtDescription.Text) Then
                    sMyLink &= ": " & txtDescription.Text
                    ' The description is escaped only in the URL and kept as typed in the caption;
                    ' for example, "a b" becomes "a%20b".
                    sMyUrl &= "&" & sParamName & "=" & Uri.EscapeDataString(txtDescription.Text)
                End If
            Case "StartDate"
                ' Presence is tested on Value, but the control's Text is what goes into the URL.
                If dfStartDate.Value IsNot Nothing Then
                    sMyUrl &= "&" & sParamName & "=" & dfStartDate.Text
                End If
            Case "EndDate"
                If dfEndDate.Value IsNot Nothing Then
                    sMyUrl &= "&" & sParamName & "=" & dfEndDate.Text
                End If
            Case "RequestComments"
                If Not String.IsNullOrEmpty(txtRemarks.Text) Then
                    sMyUrl &= "&" & sParamName & "=" & Uri.EscapeDataString(txtRemarks.Text)
                End If
            Case "DocID"
                If Not String.IsNullOrEmpty(bfDocument.Text) Then
                    ' The field is tested by Text, while the value sent is the document's Code.
                    sMyUrl &= "&" & sParamName & "=" & bfDocument.Code
                End If
            Case "Priority"
                ' Priority is sent as the selected key, and only when one is selected.
                If Not String.IsNullOrEmpty(ddfPriority.SelectedKey) Then
                    sMyUrl &= "&" & sParamName & "=" & ddfPriority.SelectedKey
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Dates are reset through Value = Nothing, which makes the Value checks in AddLinkUrl skip
    ''' them on the next Create.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        bfType.Text = ""
        bfType.Description = ""
        bfResource.Text = ""
        bfResource.Description = ""
        txtDescription.Text = ""
        ddfPriority.Text = ""
        dfStartDate.Value = Nothing
        dfEndDate.Value = Nothing
        bfItem.Text = ""
        bfItem.Description = ""
        bfAccount.Text = ""
        bfAccount.Description = ""
        bfDocument.Text = ""
        bfDocument.Description = ""
        bfProject.Text = ""
        bfProject.Description = ""
        txtRemarks.Text = ""
    End Sub

End Class
