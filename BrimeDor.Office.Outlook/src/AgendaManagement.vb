' Shows an appointment's account, contact and project as three browse fields in a custom task pane
' on the appointment's inspector, and keeps them on the appointment as text user properties. The
' constructor builds the fields, makes sure all seven user properties exist, copies their values
' into the fields, opens the pane and hooks the item's Write event. That order matters: the fields
' must exist before SetFields fills them, and the pane must exist before a save, because
' UpdateUserProperty finds the fields through it. While editing, each ValuesChanged handler
' compares a field with its stored property and rewrites the subject. On save, changed fields are
' copied back and the item is saved.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports BrimeDor.Office.Controls

Partial Public Class AgendaManagement

#Region "Agenda Fields"
    ' Consts
    Const POS_Y As Integer = 40
    Const DELIMITER As String = "@#"

    ' Form
    Private browseUrl As String

    ''' <summary>
    ''' The inspector whose window hosts the task pane; CreateAgendaTaskPane attaches the pane to
    ''' it.
    ''' </summary>
    Private inspector As Microsoft.Office.Interop.Outlook.Inspector
    ''' <summary>
    ''' Count of fields placed so far; AddBrowserField uses it as the row index for each new field's
    ''' top position.
    ''' </summary>
    Private numberOfControl As Integer

    ' Project
    Friend WithEvents bfProject As BrowserFieldControl

    ' Account
    Friend WithEvents bfContact As BrowserFieldControl
    Friend WithEvents bfAccount As BrowserFieldControl

    ''' <summary>
    ''' Created once by CreateAgendaTaskPane with this control as its content, so UpdateUserProperty
    ''' can reach the fields by name through taskPane.Control.
    ''' </summary>
    Private WithEvents taskPane As Microsoft.Office.Tools.CustomTaskPane
    ''' <summary>
    ''' The inspector's current item seen as an appointment; every user property read and written
    ''' here lives on it.
    ''' </summary>
    Private WithEvents appointmentItem As Microsoft.Office.Interop.Outlook.AppointmentItem

    ''' <summary>
    ''' Values run from 1 to 93 in steps of one, then jump to 200 for the last four members.
    ''' </summary>
    Private Enum RequestField
        fldResource = 1
        fldDescription = 2
        fldPriority = 3
        fldPrivate = 4
        fldSecurityLevel = 5
        fldStartDate = 6
        fldStartTime = 7
        fldEndDate = 8
        fldEndTime = 9
        fldDuration = 10
        fldStartDateRealized = 11
        fldStartTimeRealized = 12
        fldEndDateRealized = 13
        fldEndTimeRealized = 14
        fldDurationRealized = 15
        fldProject = 16
        fldYourRef = 17
        fldSalesOrderNumber = 18
        fldPurchaseOrderNumber = 19
        fldItem1 = 20
        fldRelease1 = 21
        fldQuantity1 = 22
        fldQuantityRealized1 = 23
        fldSerialNumber1 = 24
        fldItem2 = 25
        fldRelease2 = 26
        fldQuantity2 = 27
        fldQuantityRealized2 = 28
        fldSerialNumber2 = 29
        fldAccount = 30
        fldContact = 31
        fldInvoice = 32
        fldDocument = 33
        fldAmount = 34
        fldAmountDefault = 35
        fldAmountRealized = 36
        fldAmountRealizedDefault = 37
        fldOurRef = 38
        fldEntry = 39
        fldPaymentType = 40
        fldDocumentsReceived = 41
        fldFreeText1 = 42
        fldFreeText2 = 43
        fldFreeText3 = 44
        fldFreeText4 = 45
        fldFreeText5 = 46
        fldFreeText6 = 47
        fldFreeText7 = 48
        fldFreeText8 = 49
        fldFreeText9 = 50
        fldFreeText10 = 51
        fldFreeDate1 = 52
        fldFreeDate2 = 53
        fldFreeDate3 = 54
        fldFreeDate4 = 55
        fldFreeDate5 = 56
        fldFreeBool1 = 57
        fldFreeBool2 = 58
        fldFreeBool3 = 59
        fldFreeBool4 = 60
        fldFreeBool5 = 61
        fldFreeAmount1 = 62
        fldFreeAmount2 = 63
        fldFreeAmount3 = 64
        fldFreeAmount4 = 65
        fldFreeAmount5 = 66
        fldFreeNumber1 = 67
        fldFreeNumber2 = 68
        fldFreeNumber3 = 69
        fldFreeNumber4 = 70
        fldFreeNumber5 = 71
        fldFreeGuid1 = 72
        fldFreeGuid2 = 73
        fldFreeGuid3 = 74
        fldFreeGuid4 = 75
        fldFreeGuid5 = 76
        fldFreeGuid6 = 77
        fldFreeGuid7 = 78
        fldFreeGuid8 = 79
        fldFreeGuid9 = 80
        fldFreeGuid10 = 81
        fldRequestComments = 82
        fldWorkflowComments = 83
        fldFreeText11 = 84
        fldFreeText12 = 85
        fldFreeText13 = 86
        fldFreeText14 = 87
        fldFreeText15 = 88
        fldDivision = 89
        fldRelatedRequestID = 90
        fldOpportunityID = 91
        fldSectionID = 92
        fldAttachments = 93
        fldIncomingInvoice = 200
        fldIncomingInvoiceApprover = 201
        fldIncomingInvoicePreview = 202
        fldReturnToWorkListView = 203
    End Enum
#End Region

#Region "Constructor"

    ''' <summary>
    ''' The appointment pane of the inspector: account, contact and project, picked from the
    ''' server and kept on the appointment's user properties when it is saved.
    ''' </summary>
    Public Sub New(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector)
        InitializeComponent()
        Me.inspector = inspector
        appointmentItem = CType(inspector.CurrentItem, Microsoft.Office.Interop.Outlook.AppointmentItem)
        ' The browse fields are built with this address, so it must be set before the
        ' AddBrowserField calls below.
        browseUrl = OfficeCore.Setting.DefaultWebSite(True) & "docs/SysBrowserSpawn.aspx"
        ' Fields are added in this order, so the account is at the top, the contact below it and
        ' the project last; the names given here are the keys UpdateUserProperty looks them up by.
        bfAccount = AddBrowserField("bfAccount", StandardBrowser.Account, OfficeCore.Term.String(8, "Account"))
        bfContact = AddBrowserField("bfContact", StandardBrowser.Contact, OfficeCore.Term.String(19654, "Contact"))
        bfProject = AddBrowserField("bfProject", StandardBrowser.Project, OfficeCore.Term.String(8657, "Project"))
        ' The properties must exist before SetFields reads them, and the fields must already exist
        ' or SetFieldValue skips them.
        CreateUserProperties()
        SetFields()
        CreateAgendaTaskPane()
        ' Write fires when the item is saved; Appointment_Save then copies field edits back into
        ' the user properties.
        AddHandler DirectCast(appointmentItem, Microsoft.Office.Interop.Outlook.ItemEvents_10_Event).Write, AddressOf Appointment_Save
    End Sub

    ''' <summary>A field of the pane, below the ones before it.</summary>
    Private Function AddBrowserField(ByVal name As String, ByVal entity As StandardBrowser, ByVal caption As String) As BrowserFieldControl
        ' Each row is POS_Y (40) pixels tall plus a 10-pixel margin: the first field sits at 10,
        ' the second at 50, the third at 90.
        Dim field As New BrowserFieldControl(browseUrl, entity) With {.Name = name, .Caption = caption, .Top = POS_Y * numberOfControl + 10, .Left = 10}
        numberOfControl += 1
        Controls.Add(field)
        Return field
    End Function

