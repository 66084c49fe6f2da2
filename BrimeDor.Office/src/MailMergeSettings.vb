' Dialog that collects mail merge options: a record range, whether blank lines for empty fields
' are kept and, for e-mail output, the recipient field, subject and attachment choice. The caller
' builds it with a destination and a data group, sets MaxRecords before the form loads, shows it
' and reads the read-only properties after an OK result. Radio button and text box handlers keep
' _mergeFrom and _mergeTo in step with the controls, clamped to MaxRecords. The merge button
' validates a typed range and sets DialogResult.
Imports BrimeDor.Office.Controls
Imports BrimeDor.Office.OfficeModel.DocumentModel

Public Class MailMergeSettings

#Region "Member variables"
    Private _doc As Microsoft.Office.Interop.Word.Document
    Private _mergeDestination As WordDocumentHelper.MailMergeDestination

    ''' <summary>
    ''' Starts at 0, so the range reset on load gives 1 to 0 unless MaxRecords is set before the
    ''' form loads.
    ''' </summary>
    Private _maxRecords As Integer = 0
    Private _mergeFrom As Integer = 1
    ''' <summary>
    ''' Defaults to 9999. The MaxRecords setter and rdb_CheckedChanged both overwrite it.
    ''' </summary>
    Private _mergeTo As Integer = 9999
    Private _suppressEmptyLines As Boolean = False
    Private _emailTo As String = String.Empty
    Private _emailSubject As String = String.Empty
    Private _emailAttachment As Boolean = False

    Private _mergeGroup As WordDocumentHelper.MailMergeGroups

#End Region

#Region "Properties"

    Public Property MaxRecords() As Integer
        Get
            Return _maxRecords
        End Get
        Set(ByVal value As Integer)
            _maxRecords = value
            ' Only lowers _mergeTo. With the default 9999, setting 120 makes it 120, but raising
            ' MaxRecords later leaves it unchanged. _mergeFrom is not adjusted here.
            If _mergeTo > _maxRecords Then
                _mergeTo = _maxRecords
            End If
        End Set
    End Property

    Public ReadOnly Property MergeFrom() As Integer
        Get
            Return _mergeFrom
        End Get
    End Property

    Public ReadOnly Property MergeTo() As Integer
        Get
            Return _mergeTo
        End Get
    End Property

    Public ReadOnly Property SuppressEmptyLines() As Boolean
        Get
            Return _suppressEmptyLines
        End Get
    End Property

    Public ReadOnly Property EmailTo() As String
        Get
            Return _emailTo
        End Get
    End Property

    Public ReadOnly Property EmailSubject() As String
        Get
            Return _emailSubject
        End Get
    End Property

    Public ReadOnly Property EmailAttachment() As Boolean
        Get
            Return _emailAttachment
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Sub New(ByVal mergeDestination As WordDocumentHelper.MailMergeDestination, _
                   ByVal mergeGroup As WordDocumentHelper.MailMergeGroups)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        _mergeDestination = mergeDestination
        ' Only the e-mail destination enlarges the form to 351 by 270, shows the e-mail group and
        ' moves both buttons down to y 203 below it. Other destinations keep the designer layout.
        If _mergeDestination = WordDocumentHelper.MailMergeDestination.SendToEmail Then
            Me.Size = New System.Drawing.Size(351, 270)
            Me.grpboxEmail.Visible = True
            Me.btnMerge.Location = New Drawing.Point(Me.btnMerge.Location.X, 203)
            Me.btnCancel.Location = New Drawing.Point(Me.btnCancel.Location.X, 203)
        End If
        ' Stored for Load, which picks the e-mail merge fields offered in comboEmailTo from it.
        _mergeGroup = mergeGroup
        ' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

#Region "Create params"

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim c As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' Replaces the class style inherited from the base CreateParams with a fixed value
            ' before the window handle is created.
            c.ClassStyle = 520

            Return c
        End Get
    End Property
#End Region

#Region "Form Events"
    Private Sub frmMergeSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Each caption pairs an OfficeCore.Term.String lookup number with English text, joined
        ' with spaces or colons.
        Me.Text = OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise") & " " & OfficeCore.Term.String(7353, "Merge") & " " & OfficeCore.Term.String(8799, "Settings")
        grpboxMergeRecords.Text = OfficeCore.Term.String(7353, "Merge") & ": " & OfficeCore.Term.String(1126, "Records")
        rdbAll.Text = OfficeCore.Term.String(5614, "All")
        rdbFrom.Text = OfficeCore.Term.String(5007, "From")
        lblTo.Text = OfficeCore.Term.String(8165, "To") & ": "
        grpboxMergeFields.Text = OfficeCore.Term.String(7353, "Merge") & ": " & OfficeCore.Term.String(1754, "Fields")
        grpboxEmail.Text = OfficeCore.Term.String(5804, "E-Mail")
        lblEmailTo.Text = OfficeCore.Term.String(8165, "To")
        lblEmailSubject.Text = OfficeCore.Term.String(213, "Subject")

        btnMerge.Text = OfficeCore.Term.String(7353, "Merge")
        btnCancel.Text = OfficeCore.Term.String(1021, "Cancel")

        ' Appends the destination to the title. For e-mail, the merge button also gets an
        ' ellipsis. Any other value leaves both as they are.
        Select Case _mergeDestination
            Case WordDocumentHelper.MailMergeDestination.SendToEmail
                Me.Text = Me.Text & " (" & OfficeCore.Term.String(5804, "E-Mail") & ")"
                btnMerge.Text = btnMerge.Text & "..."
            Case WordDocumentHelper.MailMergeDestination.SendToNewDocument
                Me.Text = Me.Text & " (" & OfficeCore.Term.String(1355, "New") & ": " & OfficeCore.Term.String(7226, "Document") & ")"
            Case WordDocumentHelper.MailMergeDestination.SendToPrinter
                Me.Text = Me.Text & " (" & OfficeCore.Term.String(8650, "Printer") & ")"
            Case WordDocumentHelper.MailMergeDestination.SendToSynergy
                Me.Text = Me.Text & " (" & OfficeCore.Term.String(34430, "Calvetro Synergy Enterprise") & ")"
            Case Else
        End Select

        ' For the AE language setting these two captions are fixed English sentences rather than
        ' term lookups.
        If OfficeCore.Setting.Language.Equals("AE") Then
            Me.chkboxEmailAttachment.Text = "Send document as attachment"
            Me.checkEmptyLines.Text = "Print blank lines when data fields are empty"
        Else
            Me.chkboxEmailAttachment.Text = OfficeCore.Term.String(5804, "E-Mail") & ": " & OfficeCore.Term.String(37, "Attachment")
            Me.checkEmptyLines.Text = OfficeCore.Term.String(17392, "Empty") & ": " & OfficeCore.Term.String(15426, "Lines")
        End If

        comboEmailTo.Items.Clear()
        ' CRM offers two address fields and preselects the company one. HRM offers one. Any other
        ' group leaves the list empty, so _emailTo stays empty.
        If _mergeGroup = WordDocumentHelper.MailMergeGroups.CRM Then
            comboEmailTo.Items.Add("CRM_ContactPerson_Email")
            comboEmailTo.Items.Add("CRM_Company_Email")
            comboEmailTo.Text = "CRM_Company_Email"
        ElseIf _mergeGroup = WordDocumentHelper.MailMergeGroups.HRM Then
            comboEmailTo.Items.Add("HR_Office_Email")
            comboEmailTo.Text = "HR_Office_Email"
        Else
            'do nothing
        End If

        ' Runs the radio handler once to set the initial range to 1 through _maxRecords and sync
        ' the text boxes.
        Me.rdb_CheckedChanged(Nothing, Nothing)

    End Sub

    Private Sub btnMerge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMerge.Click
        If rdbFrom.Checked Then
            Dim tempInt As Integer = 0
            ' Rejects text that does not parse or is 0 or negative, keeps the dialog open with
            ' focus on the bad box, and leaves DialogResult unset.
            If Integer.TryParse(txtFrom.Text, tempInt) = False OrElse tempInt <= 0 Then
                OfficeUIHelper.ShowMessage("From: " & OfficeCore.Term.String(9023, "Must be greater than") & " 0", OfficeUIHelper.MessageType.Error, False)
                txtFrom.Focus()
                txtFrom.SelectAll()
                Exit Sub
            End If

            If Integer.TryParse(txtTo.Text, tempInt) = False OrElse tempInt <= 0 Then
                OfficeUIHelper.ShowMessage("To: " & OfficeCore.Term.String(9023, "Must be greater than") & " 0", OfficeUIHelper.MessageType.Error, False)
                txtTo.Focus()
                txtTo.SelectAll()
                Exit Sub
            End If

            ' Reversed bounds are swapped rather than rejected. From 10 and To 3 become From 3 and
            ' To 10, and both fields are set explicitly. Otherwise the values come from the
            ' TextChanged handlers.
            If CInt(txtFrom.Text) > CInt(txtTo.Text) Then
                tempInt = CInt(txtFrom.Text)
                txtFrom.Text = txtTo.Text
                txtTo.Text = tempInt
                _mergeFrom = CInt(txtFrom.Text)
                _mergeTo = CInt(txtTo.Text)
            End If
        End If

        ' With All checked, the range is the 1 through _maxRecords set by rdb_CheckedChanged.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

#Region "Radio button"

    Private Sub rdb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbFrom.CheckedChanged, rdbAll.CheckedChanged

        ' Both radio buttons raise this on every switch, and each time the range resets to 1
        ' through _maxRecords before any typed bounds are reapplied.
        _mergeFrom = 1
        _mergeTo = _maxRecords

        ' Clearing the boxes leaves the reset range intact because the TextChanged handlers ignore
        ' empty text.
        If rdbAll.Checked Then
            txtFrom.Text = String.Empty
            txtTo.Text = String.Empty
        Else
            txtFrom.Focus()
        End If

    End Sub

#End Region

#Region "Datacontrol events"

    Private Sub txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrom.GotFocus, txtTo.GotFocus
        ' Focusing either box selects From, whose CheckedChanged resets the range and moves focus
        ' to txtFrom.
        If rdbFrom.Checked = False Then
            rdbFrom.Checked = True
        End If
    End Sub

    Private Sub txtFrom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFrom.TextChanged
        ' Nonzero trimmed length counts as true, so empty or blank text leaves _mergeFrom
        ' unchanged.
        If txtFrom.Text.Trim().Length Then
            Dim tempInt As Integer = 0
            If Integer.TryParse(txtFrom.Text, tempInt) Then
                ' A start at or past the maximum pins both boxes to it. With a maximum of 50,
                ' typing 60 gives 50 in both boxes. Setting txtTo also raises its handler, which
                ' sets _mergeTo to 50.
                If tempInt >= _maxRecords Then
                    txtFrom.Text = _maxRecords
                    txtTo.Text = _maxRecords
                    _mergeFrom = _maxRecords
                Else
                    _mergeFrom = tempInt
                End If
            Else
                ' Unparsable text is selected and the field is not changed. Zero or negative
                ' values are accepted here and only rejected by the merge button.
                txtFrom.SelectAll()
            End If
        Else

        End If

    End Sub

    Private Sub txtTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTo.TextChanged
        If txtTo.Text.Trim().Length Then
            Dim tempInt As Integer = 0
            If Integer.TryParse(txtTo.Text, tempInt) Then
                ' Values above the maximum are rewritten to it, which raises this handler again
                ' and stores the maximum. With a maximum of 50, typing 80 yields 50. No check
                ' against From is made here.
                If tempInt > _maxRecords Then
                    txtTo.Text = _maxRecords
                Else
                    _mergeTo = tempInt
                End If
            Else
                txtTo.SelectAll()
            End If
        Else

        End If

    End Sub
#End Region

#Region "Checkboxes"

    Private Sub checkEmptyLines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkEmptyLines.CheckedChanged
        ' The checkbox asks whether blank lines are printed, so suppression is its inverse. It
        ' only changes on a toggle, so it stays False until then.
        _suppressEmptyLines = Not checkEmptyLines.Checked
    End Sub

    Private Sub txtEmailSubject_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailSubject.TextChanged
        _emailSubject = txtEmailSubject.Text
    End Sub

    Private Sub comboEmailTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboEmailTo.SelectedIndexChanged
        ' _emailTo follows only the selected item, not text typed into the combo box.
        _emailTo = comboEmailTo.SelectedItem
    End Sub

    Private Sub chkboxEmailAttachment_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkboxEmailAttachment.CheckedChanged
        _emailAttachment = chkboxEmailAttachment.Checked
    End Sub

#End Region

End Class
