' Builds and stores an Outlook notice telling the user that automatic saving of mails moved to a
' folder has stopped, and how to set it up again. The subject, sender text and HTML body are each
' built on first use from localized texts and then kept in shared fields. Create fills the folder
' name and optional error details into the cached body. It then saves the notice as a post item in
' two passes.
Imports System.Text
Imports BrimeDor.Office.OfficeCore
Friend Class ErrorMessage

    ''' <summary>
    ''' Empty until first read; each property below fills its field once and reuses it afterwards.
    ''' </summary>
    Private Shared _subject As String = ""
    Private Shared _sender As String = ""
    Private Shared _body As String = ""

    Private Shared ReadOnly Property subject() As String
        Get
            ' Term.String takes a text number and a fallback text; only an empty result would
            ' cause the lookup to run again on a later call.
            If String.IsNullOrEmpty(_subject) Then _subject = Term.String(39457, "One or more email messages have not been saved to Calvetro Synergy Enterprise.")
            Return _subject
        End Get
    End Property

    Private Shared ReadOnly Property sender() As String
        Get
            If String.IsNullOrEmpty(_sender) Then _sender = Term.String(34430, "Calvetro Synergy Enterprise")
            Return _sender
        End Get
    End Property

    Private Shared ReadOnly Property body() As String
        Get
            ' The body is built once with two kinds of holes: '<%>' for the folder name, used in
            ' two sentences, and '{0}' for error details. Create passes the whole body to
            ' String.Format, so texts added here must contain no braces other than {0}.
            If String.IsNullOrEmpty(_body) Then
                Dim buffer As New StringBuilder
                buffer.AppendLine("<p style=""font-family:Segoe UI; font-size: x-small; margin-bottom:0px;"">")
                buffer.AppendLine(Term.String(39458, "You have previously defined settings so that all emails moved to the Outlook folder '<%>' are automatically saved to Calvetro Synergy Enterprise. Because of recent changes made to your system, the latest emails moved to this folder have not have been saved. Please update the folder settings for this folder."))
                buffer.AppendLine("<br /><br />")
                buffer.AppendLine(Term.String(39459, "You can change the settings in Outlook:"))
                buffer.AppendLine("</p><ol style=""font-family:Segoe UI; font-size: x-small; margin-top: 5px;""><li>")
                buffer.AppendLine(Term.String(39460, "Right mouse click on the folder '<%>' and select 'Calvetro Synergy Enterprise'."))
                buffer.AppendLine("</li><li>")
                buffer.AppendLine(Term.String(39461, "Fill in all mandatory fields and save the settings."))
                buffer.AppendLine("</li><li>")
                buffer.AppendLine(Term.String(39462, "After saving the settings, all new incoming email messages will be saved to Calvetro Synergy Enterprise again."))
                buffer.AppendLine("</li></ol><p style=""font-family:Segoe UI; font-size: x-small"">* ")
                buffer.AppendLine(Term.String(39463, "You can see which email messages were not saved to Calvetro Synergy Enterprise. The email messages without a tick box need to be saved manually. You can do that by selecting the unsaved email message, right mouse click and select Calvetro: save (as)."))
                ' Create replaces this with the exception message and stack trace in debug mode,
                ' and with an empty string otherwise.
                buffer.AppendLine("{0}")
                buffer.AppendLine("</p>")
                _body = buffer.ToString
            End If
            Return _body
        End Get
    End Property


    ''' <summary>
    ''' Called from FolderManager.ProcessQueue after an automatic save fails; the notice names the
    ''' folder that is the parent of mail.
    ''' </summary>
    Public Shared Sub Create(ByVal mail As Microsoft.Office.Interop.Outlook.MailItem, ByVal ex As System.Exception)
        Dim post As Microsoft.Office.Interop.Outlook.PostItem = CType(Globals.CalvetroAddin.Application.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olPostItem), Microsoft.Office.Interop.Outlook.PostItem)

        post.Subject = subject
        ' The folder name goes in first, its braces doubled so that String.Format keeps them, and
        ' String.Format then fills or removes {0}.
        Dim bodyData As String = body.Replace("<%>", CType(mail.Parent, Microsoft.Office.Interop.Outlook.Folder).Name.Replace("{", "{{").Replace("}", "}}"))
        ' Only in debug mode does the user see the exception's message and stack trace.
        If Setting.Debug Then
            bodyData = String.Format(bodyData, String.Concat("<br /><br />Error:<br />", ex.Message, "<br/>", ex.StackTrace))
        Else
            bodyData = String.Format(bodyData, "")
        End If
        post.HTMLBody = bodyData
        ' The item is saved twice: first with its body and this property, and only after that is
        ' its message class changed and the sender text written, followed by the second save.
        post.PropertyAccessor.SetProperty("http://schemas.microsoft.com/mapi/proptag/0x10800003", 266)
        post.Save()

        post.MessageClass = "IPM.Sharing"
        post.PropertyAccessor.SetProperty("http://schemas.microsoft.com/mapi/proptag/0x0042001F", sender)
        ' Marked unread before the final save, so the flag is stored with the notice.
        post.UnRead = True
        post.Save()
    End Sub


End Class