#End Region

#Region "Account BrowserField"

    ''' <summary>
    ''' Each ButtonClick handler first calls OfficeCore.DoLogIn; the account and project handlers do
    ''' nothing else.
    ''' </summary>
    Private Sub bfAccount_ButtonClick(ByVal Sender As System.Object, ByVal e As System.EventArgs, ByRef GetEventControl As Boolean) Handles bfAccount.ButtonClick
        OfficeCore.DoLogIn()
    End Sub

    ''' <summary>
    ''' Returns the subject trimmed with one trailing space, or a single space when the subject is
    ''' empty or Nothing; for example "  Review  " becomes "Review ". The return type is left as
    ''' Object.
    ''' </summary>
    Private Function GetTrimmedSubject()
        If String.IsNullOrEmpty(appointmentItem.Subject) Then Return " "
        Return appointmentItem.Subject.Trim() & " "
    End Function

    ''' <summary>
    ''' bfAccount.Code holds the account GUID, as SetFieldValue loads it from AGMAccountGuid, so a
    ''' different code means another account was picked. The contact is then cleared, since the
    ''' contact browse is filtered by the account code in bfContact_ButtonClick.
    ''' </summary>
    Private Sub bfAccount_ValuesChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles bfAccount.ValuesChanged
        If bfAccount.Code.ToString.Equals(appointmentItem.UserProperties("AGMAccountGuid").Value.ToString) = False Then
            bfContact.Text = ""
            bfContact.Description = ""

            ' The subject is rewritten through GetTrimmedSubject whenever a field no longer
            ' matches its stored property; the contact and project handlers do the same.
            appointmentItem.Subject = GetTrimmedSubject()
        End If
    End Sub

