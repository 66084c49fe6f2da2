' Gets a document choice for an Office client as a modal dialog result. The constructor stores the
' browser, the site and any known document. On load, a positive document number takes the direct
' path through ShowOpenDocumentFormGALNENIX. Otherwise the form fills its site list with the
' default web site and, when that is the only entry, hides itself and runs the picker at once.
' Either path sets DialogResult and closes, after which the caller reads DocumentId,
' DocumentNumber and DomainURL.
Imports BrimeDor.WebServiceProxy
Imports System.Web
Imports System.Text
Imports BrimeDor.Office.controls
Imports BrimeDor.Office.Client.Utils

Public Class OpenDocument

    Private _standardBrowser As StandardBrowser

    Private _officeApplicationType As String

    ''' <summary>
    ''' Guid.Empty unless the constructor got a non-empty GUID string or the picker returned a
    ''' document; a malformed string makes New Guid throw in the constructor.
    ''' </summary>
    Private _documentId As Guid
    ''' <summary>
    ''' Zero or less on entry means no document is known yet, which the Load handler uses to choose
    ''' the picker path.
    ''' </summary>
    Private _documentNumber As Integer
    Private _documentAttachmentId As Guid
    ''' <summary>
    ''' Starts as the constructor's site and is overwritten with the combo box text whenever the
    ''' picker runs.
    ''' </summary>
    Private _DomainURL As String
    Private _documentVersion As String

    ''' <summary>
    ''' A picker over the documents that standardBrowser lists for the application; a docID of
    ''' 1 or more with its site and GUID opens that document without asking.
    ''' </summary>
    Public Sub New(ByVal standardBrowser As StandardBrowser, ByVal officeApplicationType As String, ByVal docID As Integer, ByVal domainURL As String, ByVal docGUID As String)
        InitializeComponent()
        _standardBrowser = standardBrowser
        _officeApplicationType = officeApplicationType
        _documentNumber = docID
        _DomainURL = domainURL
        If Not String.IsNullOrEmpty(docGUID) Then _documentId = New Guid(docGUID)
    End Sub

#Region " F_Loads "
    Private Sub OpenDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me._documentNumber > 0 Then
            Me.ShowOpenDocumentFormGALNENIX(Me._documentNumber, Me._DomainURL, Me._documentId)
        Else
            WebSitesLabel.Text = OfficeCore.Term.String(325, "Web site")
            OpenButton.Text = OfficeCore.Term.String(24466, "Open")
            CancelButton.Text = OfficeCore.Term.String(1021, "Cancel")
            With WebSitesComboBox
                Dim defaultWebsite As String

                defaultWebsite = OfficeCore.Setting.DefaultWebSite
                .Items.Add(defaultWebsite)
                .Text = defaultWebsite
                ' With a single site there is nothing to choose, so the form stays hidden and the
                ' document picker opens directly.
                If .Items.Count = 1 Then
                    Me.Visible = False
                    ShowOpenDocumentForm()
                End If
            End With
        End If
    End Sub
#End Region

#Region " Buttons "
    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        ShowOpenDocumentForm()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Set before closing so the caller sees Cancel rather than the default result.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Lets the user pick a document of the web site in the list, and closes with OK once one is
    ''' picked or with Cancel when the picker is left.
    ''' </summary>
    Public Sub ShowOpenDocumentForm()
        _DomainURL = WebSitesComboBox.Text
        With DocumentBrowseControl
            ' Joins the spawn page to the site with exactly one slash: a site of abc or abc/ both
            ' give abc/docs/SysBrowserSpawn.aspx. The control's state is read right after Browse
            ' returns.
            .Browse(_DomainURL & If(_DomainURL.EndsWith("/"), "", "/") & "docs/SysBrowserSpawn.aspx", _standardBrowser)
            If .IsCanceled OrElse .IsClosed Then
                DialogResult = Windows.Forms.DialogResult.Cancel
            Else
                ' The picked value's ID must be in GUID form or New Guid throws; its Code becomes
                ' the number through StringUtil.ParseHumanID.
                _documentId = New Guid(.Value.ID)
                _documentNumber = StringUtil.ParseHumanID(.Value.Code)
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        End With
        ' Closes on both outcomes, so when called from Load the dialog ends without the form being
        ' shown.
        Close()
    End Sub
    Public Sub ShowOpenDocumentFormGALNENIX(ByVal docID As Integer, _
                                       ByVal DomainURL As String, _
                                       ByVal docGUID As Guid)

        Dim sbSpawnURL As New StringBuilder
        With sbSpawnURL
            .Append(DomainURL)
            If Not DomainURL.EndsWith("/") Then .Append("/")
            .Append("docs/SysBrowserSpawn.aspx")
        End With

        If Not String.IsNullOrEmpty(sbSpawnURL.ToString) Then

            With DocumentBrowseControl
                If Not .IsCanceled Then
                    ' OK is set only when docID is positive and ParseHumanID gives a non-zero
                    ' number; otherwise this method sets no DialogResult and leaves the form open.
                    If docID > 0 Then
                        _documentNumber = StringUtil.ParseHumanID(docID)
                        If _documentNumber <> 0 Then
                            If Not String.IsNullOrEmpty(docGUID.ToString) Then
                                _documentId = docGUID
                            End If
                            If Not .IsCanceled Then
                                DialogResult = Windows.Forms.DialogResult.OK
                                Close()
                            End If
                        End If
                    End If
                Else
                    ' A control that is already canceled ends the dialog with Cancel before any
                    ' document field changes.
                    DialogResult = Windows.Forms.DialogResult.Cancel
                    Close()
                End If
            End With

        End If
    End Sub

#End Region

#Region " Properties "
    Public ReadOnly Property StandardBrowser() As StandardBrowser
        Get
            Return _standardBrowser
        End Get
    End Property

    Public ReadOnly Property OfficeApplicationType() As String
        Get
            Return _officeApplicationType
        End Get
    End Property

    ''' <summary>
    ''' Read by the caller after an OK result; holds the constructor's GUID or the one taken from
    ''' the picker.
    ''' </summary>
    Public ReadOnly Property DocumentId() As Guid
        Get
            Return _documentId
        End Get
    End Property

    Public ReadOnly Property DocumentNumber() As Integer
        Get
            Return _documentNumber
        End Get
    End Property

    Public ReadOnly Property DocumentAttachmentId() As Guid
        Get
            Return _documentAttachmentId
        End Get
    End Property

    Public ReadOnly Property DomainURL() As String
        Get
            Return _DomainURL
        End Get
    End Property

    Public ReadOnly Property DocumentVersion() As String
        Get
            Return _documentVersion
        End Get
    End Property
#End Region

End Class
