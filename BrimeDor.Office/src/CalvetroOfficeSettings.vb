' A settings dialog that loads stored preferences (the service location URL, its history and two
' checkbox options) into its controls and writes them back on OK. The constructor calls
' ReadSettings, which fills the combo box through ServiceLocationItemsLoad. Leaving the combo box
' commits its text as the current URL and adds unseen entries to the history. OK compares the
' current URL with the one captured at open to set ServiceLocationChanged, then saves. Reset
' restores the defaults and reloads, but keeps the URL the dialog opened with as the comparison
' base.
Imports BrimeDor.Office.Controls

Public Class CalvetroOfficeSettings

#Region "Fields"

    Private _LastUsedUrl As String = "" ' the current service location url
    Private _InitialLastUsedUrl As String ' the startup service location url
    Private _ServiceLocationChanged As Boolean = False
    Private _OfficeWrapper As OfficeWrapper

    ''' <summary>
    ''' Loaded from Setting.WebsiteHistory, extended in LostFocus and written back in btnOk_Click.
    ''' </summary>
    Private _UrlHistory As Specialized.StringCollection

#End Region

#Region "Construct"
    Public Sub New(ByVal officeWrapper As OfficeWrapper)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _OfficeWrapper = officeWrapper

        Call ReadSettings()

        ' Outside Outlook the sender info option is greyed out, but its stored value is still
        ' loaded and saved.
        If Not _OfficeWrapper.IsOutlook Then
            chkShowSenderInfo.Enabled = False
        End If

    End Sub

    Private Sub ReadSettings()
        _LastUsedUrl = Setting.LastUsedWebsite
        ' Snapshot used by btnOk_Click to detect a change of service location.
        _InitialLastUsedUrl = _LastUsedUrl
        _UrlHistory = Setting.WebsiteHistory

        Call ServiceLocationItemsLoad()

        chkAlwaysShowCalvetroTaskPane.Checked = Setting.AlwaysShowCalvetroTaskPane()
        chkShowSenderInfo.Checked = Setting.AlwaysShowSenderInfo()
    End Sub

#End Region

#Region "Properties"
    Public ReadOnly Property ServiceLocationChanged() As Boolean
        Get
            Return _ServiceLocationChanged
        End Get

    End Property
#End Region

#Region "Events"

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try

            ' This compares against the value the dialog opened with, also after Reset All.
            If (_InitialLastUsedUrl = _LastUsedUrl) Then
                _ServiceLocationChanged = False
            Else
                _ServiceLocationChanged = True
            End If

            Setting.LastUsedWebsite = _LastUsedUrl
            Setting.WebsiteHistory = _UrlHistory
            Setting.AlwaysShowCalvetroTaskPane = chkAlwaysShowCalvetroTaskPane.Checked
            Setting.AlwaysShowSenderInfo() = chkShowSenderInfo.Checked

            Call Setting.Save()

            DialogResult = Windows.Forms.DialogResult.OK

            Call Close()

        Catch ex As Exception
            ' On failure DialogResult is never set to OK.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Settings not saved!")
            Close()
        End Try
    End Sub

    Private Sub cboServiceLocation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServiceLocation.GotFocus
        If (String.IsNullOrEmpty(cboServiceLocation.Text) = False) Then
            lblInputServiceLocation.Visible = False
        End If
    End Sub

    Private Sub cboServiceLocation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServiceLocation.LostFocus
        Dim _Text As String = cboServiceLocation.Text
        If (String.IsNullOrEmpty(_Text) = True) Then
            lblInputServiceLocation.Visible = True
        Else
            lblInputServiceLocation.Visible = False
            ' Non-empty text becomes the current URL. For example, a URL typed that is not yet in
            ' the history is added to both the history and the combo list, which keeps the two in
            ' step. Empty text keeps the previous URL and shows the prompt label.
            _LastUsedUrl = _Text
            If Not (_UrlHistory.Contains(_Text)) Then
                _UrlHistory.Add(_Text)
                Call AddNewServiceLocationItem(_Text)
            End If
        End If
    End Sub

    Private Sub cboServiceLocation_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboServiceLocation.MouseClick
        lblInputServiceLocation.Visible = False
    End Sub

    Private Sub cboServiceLocation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServiceLocation.TextChanged

    End Sub

    Private Sub ServiceLocationItemsLoad()
        ' Items are added only to an empty list. btnReset_Click clears the list first, so a reload
        ' does not add duplicates.
        If (cboServiceLocation.Items.Count = 0) Then

            Dim _url As String

            For Each _url In _UrlHistory
                AddNewServiceLocationItem(_url)
            Next

            ' With no stored last URL and a history of two or more entries, the first entry
            ' becomes current.
            If Len(_LastUsedUrl) = 0 AndAlso _UrlHistory.Count > 0 Then
                _LastUsedUrl = _UrlHistory(0)
            End If

            cboServiceLocation.Text = _LastUsedUrl
        End If


        If (String.IsNullOrEmpty(cboServiceLocation.Text) = True) Then
            lblInputServiceLocation.Visible = True
        Else
            lblInputServiceLocation.Visible = False

        End If
    End Sub

    Private Sub AddNewServiceLocationItem(ByVal text As String)
        cboServiceLocation.Items.Add(text)
    End Sub

    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles btnReset.Click
        Setting.Reset()
        cboServiceLocation.Items.Clear()
        Dim _OpenedUrl As String = _InitialLastUsedUrl
        Call ReadSettings()
        ' ReadSettings overwrote the snapshot with the reset value. Restoring it makes OK still
        ' compare against the URL the dialog opened with.
        _InitialLastUsedUrl = _OpenedUrl
    End Sub

#End Region


End Class