#End Region

#Region "Contact BrowserField"

    Private Sub bfContact_ValuesChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles bfContact.ValuesChanged
        ' The contact's Text holds the contact GUID, so it is compared with AGMContactGuid rather
        ' than with a name.
        If bfContact.Text.ToString.Equals(appointmentItem.UserProperties("AGMContactGuid").Value.ToString) = False Then
            appointmentItem.Subject = GetTrimmedSubject()
        End If
    End Sub

    Private Sub bfContact_ButtonClick(ByVal Sender As System.Object, ByVal e As System.EventArgs, ByRef GetEventControl As Boolean) Handles bfContact.ButtonClick
        OfficeCore.DoLogIn()

        If (bfAccount IsNot Nothing) Then
            ' The list is cleared first, so exactly one filter entry, built from the current
            ' account code, is passed to the contact browse.
            bfContact.ParamBrowser.Clear()
            bfContact.ParamBrowser.Add("cmp_wwn;" + bfAccount.Code)
        End If
    End Sub

#End Region

#Region "Project BrowserField"

    Private Sub bfProject_ButtonClick(ByVal Sender As System.Object, ByVal e As System.EventArgs, ByRef GetEventControl As Boolean) Handles bfProject.ButtonClick
        OfficeCore.DoLogIn()
    End Sub

    Private Sub bfProject_ValuesChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles bfProject.ValuesChanged
        ' The project's Text holds the project code, matched against AGMProjectCode.
        If bfProject.Text.ToString.Equals(appointmentItem.UserProperties("AGMProjectCode").Value.ToString) = False Then
            appointmentItem.Subject = GetTrimmedSubject()
        End If
    End Sub

#End Region

#Region "CustomTaskPane"

    Private Sub CreateAgendaTaskPane()
        ' The guard keeps a second call from adding a second pane for the same control.
        If taskPane Is Nothing Then
            taskPane = Globals.CalvetroAddin.CustomTaskPanes.Add(Me, OfficeCore.Term.[String](34430, "Calvetro Synergy Enterprise"), inspector)
            taskPane.Width = 300
            taskPane.Visible = True
        End If
    End Sub

#End Region

