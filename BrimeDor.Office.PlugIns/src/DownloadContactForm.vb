' Downloads a user's contacts or resources into Outlook through a VCardPersister. On load the form
' points the three browse fields at the spawn page, translates its captions and calls FillData,
' which fetches reference XML and fills the filter combos. The filtered options and OK stay
' disabled until that download succeeds. The option buttons route through EnableFiler, which
' switches the filter controls on or off. OK turns the filled filters into a string of
' "&Name=Value" pairs for the persister, whose OnAction and OnError events write progress into
' lblAnimation while it runs.
Imports BrimeDor.Office.Client.Utils
Imports System.Xml
Imports BrimeDor.Office.Controls

Public Class DownloadContactForm

    ''' <summary>
    ''' WithEvents wires the OnAction and OnError handlers below to whatever instance this field
    ''' holds, so assigning a new persister on each OK click moves the handlers to it.
    ''' </summary>
    Private WithEvents vCardSync As VCardPersister

    ''' <summary>
    ''' Order matters: EnableFiler sets the filter state before any data is loaded. FillData then
    ''' re-enables btnOk, optContacts and optResources, but only when the reference data arrived.
    ''' </summary>
    Private Sub DownloadContactForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        brwManager.BrowseUrl = OfficeCore.Setting.DefaultWebSite(False) & "/docs/SysBrowserSpawn.aspx"
        brwAccount.BrowseUrl = OfficeCore.Setting.DefaultWebSite(False) & "/docs/SysBrowserSpawn.aspx"
        brwResource.BrowseUrl = OfficeCore.Setting.DefaultWebSite(False) & "/docs/SysBrowserSpawn.aspx"

        TranslateForm()
        EnableFiler()
        btnOk.Enabled = False
        optContacts.Enabled = False
        optResources.Enabled = False

        FillData()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The sync runs on the UI thread, so the buttons are disabled and the wait cursor is shown
    ''' until it returns. Both the normal path and the Catch restore them.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            ' A fresh persister for each click, so no state carries over from an earlier run.
            vCardSync = New VCardPersister

            Dim olApp As New Microsoft.Office.Interop.Outlook.Application
            vCardSync.olApplication = olApp
            vCardSync.SynergyHome = OfficeCore.Setting.DefaultWebSite(False)
            ' The destination is the contacts folder for all four options.
            vCardSync.Destination = VCardSyncDestination.vsdContacts
            Me.Cursor = Cursors.WaitCursor

            btnOk.Enabled = False
            btnClose.Enabled = False
            ' Collects "&Name=Value" pairs from the filled filters, e.g. Division "D 1" and
            ' Manager "42" give "&Division=D+1&Manager=42". It stays empty when no filter is
            ' filled.
            Dim sParam As String = ""
            If optMyResources.Checked Then 'Resources
                vCardSync.SynchronizeMyResources()
            ElseIf optMyContacts.Checked Then 'Contacts
                vCardSync.SynchronizeMyContacts()
            ElseIf optResources.Checked Then 'Resources
                AddComboURLParam(sParam, "DivisionGroup1", cmbDivisionGroup1)
                AddComboURLParam(sParam, "DivisionGroup2", cmbDivisionGroup2)
                AddComboURLParam(sParam, "DivisionGroup3", cmbDivisionGroup3)
                AddComboURLParam(sParam, "DivisionGroup4", cmbDivisionGroup4)
                AddComboURLParam(sParam, "Division", cmbDivision)
                AddComboURLParam(sParam, "CostCenter", cmbCostCenter)
                AddComboURLParam(sParam, "JobTitle", cmbJobTitle)
                AddURLParam(sParam, "Manager", brwManager.Text)
                AddURLParam(sParam, "Resource", brwResource.Text)
                vCardSync.SynchronizeResourcesWithFilter(sParam)
            ElseIf optContacts.Checked Then 'Contacts
                ' In contacts mode brwManager is captioned Account Manager and brwResource browses
                ' accounts, and its text is sent as Contact.
                AddURLParam(sParam, "Account", brwAccount.Text)
                AddURLParam(sParam, "Manager", brwManager.Text)
                AddURLParam(sParam, "Contact", brwResource.Text)
                ' A contacts download needs at least one filter value. Otherwise only a message is
                ' shown and no sync call is made.
                If sParam <> "" Then
                    vCardSync.SynchronizeContactsWithFilter(sParam)
                Else 'cant search without anything
                    MessageBox.Show(OfficeCore.Term.String("27250", "Field can't be empty") & ": " & OfficeCore.Term.String("01378", "Filter"), "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            If vCardSync.ErrorText = "" Then
                lblAnimation.Text = OfficeCore.Term.String("01736", "Ready")
            Else
                MessageBox.Show(vCardSync.ErrorText, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            btnOk.Enabled = True
            btnClose.Enabled = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Unexpected errors go to the progress label rather than to a dialog.
            lblAnimation.Text = "An unexpected error has occurred: " & ex.Message
            btnOk.Enabled = True
            btnClose.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub optMyResources_CheckedChanged(sender As Object, e As EventArgs) Handles optMyResources.CheckedChanged

        EnableFiler()

    End Sub

    ''' <summary>
    ''' A single request with VCAction=101&amp;Data=all returns every reference list under a
    ''' CalvetroData root. Any exception, whether from the web call or from the parsing, leaves the
    ''' filtered options and OK disabled and shows the failure in the label.
    ''' </summary>
    Private Sub FillData()
        lblAnimation.Text = OfficeCore.Term.String("01599", "Retrieve") & ": " & OfficeCore.Term.String("17698", "Reference data")
        Try
            Dim result As XmlDocument = WebUtil.RetrieveXml(OfficeCore.Setting.DefaultWebSite(False) & "/docs/CRMvCard.aspx?VCAction=101&Data=all")

            FillDivisionGroupCombo(result, lblDivisionGroup1, cmbDivisionGroup1, 1)
            FillDivisionGroupCombo(result, lblDivisionGroup2, cmbDivisionGroup2, 2)
            FillDivisionGroupCombo(result, lblDivisionGroup3, cmbDivisionGroup3, 3)
            FillDivisionGroupCombo(result, lblDivisionGroup4, cmbDivisionGroup4, 4)

            ' Division and cost center items show "Code - Description". Job titles show only the
            ' description.
            FillCombo(cmbDivision, result.SelectNodes("CalvetroData/Divisions/Division"), "Code", "Description", True)
            FillCombo(cmbCostCenter, result.SelectNodes("CalvetroData/CostCenters/CostCenter"), "Code", "Description", True)
            FillCombo(cmbJobTitle, result.SelectNodes("CalvetroData/JobTitles/JobTitle"), "Code", "Description", False)
            lblAnimation.Text = OfficeCore.Term.String("26033", "Idle")
            optResources.Enabled = True
            optContacts.Enabled = True
            btnOk.Enabled = True
        Catch ex As Exception
            lblAnimation.Text = OfficeCore.Term.String("32576", "Download has failed") & ": " & OfficeCore.Term.String("17698", "Reference data")
        End Try
    End Sub

    Private Sub TranslateForm()

        ' Each Term.String call pairs a term id with an English text. The captions set here for
        ' brwManager and brwResource are replaced again by EnableFiler for contacts mode.
        Me.Text = OfficeCore.Term.String("07759", "Synchronize") & ": " & OfficeCore.Term.String(35821, "MS Outlook") & " - " & OfficeCore.Term.String("00291", "Contacts")
        optMyResources.Text = OfficeCore.Term.String("14211", "My resources")
        optMyContacts.Text = OfficeCore.Term.String("14213", "My contacts")
        optResources.Text = OfficeCore.Term.String("00013", "Resources")
        optContacts.Text = OfficeCore.Term.String("00291", "Contacts")
        GrpDownloadOption.Text = OfficeCore.Term.String("32572", "Download") & " (" & OfficeCore.Term.String("00231", "Options") & ")"
        GrpFilter.Text = OfficeCore.Term.String("01378", "Filter")
        GrpProgress.Text = OfficeCore.Term.String("10298", "Progress")
        cmbDivision.Caption = OfficeCore.Term.String("00064", "Division")
        cmbCostCenter.Caption = OfficeCore.Term.String("08494", "Cost center")
        cmbJobTitle.Caption = OfficeCore.Term.String("29537", "Job title")
        brwAccount.Caption = OfficeCore.Term.String("00008", "Account")
        brwManager.Caption = OfficeCore.Term.String("29906", "Manager")
        brwResource.Caption = OfficeCore.Term.String("00012", "Resource")
        btnOk.Text = OfficeCore.Term.String("09830", "OK")
        btnClose.Text = OfficeCore.Term.String("08450", "Close")

    End Sub

    ''' <summary>
    ''' Enables the filter controls for the checked option. Resources enables the seven combos,
    ''' Manager and Resource. Contacts enables Account, Manager and Resource. The two "My" options
    ''' enable none. The calls inside the loop give the same result however many controls the form
    ''' has.
    ''' </summary>
    Private Sub EnableFiler()

        GrpFilter.Enabled = optContacts.Checked Or optResources.Checked

        For Each c As Control In Me.Controls

            EnableEditControl(cmbDivisionGroup1, optResources.Checked)
            EnableEditControl(cmbDivisionGroup2, optResources.Checked)
            EnableEditControl(cmbDivisionGroup3, optResources.Checked)
            EnableEditControl(cmbDivisionGroup4, optResources.Checked)
            EnableEditControl(cmbDivision, optResources.Checked)
            EnableEditControl(cmbCostCenter, optResources.Checked)
            EnableEditControl(cmbJobTitle, optResources.Checked)
            EnableEditControl(brwAccount, optContacts.Checked)
            EnableEditControl(brwManager, optResources.Checked Or optContacts.Checked)
            EnableEditControl(brwResource, optResources.Checked Or optContacts.Checked)
        Next
        ' The resource field is cleared on every option change because its entity and meaning
        ' switch between resource and contact.
        brwResource.Text = ""

        If optContacts.Checked Then

            brwManager.Caption = OfficeCore.Term.String("07351", "Account Manager")
            brwResource.Caption = OfficeCore.Term.String("19654", "Contact")
        Else

            brwManager.Caption = OfficeCore.Term.String("29906", "Manager")
            brwResource.Caption = OfficeCore.Term.String("00012", "Resource")
        End If

        If optResources.Checked Then
            brwResource.Entity = StandardBrowser.Resource
        Else
            brwResource.Entity = StandardBrowser.Account
        End If

    End Sub

    ''' <summary>
    ''' For a contact browse, the browser is limited to the chosen account by passing "cmp_wwn;"
    ''' plus brwAccount.Code. The list is cleared first so repeated clicks don't pile up conditions.
    ''' </summary>
    Private Sub brwResource_ButtonClick(ByVal Sender As System.Object, ByVal e As System.EventArgs, ByRef GetEventControl As Boolean) Handles brwResource.ButtonClick
        ' Add extra parameter to retrieve extra data from ASP-code
        'extra parameter formate:  'Company Where UserWhere' f.e. "cmp_wwn;code"  meening the 'WHERE cmp_wwn =code'
        If optResources.Checked Then

        Else 'contact
            brwResource.ParamBrowser.Clear()
            brwResource.ParamBrowser.Add("cmp_wwn;" & brwAccount.Code)
        End If
    End Sub

    ''' <summary>
    ''' Ctrl is typed Object, so Enabled is resolved late-bound at run time. This lets the same
    ''' method handle both the dropdown fields and the browse fields.
    ''' </summary>
    Private Sub EnableEditControl(ByVal Ctrl As Object, ByVal bEnabled As Boolean)
        Ctrl.Enabled = bEnabled
    End Sub

    Private Sub FillDivisionGroupCombo(ByVal result As XmlDocument, ByVal lbl As Label, ByVal cmb As DropDownFieldControl, ByVal ClassID As Integer)

        Dim Node As XmlNode
        Dim Node2 As XmlNode
        Dim sCode As String

        For Each Node In result.SelectNodes("CalvetroData/DivisionGroupNames/DivisionGroupName")
            If FindNodeValue(Node, "ClassID") = ClassID Then
                lbl.Text = FindNodeValue(Node, "Description")
                cmb.AddItem((New DropDownFieldDataBoundValues() With {.Key = "", .Description = ""}))

                For Each Node2 In Node.SelectNodes("DivisionGroup")
                    sCode = FindNodeValue(Node2, "Code")
                    If sCode <> "<none>" Then
                        cmb.AddItem((New DropDownFieldDataBoundValues() With {.Key = sCode, .Description = FindNodeValue(Node2, "Description")}))
                    End If
                Next
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' The leading blank item stands for "no filter", because AddComboURLParam skips empty keys.
    ''' With PrefixCode, code "D1" and description "North" display as "D1 - North".
    ''' </summary>
    Private Sub FillCombo(ByVal cmb As DropDownFieldControl, ByVal Nodes As XmlNodeList, _
                          Optional CodeTag As String = "Code", Optional DescriptionTag As String = "Description", _
                          Optional PrefixCode As Boolean = False)
        Dim Node As XmlNode
        Dim sCode As String
        cmb.AddItem((New DropDownFieldDataBoundValues() With {.Key = "", .Description = ""}))
        For Each Node In Nodes
            sCode = FindNodeValue(Node, CodeTag)
            If PrefixCode Then
                cmb.AddItem((New DropDownFieldDataBoundValues() With {.Key = sCode, .Description = sCode & " - " & FindNodeValue(Node, DescriptionTag)}))
            Else
                cmb.AddItem((New DropDownFieldDataBoundValues() With {.Key = sCode, .Description = FindNodeValue(Node, "Description")}))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the node's InnerText, or Nothing when the query found no node.
    ''' </summary>
    Function GetNodeValue(ByVal Node As XmlNode)
        If Not Node Is Nothing Then
            Return Node.InnerText
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' QueryString is an XPath relative to ParentNode, and ParentNode itself must not be Nothing.
    ''' </summary>
    Function FindNodeValue(ByVal ParentNode As XmlNode, ByVal QueryString As String)
        Return GetNodeValue(ParentNode.SelectSingleNode(QueryString))
    End Function

    ''' <summary>
    ''' Adds the pair only when an item with a non-empty key is selected, so the blank first item
    ''' adds nothing.
    ''' </summary>
    Private Sub AddComboURLParam(ByRef sParam As String, ByRef ParamName As String, ByVal cmb As DropDownFieldControl)
        If cmb.SelectedKey <> "" Then
            AddURLParam(sParam, ParamName, cmb.SelectedKey)
        End If
    End Sub

    ''' <summary>
    ''' Value is compared to "" through late binding, so both Nothing and an empty string add
    ''' nothing. Otherwise "&amp;Name=" plus the encoded value is appended to sParam.
    ''' </summary>
    Private Sub AddURLParam(ByRef sParam As String, ByRef ParamName As String, ByVal Value As Object)
        If Value <> "" Then
            sParam = sParam & "&" & ParamName & "=" & URLEncode(Value)
        End If

    End Sub

    ''' <summary>
    ''' Walks from the last character to the first, so replacing a character with a longer escape
    ''' never shifts the positions still to visit. UCase lets lowercase letters fall into the kept
    ''' 65 to 90 range. Spaces become "+", and codes 0 to 15 become "%0" plus one hex digit, e.g. a
    ''' tab becomes "%09". Without Post, which is how AddURLParam calls it, every other character
    ''' becomes "%HH" (e.g. "&amp;" to "%26", "-" to "%2D"). A character whose Asc and AscW differ
    ''' becomes "&lt;^HHHH^&gt;". With Post, only the listed punctuation is escaped.
    ''' </summary>
    Function URLEncode(ByVal URLString As String, Optional ByVal Post As Boolean = False) As String ' Encode invalid chars in a string for URL use
        ' On any run-time error the function returns whatever URLEncode holds at that point.
        On Error GoTo L1
        Dim x As Integer
        Dim A As String, B As String
        URLEncode = URLString
        For x = Len(URLEncode) To 1 Step -1 ' Change invalid chars into %HH format
            A = Mid(URLEncode, x, 1)
            Select Case Asc(UCase(A))
                Case 48 To 57, 65 To 90 ' Digits 0-9 and letters A-Z
                Case 32
                    ' The Mid$ statement overwrites one character in place, which keeps the length
                    ' the same.
                    Mid$(URLEncode, x, 1) = "+" ' Spaces
                Case 0 To 15
                    ' LSet to x - 1 keeps the characters before position x, and Mid from x + 1
                    ' keeps those after it.
                    URLEncode = LSet(URLEncode, x - 1) & "%0" & Hex(Asc(A)) & Mid(URLEncode, x + 1)
                Case Else
                    If Post Then
                        Select Case A
                            Case "$", "&", "+", ",", "/", ":", ";", "=", "?", "@", _
                                 "<", ">", "#", "%", "{", "}", _
                                 "|", "\", "^", "~", "[", "]", "`"

                                URLEncode = LSet(URLEncode, x - 1) & "%" & Hex(Asc(A)) & Mid(URLEncode, x + 1)
                            Case Else
                        End Select
                    Else
                        If Asc(A) <> AscW(A) Then ' If unicode char.
                            B = "<^" & Hex(AscW(A)) & "^>"
                            URLEncode = LSet(URLEncode, x - 1) & B & Mid(URLEncode, x + 1)
                        Else
                            URLEncode = LSet(URLEncode, x - 1) & "%" & Hex(Asc(A)) & Mid(URLEncode, x + 1)
                        End If
                    End If
            End Select
        Next
        Exit Function
L1:
    End Function

    Private Sub optMyContacts_CheckedChanged(sender As Object, e As EventArgs) Handles optMyContacts.CheckedChanged

        EnableFiler()

    End Sub

    Private Sub optResources_CheckedChanged(sender As Object, e As EventArgs) Handles optResources.CheckedChanged

        EnableFiler()

    End Sub

    Private Sub optContacts_CheckedChanged(sender As Object, e As EventArgs) Handles optContacts.CheckedChanged

        EnableFiler()

    End Sub

    ''' <summary>
    ''' Division and the four division groups exclude each other. Choosing a division clears all the
    ''' groups, and choosing any group clears the division.
    ''' </summary>
    Private Sub cmbDivision_ChangeList(sender As Object, e As EventArgs) Handles cmbDivision.ChangeList
        If cmbDivision.SelectedValue <> "" Then
            cmbDivisionGroup1.Text = ""
            cmbDivisionGroup2.Text = ""
            cmbDivisionGroup3.Text = ""
            cmbDivisionGroup4.Text = ""
        End If
    End Sub

    Private Sub cmbDivisionGroup1_ChangeList(sender As Object, e As EventArgs) Handles cmbDivisionGroup1.ChangeList
        If cmbDivisionGroup1.SelectedValue <> "" Then
            cmbDivision.Text = ""
        End If
    End Sub
    Private Sub cmbDivisionGroup2_ChangeList(sender As Object, e As EventArgs) Handles cmbDivisionGroup2.ChangeList
        If cmbDivisionGroup2.SelectedValue <> "" Then
            cmbDivision.Text = ""
        End If
    End Sub
    Private Sub cmbDivisionGroup3_ChangeList(sender As Object, e As EventArgs) Handles cmbDivisionGroup3.ChangeList
        If cmbDivisionGroup3.SelectedValue <> "" Then
            cmbDivision.Text = ""
        End If
    End Sub
    Private Sub cmbDivisionGroup4_ChangeList(sender As Object, e As EventArgs) Handles cmbDivisionGroup4.ChangeList
        If cmbDivisionGroup4.SelectedValue <> "" Then
            cmbDivision.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Refresh forces a repaint between records, because the sync blocks the UI thread and the
    ''' label would otherwise not update. Cancel is left unchanged.
    ''' </summary>
    Private Sub vCardSync_OnAction(Action As VCardSyncAction, ExtraData As Object, ByRef Cancel As Boolean) Handles vCardSync.OnAction

        Select Case Action

            Case VCardSyncAction.vsaLoadData
                lblAnimation.Text = OfficeCore.Term.String("31540", "Loading records")
                Me.Refresh()
            Case VCardSyncAction.vsaSyncContact
                lblAnimation.Text = OfficeCore.Term.String("07759", "Synchronize") & ": " & ExtraData
                Me.Refresh()
        End Select

    End Sub

    ''' <summary>
    ''' Errors reported during the run only update the label. The dialog after the run comes from
    ''' the persister's ErrorText in btnOk_Click.
    ''' </summary>
    Private Sub vCardSync_OnError(Action As VCardSyncAction, ErrorText As String, ExtraData As Object) Handles vCardSync.OnError
        Select Case Action

            Case VCardSyncAction.vsaLoadData
                lblAnimation.Text = OfficeCore.Term.String("32576", "Download has failed") & ": " & ErrorText
                Me.Refresh()
            Case VCardSyncAction.vsaSyncContact
                lblAnimation.Text = OfficeCore.Term.String("26087", "Error during update") & ": " & ErrorText
                Me.Refresh()
        End Select
    End Sub

End Class
