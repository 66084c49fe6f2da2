' Routes each ribbon click in the Word add-in to shared controllers and helpers, passing the Word
' UI helper type so the shared code can tell which host is calling. On load it refreshes roaming
' data and pulls user settings from the server, then flags the add-in as loaded before relabelling
' the controls. Document commands go to the document controller, mail merge commands go to the
' Word document helper, and preference, login and settings commands go to the generic controller.
' The UI helper is built lazily and reused by the load and settings handlers.
Imports BrimeDor.Office
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.Personalization
Imports word = Microsoft.Office.Interop.Word

Partial Public Class CalvetroRibbon

    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        InitializeComponent()
        ' The image can only be assigned after InitializeComponent, because the button field is
        ' created by that call and is Nothing before it.
        Me.WordPreferencesRibbonButton.Image = OfficeCore.GetResourceBitmap("setupicon.ico")
    End Sub
    ''' <summary>
    ''' Reads Current on every access instead of caching it, so each click uses whatever controller
    ''' instance is current at that moment.
    ''' </summary>
    Public ReadOnly Property Controller() As GenericModel.GenericController
        Get
            Return GenericModel.GenericController.Current
        End Get
    End Property
    Public ReadOnly Property DocumentController() As DocumentModel.DocumentController
        Get
            Return DocumentModel.DocumentController.Current
        End Get
    End Property

    Friend wrapper As word.WordDocument
    Private frmLink As HyperLinkForm
    Private frmReq As RequestForm

    Private _wordUIHelper As WordUIHelper
    ''' <summary>
    ''' Creates the helper on first access and returns that same instance afterwards, so the load
    ''' and settings handlers share one helper.
    ''' </summary>
    Private ReadOnly Property UIHelper() As WordUIHelper
        Get
            If _wordUIHelper Is Nothing Then
                _wordUIHelper = New WordUIHelper
            End If
            Return _wordUIHelper
        End Get
    End Property

    Private Sub WordPreferencesRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordPreferencesRibbonButton.Click
      ' Type.GetType resolves the helper type from its name string at click time, whereas some
      ' handlers below use the compile-time GetType(WordUIHelper) instead.
      Call Controller.LaunchPreference(System.Type.GetType(WordUIHelper.GetTypeName), GenericModel.OfficeApplication.MSWord)
    End Sub

    Private Sub CalvetroTaskPaneManager_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub WordUpdateSettingsRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordUpdateSettingsRibbonButton.Click
        ' Settings are updated before the refresh so the labels and images come from the new
        ' settings.
        Call Controller.UpdateUserSettings(GetType(WordUIHelper))
        Call UIHelper.RefreshRibbonControlLabelAndImage(True)
    End Sub

    Private Sub CalvetroRibbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load

        ' Roaming data is refreshed before settings are loaded from the server, and the loaded
        ' flag is set only once both calls have returned. Any exception is caught and dropped, so
        ' a failed load leaves the flag unchanged.
        Try
            OfficeCore.UpdateRoamingLocal()
            OfficeCore.Setting.Load(GetUserSettingsFrom.Server, True)
            Globals.CalvetroAddIn._isSettingsLoaded = True

        Catch ex As System.Exception
        Finally
            ' Runs whether loading succeeded or not, so the ribbon is relabelled even after a
            ' failure.
            Call Me.UIHelper.RefreshRibbonControlLabelAndImage(True)
        End Try
    End Sub

    Private Sub LoginRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles LoginRibbonButton.Click
        ' The Boolean result of the login check is not used, so this click only triggers the check
        ' itself.
        Call Me.Controller.IsUserLogin(GetType(WordUIHelper), False)
    End Sub

    ''' <summary>
    ''' Shared by the Open buttons on the Home and GALNENIX tabs.
    ''' </summary>
    Private Sub WordOpenDocumentRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordHomeOpenDocumentRibbonButton.Click, WordGALNENIXOpenDocumentRibbonButton.Click
        Call Me.DocumentController.OpenDocument(GetType(WordUIHelper), -1, Nothing, Nothing, Nothing, Nothing, False)
    End Sub

    ''' <summary>
    ''' One handler serves both split buttons and their Save items on the Home and GALNENIX tabs.
    ''' </summary>
    Private Sub QuickSaveRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordHomeQuickSaveRibbonButton.Click, WordGALNENIXQuickSaveRibbonSplitButton.Click, WordGALNENIXQuickSaveRibbonButton.Click, WordHomeQuickSaveRibbonSplitButton.Click
        ' All four Save controls reach this one call with QuickSave and an empty argument array.
        ' Only the SaveMethod value tells it apart from the Save As handler below.
        Call Me.DocumentController.SaveDocument(System.Type.GetType(WordUIHelper.GetTypeName), Common.SaveMethod.QuickSave, True, New Object() {})
    End Sub

    Private Sub SaveAsRibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordHomeSaveAsRibbonButton.Click, WordGALNENIXSaveAsRibbonButton.Click
        Call Me.DocumentController.SaveDocument(System.Type.GetType(WordUIHelper.GetTypeName), Common.SaveMethod.SaveAs, True, New Object() {})
    End Sub

    Private Sub WordViewRibbonToggleButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordHomeViewRibbonToggleButton.Click, WordGALNENIXViewRibbonToggleButton.Click
        Call Me.DocumentController.ViewDocument(System.Type.GetType(WordUIHelper.GetTypeName))
    End Sub

    
    Private Sub WordMakeMergeDocument_CRM_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordMakeMergeDocument_CRM_RibbonButton.Click

        ' The CRM and HRM make-merge buttons differ only in the group they pass. Both pass True,
        ' unlike the call inside CheckForCRMTags, which passes False.
        Call WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.CRM, True)
    End Sub

    Private Sub WordMakeMergeDocument_HRM_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordMakeMergeDocument_HRM_RibbonButton.Click

        Call WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.HRM, True)
    End Sub

    Private Sub WordSelectGroup_CRM_Search_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordSelectGroup_CRM_Search_RibbonButton.Click
        ' The four select-group handlers differ only in their group (CRM or HRM) and their last
        ' flag, which is False for the Search buttons and True for the Template buttons.
        Call WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.CRM, False)
    End Sub

    Private Sub WordSelectGroup_CRM_Template_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordSelectGroup_CRM_Template_RibbonButton.Click

        Call WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.CRM, True)
    End Sub

    Private Sub WordSelectGroup_HRM_Search_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordSelectGroup_HRM_Search_RibbonButton.Click
        Call WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.HRM, False)
    End Sub

    Private Sub WordSelectGroup_HRM_Template_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordSelectGroup_HRM_Template_RibbonButton.Click

        Call WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.HRM, True)
    End Sub

    Private Sub WordPerformMerge_NewDocument_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordPerformMerge_NewDocument_RibbonButton.Click
        ' Each perform-merge button maps to exactly one destination: new document, printer, email
        ' or Synergy.
        Call WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeDestination.SendToNewDocument)
    End Sub

    Private Sub WordPerformMerge_Printer_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordPerformMerge_Printer_RibbonButton.Click
        Call WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeDestination.SendToPrinter)
    End Sub

    Private Sub WordPerformMerge_Email_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordPerformMerge_Email_RibbonButton.Click
        Call WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeDestination.SendToEmail)
    End Sub

    Private Sub WordPerformMerge_Synergy_RibbonButton_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles WordPerformMerge_Synergy_RibbonButton.Click

        Call WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeDestination.SendToSynergy)
    End Sub

    ''' <summary>
    ''' Activates the active document first so the simulated keys reach Word rather than another
    ''' window. It then presses Alt to show key tips, types the custom tab's key tip, and backs out
    ''' with Alt and two Escapes. Each 50 ms sleep gives Word time to process a key before the next
    ''' one arrives, so the method blocks for about 250 ms.
    ''' </summary>
    Private Sub SendKeyTip()
        Globals.CalvetroAddIn.Application.ActiveDocument.Activate()
        System.Windows.Forms.SendKeys.Send("%")
        System.Threading.Thread.Sleep(50)
        System.Windows.Forms.SendKeys.Send(Me.tabCalvetroSynergyEnterprise.KeyTip)
        System.Threading.Thread.Sleep(50)
        System.Windows.Forms.SendKeys.Send("%")
        System.Threading.Thread.Sleep(50)
        System.Windows.Forms.SendKeys.Send("{ESC}")
        System.Threading.Thread.Sleep(50)
        System.Windows.Forms.SendKeys.Send("{ESC}")
        System.Threading.Thread.Sleep(50)
    End Sub

    ''' <summary>
    ''' Walks the document's merge fields twice. The first pass can open the CRM task pane, and the
    ''' second pass decides the result.
    ''' </summary>
    <Obsolete("Function has been moved to WordDocumentHelper")> _
    Private Function CheckForCRMTags(ByVal doc As Microsoft.Office.Interop.Word.Document) As Boolean
        Try
            Dim bIsCRM As Boolean = False
            Dim field As Microsoft.Office.Interop.Word.MailMergeField
            Dim sCrmFldName As String = "CRM_"
            Dim sSelectionName As String = "BACO_CRM_"
            Dim sFieldName As String = ""
            ' The cached field list is only tested for Nothing. Its absence is what allows the
            ' first pass to open the task pane.
            Dim data As System.Collections.ArrayList = BrimeDor.Office.Client.ApplicationRuntime.Cache.Item("AllMailMergeFields")

            'checking the existence of selectiongroupby fields when creating a document which is not mail merge type.
            If doc.MailMerge.Fields.Count > 0 AndAlso data Is Nothing Then
                For Each field In doc.MailMerge.Fields
                    ' Mid from position 13 skips the leading 12 characters of the field code, and
                    ' Trim removes the padding. For example, " MERGEFIELD CRM_Name " becomes
                    ' "CRM_Name".
                    sFieldName = Trim(Mid(field.Code.Text, 13))
                    If sFieldName.StartsWith(sCrmFldName) OrElse sFieldName.StartsWith(sSelectionName) Then
                        Call WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.CRM, False)
                        Exit For
                    End If
                Next
            End If

            For Each field In doc.MailMerge.Fields
                sFieldName = Trim(Mid(field.Code.Text, 13))
                ' A field counts only if the lookup returns a non-empty string and the name has
                ' one of the two prefixes. Both prefixes are checked because BACO_CRM_ does not
                ' start with CRM_.
                If Globals.CalvetroAddIn.GetLookup(sFieldName).Length > 0 Then
                    If sFieldName.StartsWith(sCrmFldName) OrElse sFieldName.StartsWith(sSelectionName) Then
                        bIsCRM = True
                        Exit For
                    End If
                End If
            Next

            Return bIsCRM
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Nothing happens unless the login check returns True.
    ''' </summary>
    Private Sub OpenMailMergeSearchForm(ByVal iOption As Integer)
        If Controller.IsUserLogin(GetType(WordUIHelper), False) Then

            ' The Or operator evaluates all three license comparisons. A matching license type
            ' shows the message, then disables and hides the Word ribbon controls before leaving,
            ' so no search form opens.
            If OfficeCore.Resource.UserLicenseType = UserLicenseType.ServiceDesk Or OfficeCore.Resource.UserLicenseType = UserLicenseType.Employee Or OfficeCore.Resource.UserLicenseType = UserLicenseType.ServiceProvider Then
                MessageBox.Show(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Call Tools.SetRibbonControlsEnabledProperties(Globals.Ribbons.CalvetroRibbon, False, "Word", Nothing)
                Call Tools.SetRibbonControlsVisibleProperties(Globals.Ribbons.CalvetroRibbon, False, "Word", Nothing)
                Exit Sub
            End If
            Dim frmMailMergeSearchForm As New MailMergeSearchForm
            ' The caller's option is copied into SearchType before the dialog is shown, so the
            ' form can read it as it opens.
            frmMailMergeSearchForm.SearchType = iOption
            ' The form is closed explicitly only when the dialog returns OK. Any other result
            ' leaves it as ShowFormDialog returned it.
            If OfficeUIHelper.ShowFormDialog(frmMailMergeSearchForm) = System.Windows.Forms.DialogResult.OK Then
                frmMailMergeSearchForm.Close()
            End If
        End If
    End Sub

End Class