#Region "UserProperty"

    ''' <summary>
    ''' Seven text properties back the three fields: account code, GUID and name; contact GUID and
    ''' name; project code and name.
    ''' </summary>
    Private Sub CreateUserProperties()
        CreateUserProperty("AGMAccountCode")
        CreateUserProperty("AGMAccountGuid")
        CreateUserProperty("AGMAccountName")
        CreateUserProperty("AGMContactGuid")
        CreateUserProperty("AGMContactName")
        CreateUserProperty("AGMProjectCode")
        CreateUserProperty("AGMProjectName")
    End Sub

    Private Sub SetFields()

        SetFieldValue("AGMAccountCode")
        SetFieldValue("AGMAccountGuid")
        SetFieldValue("AGMAccountName")
        SetFieldValue("AGMContactGuid")
        SetFieldValue("AGMContactName")
        SetFieldValue("AGMProjectCode")
        SetFieldValue("AGMProjectName")

    End Sub

    Private Sub CreateUserProperty(ByVal propName As String)
        ' An existing property is left as it is, so values saved earlier survive reopening the
        ' item.
        If appointmentItem.UserProperties.Find(propName) IsNot Nothing Then Exit Sub

        Dim val As Object = Nothing

        Try
            ' Seeds the new user property from a named string property of the same name on the
            ' item, so a value already stored that way carries over.
            val = appointmentItem.PropertyAccessor.GetProperty("http://schemas.microsoft.com/mapi/string/{00020329-0000-0000-C000-000000000046}/" & propName)
        Catch ex As Exception
            ' Any failure here, such as the property being absent, leaves the value empty.
            val = ""
        End Try

        Dim up As Microsoft.Office.Interop.Outlook.UserProperty
        ' Added as text, and the third argument True also adds the property to the folder's
        ' fields.
        up = appointmentItem.UserProperties.Add(propName, Microsoft.Office.Interop.Outlook.OlUserPropertyType.olText, True)
        up.Value = val.ToString.Trim
    End Sub

    Private Sub SetFieldValue(ByVal propName As String)
        ' A missing property is skipped silently, as is any field that is still Nothing in the
        ' cases below.
        If appointmentItem.UserProperties(propName) Is Nothing Then Exit Sub

        Dim propValue As String = appointmentItem.UserProperties(propName).Value

        ' Text takes the account code, contact GUID or project code, Description takes the name,
        ' and only the account field also has Code, which takes its GUID.
        Select Case propName
            Case "AGMAccountCode"
                If bfAccount IsNot Nothing Then
                    bfAccount.Text = propValue
                End If
            Case "AGMAccountGuid"
                If bfAccount IsNot Nothing Then
                    bfAccount.Code = propValue
                End If
            Case "AGMAccountName"
                If bfAccount IsNot Nothing Then
                    bfAccount.Description = propValue
                End If
            Case "AGMContactGuid"
                If bfContact IsNot Nothing Then
                    bfContact.Text = propValue
                End If
            Case "AGMContactName"
                If bfContact IsNot Nothing Then
                    bfContact.Description = propValue
                End If
            Case "AGMProjectCode"
                If bfProject IsNot Nothing Then
                    bfProject.Text = propValue
                End If
            Case "AGMProjectName"
                If bfProject IsNot Nothing Then
                    bfProject.Description = propValue
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Only the key property of each field is passed on (account code, contact GUID, project code);
    ''' UpdateUserProperty writes the matching name and GUID alongside it.
    ''' </summary>
    Public Sub UpdateUserProperties()
        If (bfAccount IsNot Nothing) Then
            UpdateUserProperty("AGMAccountCode")
        End If

        If (bfContact IsNot Nothing) Then
            UpdateUserProperty("AGMContactGuid")
        End If

        If (bfProject IsNot Nothing) Then
            UpdateUserProperty("AGMProjectCode")
        End If
    End Sub

    Private Sub Appointment_Save(ByRef Cancel As Boolean)
        ' Cancel may already be True from another Write handler; the save is then abandoned and
        ' nothing is copied.
        If Cancel = False Then
            UpdateUserProperties()
        End If
    End Sub

    Private Sub UpdateUserProperty(ByVal propName As String)

        If appointmentItem.UserProperties(propName) Is Nothing Then
            Exit Sub
        End If

        Dim ctr As Object = Nothing
        Dim existingValue As String = Nothing
        Dim newValue As String = Nothing

        Select Case propName
            Case "AGMAccountCode"
                ' ctr is declared as Object, so the Text, Description and Code calls below are
                ' bound at run time.
                ctr = CType(taskPane.Control.Controls("bfAccount"), BrowserFieldControl)
                existingValue = appointmentItem.UserProperties(propName).Value.ToString
                newValue = ctr.Text
            Case "AGMContactGuid"
                ctr = CType(taskPane.Control.Controls("bfContact"), BrowserFieldControl)
                existingValue = appointmentItem.UserProperties(propName).Value.ToString
                newValue = ctr.Text
            Case "AGMProjectCode"
                ctr = CType(taskPane.Control.Controls("bfProject"), BrowserFieldControl)
                existingValue = appointmentItem.UserProperties(propName).Value.ToString
                newValue = ctr.Text
        End Select

        ' Nothing on either side is treated as empty text, so the comparison below never sees
        ' Nothing.
        If existingValue Is Nothing Then
            existingValue = ""
        End If

        If newValue Is Nothing Then
            newValue = ""
        End If

        ' The comparison ignores case and outer spaces: a stored "abc " and a field "ABC" count as
        ' equal, so nothing is written. A changed description under an unchanged key is never
        ' written either.
        If existingValue.Trim.ToUpper.Equals(newValue.Trim.ToUpper) = False Then
            Select Case propName
                Case "AGMAccountCode"
                    appointmentItem.UserProperties("AGMAccountCode").Value = ctr.Text
                    appointmentItem.UserProperties("AGMAccountName").Value = ctr.Description
                    appointmentItem.UserProperties("AGMAccountGuid").Value = ctr.Code
                Case "AGMContactGuid"
                    appointmentItem.UserProperties("AGMContactGuid").Value = ctr.Text
                    appointmentItem.UserProperties("AGMContactName").Value = ctr.Description
                Case "AGMProjectCode"
                    appointmentItem.UserProperties("AGMProjectCode").Value = ctr.Text
                    appointmentItem.UserProperties("AGMProjectName").Value = ctr.Description
            End Select

            ' Saves once per changed field, so a save in which all three fields changed saves the
            ' item three times from here.
            appointmentItem.Save()
        End If

    End Sub

#End Region


End Class
