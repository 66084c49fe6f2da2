' Shows a login dialog that collects a username and password, plus a server address in a hosted
' setup with no stored default web site, and authenticates through ApplicationContext.Current. The
' constructors call LoginLayout and prefill the last used username. OK_Click disables the
' controls, calls AuthenticateUser and turns its exceptions into retry handling. On success,
' AuthenticateUser stores the username and, in a hosted setup, writes the web address into the
' settings XML file and reloads the settings. The same hosted-and-no-default test decides the
' layout, which controls can be enabled and where focus goes after a bad address.
Imports System.Xml
Imports System.IO
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Personalization
Imports BrimeDor.Office.Client.Utils

Public Class CalvetroLogin

    ''' <summary>
    ''' Shared by both retry branches of OK_Click and kept across clicks for the dialog's lifetime,
    ''' so bad credentials and bad addresses count toward the same limit of three.
    ''' </summary>
    Dim retryCount As Integer = 0
    ''' <summary>
    ''' When set, this takes precedence over the stored default in AuthenticateUser. It also makes a
    ''' plain False result in OK_Click show a licence message and close the dialog.
    ''' </summary>
    Dim customUrl As String
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoginLayout()
        Me.UsernameTextBox.Text = Setting.LastUsedUserName("")
    End Sub

    Sub New(ByVal customUrl As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoginLayout()
        Me.customUrl = customUrl
        If Not String.IsNullOrEmpty(customUrl) Then ServerTextBox.Text = customUrl
        Me.UsernameTextBox.Text = Setting.LastUsedUserName("")

        ' Overwrites the assignment above. A Nothing or empty customUrl makes Len return 0, so the
        ' box falls back to the stored default web site.
        Me.ServerTextBox.Text = If(Len(customUrl) = 0, OfficeCore.Setting.DefaultWebSite(False), customUrl)
    End Sub

    ''' <summary>
    ''' The server row is shown only in a hosted setup with no stored default. Otherwise the lower
    ''' rows move up and the form is 22 pixels shorter (195 instead of 217).
    ''' </summary>
    Private Sub LoginLayout()
        If (Setting.IsHostedEnvironment AndAlso String.IsNullOrEmpty(Setting.DefaultWebSite(False))) Then
            Me.Size = New Size(306, 217)
            Me.ServerLabel.Location = New Point(6, 40)
            Me.ServerTextBox.Location = New Point(81, 40)
            Me.UsernameLabel.Location = New Point(6, 64)
            Me.UsernameTextBox.Location = New Point(81, 66)
            Me.PasswordLabel.Location = New Point(6, 90)
            Me.PasswordTextBox.Location = New Point(81, 93)
            Me.SavePasswordCheckBox.Location = New Point(9, 119)
            Me.OK.Location = New Point(96, 151)
            Me.Cancel.Location = New Point(196, 151)
            Me.ServerLabel.Visible = True
            Me.ServerTextBox.Visible = True
            Me.ServerTextBox.Enabled = True
            Me.InstructionLabel.Text = "Type your web address, username and password."
        Else
            Me.Size = New Size(306, 195)
            Me.UsernameLabel.Location = New Point(6, 40)
            Me.UsernameTextBox.Location = New Point(81, 40)
            Me.PasswordLabel.Location = New Point(6, 64)
            Me.PasswordTextBox.Location = New Point(81, 67)
            Me.SavePasswordCheckBox.Location = New Point(9, 93)
            Me.OK.Location = New Point(96, 125)
            Me.Cancel.Location = New Point(196, 125)
            Me.ServerLabel.Visible = False
            Me.ServerTextBox.Visible = False
            Me.ServerTextBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the context reports the user as valid, and sets DialogResult to OK in
    ''' that case. In non-silent mode, exceptions from the context propagate to the caller.
    ''' </summary>
    Friend Function AuthenticateUser(ByVal username As String, ByVal password As String, ByVal isPersist As Boolean, ByVal isSilent As Boolean, ByVal supressErrors As Boolean) As Boolean
        Dim webSite As String = String.Empty
        If Len(customUrl) > 0 Then webSite = customUrl

        If Len(webSite) = 0 Then
            Try
                webSite = Setting.DefaultWebSite(False)
                ' Trailing slashes are trimmed, so an address typed as "host/" is used as "host".
                If (Setting.IsHostedEnvironment AndAlso String.IsNullOrEmpty(webSite)) Then webSite = Me.ServerTextBox.Text.TrimEnd("/"c)
                ' In silent or suppressed mode an empty address does not throw and is passed on to
                ' authentication.
                If String.IsNullOrEmpty(webSite) AndAlso Not (isSilent Or supressErrors) Then Throw New ArgumentNullException("web address")
            Catch ex As ArgumentNullException
                MessageBox.Show(ex.Message)
                Return False
            Catch ex As Exception
                If Not supressErrors Then
                    MessageBox.Show("Installation error. Please re-install your Office Add-in application", _
                    "Failed to login", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End Try
        End If
        Dim isValid As Boolean = False

        If (isSilent) Then
            Try
                ' The silent path passes True in place of a password.
                isValid = ApplicationContext.Current.AuthenticateUser(webSite, username, True)
            Catch ex As InvalidUsernameOrPasswordException
                ' On rejected credentials the session is cleared, so the next attempt must supply
                ' the password again.
                ApplicationContext.Current.ClearSession()
                If Not supressErrors Then OfficeUIHelper.ShowMessage("The system had detected that you may have changed your password recently. Please key in your password again.", OfficeUIHelper.MessageType.Error, False)
                Return False
            Catch ex As Exception
                Throw ex
            End Try
        Else
            isValid = ApplicationContext.Current.AuthenticateUser(webSite, username, password, isPersist)
        End If

        If isValid Then
            OfficeCore.Setting.LastUsedUserName("") = username
            OfficeCore.Setting.Save()
            'CR: 0089211
            'Maintain default web site on successful validation
            If (OfficeCore.Setting.IsHostedEnvironment) Then
                ' The settings file is written only when no default is stored or the address
                ' differs, compared case-insensitively.
                If (String.IsNullOrEmpty(OfficeCore.Setting.DefaultWebSite(False)) OrElse _
                    webSite.ToLower() <> OfficeCore.Setting.DefaultWebSite(False).ToLower()) Then
                    Dim SettingDocument As New XmlDocument
                    ' Stops the document from resolving external resources referenced by the file.
                    SettingDocument.XmlResolver = Nothing
                    Dim xmlfile As String = IO.Path.Combine(ApplicationRuntime.ApplicationDataDirectory, "BrimeDor.Office.Settings.xml")
                    Try
                        SettingDocument.Load(xmlfile)
                        ' The XPath selects the v child of the sd element whose n attribute is
                        ' OA_DefaultWebSite. If that node is absent, SelectSingleNode returns
                        ' Nothing and the resulting exception lands in the empty catch below.
                        SettingDocument.DocumentElement.SelectSingleNode("sd[@n='OA_DefaultWebSite']/v").InnerText = webSite
                        SettingDocument.Save(xmlfile)
                        BrimeDor.Office.Client.Utils.FileUtil.UpdateRoamingFolder _
                        (BrimeDor.Office.Client.ApplicationRuntime.ApplicationDataDirectory, "BrimeDor.Office.Settings.xml")
                        ' Reloading brings the in-memory settings in line with the file. After
                        ' that, the hosted-and-no-default test no longer holds for this address.
                        OfficeCore.Setting.Load(GetUserSettingsFrom.File, True)
                    Catch fileEx As Exception
                        'Exception is silently handled if BrimeDor.Office.Settings.xml is tampered using sql-injection like tests / prevent error message.
                    End Try
                End If
            End If
            Me.DialogResult = DialogResult.OK
            Return True
        End If
        Return False
    End Function


    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Try
            EnableDisableControls(False)
            ' Not silent and not suppressed, so a failure surfaces either as False or as one of
            ' the exceptions caught below.
            If AuthenticateUser(Me.UsernameTextBox.Text, Me.PasswordTextBox.Text, Me.SavePasswordCheckBox.Checked, False, False) Then
                Me.Close()
                Return
            Else
                ' With a custom URL, a False result is treated as a licensing refusal and the
                ' dialog closes. Without one, the controls are re-enabled for another try.
                If (Not (String.IsNullOrEmpty(customUrl))) Then
                    OfficeUIHelper.ShowMessage(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), OfficeUIHelper.MessageType.Error, False)
                    Me.Close()
                    EnableDisableControls(True)
                Else
                    EnableDisableControls(True)
                End If
            End If

        Catch ue As InvalidUsernameOrPasswordException
            ' The first and second failures (count 1 and 2) allow a retry; the third (count 3)
            ' closes the dialog.
            retryCount = retryCount + 1
            If (retryCount < 3) Then
                OfficeUIHelper.ShowMessage("Invalid username and password.", OfficeUIHelper.MessageType.Error, False)
                EnableDisableControls(True)
                Me.PasswordTextBox.Text = ""
                Me.PasswordTextBox.Focus()
            Else
                OfficeUIHelper.ShowMessage("Invalid username and password. You have exceeded 3 retries.", OfficeUIHelper.MessageType.Error, False)
                Me.Close()
            End If
        Catch ws As InvalidWebSiteException
            retryCount = retryCount + 1
            If (retryCount < 3) Then
                OfficeUIHelper.ShowMessage("Invalid web address.", OfficeUIHelper.MessageType.Error, False)
                EnableDisableControls(True)
                Me.PasswordTextBox.Text = ""
                ' Focus moves to the server box only when LoginLayout made it visible and
                ' editable.
                If (Setting.IsHostedEnvironment AndAlso String.IsNullOrEmpty(Setting.DefaultWebSite(False))) Then
                    Me.ServerTextBox.SelectAll()
                    Me.ServerTextBox.Focus()
                Else
                    Me.PasswordTextBox.Focus()
                End If
            Else
                OfficeUIHelper.ShowMessage("Invalid web address. You have exceeded 3 retries.", OfficeUIHelper.MessageType.Error, False)
                Me.Close()
            End If
        Catch exp As Exception
            ' Any other exception shows its message and closes the dialog without counting toward
            ' the retry limit.
            MsgBox(exp.Message, MsgBoxStyle.Exclamation, "Failed to login")
            Me.Close()
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This mirrors LoginLayout: ServerTextBox can only be enabled in the hosted-and-no-default
    ''' case and stays disabled otherwise.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal enable As Boolean)
        If (Setting.IsHostedEnvironment AndAlso String.IsNullOrEmpty(Setting.DefaultWebSite(False))) Then
            ServerTextBox.Enabled = enable
        Else
            ServerTextBox.Enabled = False
        End If
        Me.UsernameTextBox.Enabled = enable
        Me.PasswordTextBox.Enabled = enable
        SavePasswordCheckBox.Enabled = enable
        Me.OK.Enabled = enable
        Me.Cancel.Enabled = enable
    End Sub
End Class
