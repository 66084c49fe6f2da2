' Supplies the add-in's custom Word ribbon and answers every callback the ribbon XML names.
' GetCustomUI hands Word the embedded ribbon XML, and Ribbon_Load keeps the IRibbonUI in a shared
' field that later invalidations use. Word then asks the get callbacks, keyed by control id, for
' labels, images, tips, visibility, enabled and pressed state; these depend on the license type,
' on function rights re-read by WordMakeMergeDocument_InitVariables and on the active document.
' Click callbacks pass the Word UI helper type on to DocumentController, GenericController or
' WordDocumentHelper. Invalidating the ribbon makes Word call the get callbacks again, which is
' how a change of state reaches the buttons.
Imports System
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Imports BrimeDor.Office.OfficeModel.GenericModel
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Personalization

Imports WordDocumentHelper = BrimeDor.Office.OfficeModel.DocumentModel.WordDocumentHelper


Imports Microsoft.Office.Core


''' <summary>
''' Class to handle the synergy Word ribbon.
''' </summary>
''' <remarks></remarks>
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class SynergyRibbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

    ' ------------------------------------------------------------
    ' Attributes
    ' ------------------------------------------------------------

    '
    ' Variables for mail merge groups.
    '
    ' Set by function WordMakeMergeDocument_InitVariables().
    '
    Private Shared ribbon As Microsoft.Office.Core.IRibbonUI
    ''' <summary>
    ''' Instance flags that are overwritten on each mail merge visibility callback, so they follow
    ''' the user's current rights rather than the rights at load time.
    ''' </summary>
    Private bHRM As Boolean
    Private bCRM As Boolean
    Private bInternal As Boolean

    ''' <summary>
    ''' Created lazily by the view toggle's GetEnabled branch and reused by later calls.
    ''' </summary>
    Private wordDocHelper As OfficeModel.DocumentModel.WordDocumentHelper

    ''' <summary>
    ''' Created lazily through reflection from WordUIHelper.GetTypeName() by whichever GetEnabled
    ''' branch needs it first, then shared by the others.
    ''' </summary>
    Private uiHelper As OfficeUIHelper
    ''' <summary>
    ''' Kept so that a click brings back a form that is still running instead of opening a second
    ''' one.
    ''' </summary>
    Private frmLink As HyperLinkForm
    Private frmReq As RequestForm

    ''' <summary>
    ''' Shared, so other code in the assembly can change these and then call InvalidateControl to
    ''' make Word ask the callbacks again.
    ''' </summary>
    Friend Shared hideAll As Boolean
    Friend Shared ribbonLoad As Boolean
    ''' <summary>
    ''' Written only by the MailMergeGroup branch of GetVisible and read by GetEnabled, so the merge
    ''' buttons stay disabled until Word has asked for that group's visibility.
    ''' </summary>
    Friend Shared mailMergeGroupVisible As Boolean
    Friend Shared viewDocument As Boolean

    ' ------------------------------------------------------------
    ' IRibbonExtensibility members
    ' ------------------------------------------------------------

    'Implement set of functions used to customize the Ribbon. 
    Public Function GetCustomUI(ByVal ribbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        ' Word calls this once for each ribbon type; only the document window gets custom XML, and
        ' Nothing leaves every other ribbon untouched.
        If ribbonID = "Microsoft.Word.Document" Then
            ' The name must match an embedded resource in this assembly (compared without regard
            ' to case); when none matches, Nothing comes back and the ribbon is not customized.
            Return GetResourceText("BrimeDor.Office.Word.SynergyRibbon.xml")
        End If
        Return Nothing
    End Function

    Public Sub Ribbon_Load(ByVal ribbonUI As Microsoft.Office.Core.IRibbonUI)
        ' Every later Invalidate or InvalidateControl goes through this stored reference, so those
        ' calls need Ribbon_Load to have run first.
        ribbon = ribbonUI
        hideAll = False
        ribbonLoad = True
    End Sub

    ' Members used by XML callbacks.
    Public Function GetLabel(control As IRibbonControl) As String
        ' Labels come from OfficeCore.Term.String with a numeric key and English text; ids that
        ' share a case share one label.
        Select Case control.Id

            Case "tabCalvetroSynergyEnterprise"
                'Set version string
                Dim MajorVersion As Integer
                MajorVersion = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddIn.Application.Version)
                ' Major version 15 gets an upper-case tab label; every other version gets mixed
                ' case.
                If MajorVersion = 15 Then
                    Return "SYNERGY"
                Else
                    Return "Synergy"
                End If
            Case "MailMergeGroup" : Return OfficeCore.Term.String(204, "Mail Merge")
            Case "WordMakeMergeRibbonButton" : Return OfficeCore.Term.String(35764, "Make a merge document")
            Case "WordMakeMergeDocument_CRM_RibbonButton", "WordSelectGroup_CRM_RibbonButton"
                Return OfficeCore.Term.String(1, "CRM")
            Case "WordMakeMergeDocument_HRM_RibbonButton", "WordSelectGroup_HRM_RibbonButton"
                Return OfficeCore.Term.String(32656, "HRM")

            Case "WordSelectGroupRibbonButton" : Return OfficeCore.Term.String(35765, "Select target group")
            Case "WordSelectGroup_CRM_Search_RibbonButton", "WordSelectGroup_HRM_Search_RibbonButton"
                Return OfficeCore.Term.String(8788, "Search")
            Case "WordSelectGroup_CRM_Template_RibbonButton", "WordSelectGroup_HRM_Template_RibbonButton"
                Return OfficeCore.Term.String(9844, "Template")
            Case "WordPerformMergeRibbonButton" : Return OfficeCore.Term.String(35766, "Perform mail merge")
            Case "WordPerformMerge_NewDocument_RibbonButton" : Return OfficeCore.Term.String(35984, "New MS Word Document")
            Case "WordPerformMerge_Printer_RibbonButton" : Return OfficeCore.Term.String(35985, "Send to printer")
            Case "WordPerformMerge_Email_RibbonButton" : Return OfficeCore.Term.String(35986, "Send email")
            Case "WordPerformMerge_Synergy_RibbonButton" : Return OfficeCore.Term.String(35987, "Save to Calvetro Synergy Enterprise")

                ' Word
            Case "OptionsGroup" : Return OfficeCore.Term.String(8882, "Options")
            Case "GALNENIXOptionsGroupRibbonGallery" : Return OfficeCore.Term.String(38529, "More")
            Case "WordPreferencesRibbonButton" : Return OfficeCore.Term.String(35284, "Preferences")
            Case "WordUpdateSettingsRibbonButton" : Return OfficeCore.Term.String(8746, "Refresh")
            Case "GALNENIXSaveAndViewGroup" : Return OfficeCore.Term.String(38480, "Save and View")
            Case "WordGALNENIXOpenDocumentRibbonButton", "WordHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(24466, "Open")
            Case "WordGALNENIXQuickSaveRibbonSplitButton_btn", "WordGALNENIXQuickSaveRibbonButton", _
              "WordHomeQuickSaveRibbonButton", "WordHomeQuickSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(24522, "Save")
            Case "WordGALNENIXSaveAsRibbonButton", "WordHomeSaveAsRibbonButton"
                Return OfficeCore.Term.String(9879, "Save as")
            Case "WordGALNENIXViewRibbonToggleButton", "WordHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(33, "View")
        End Select

        ' An id with no case returns Nothing, so that control has no label from this callback.
        Return Nothing
    End Function

    Public Function GetImage(control As IRibbonControl) As System.Drawing.Bitmap
        ' Each branch builds a new Bitmap from the named resource image, so Word gets a fresh
        ' instance on every call.
        Select Case control.Id

                ' (Mail merge group)
            Case "WordMakeMergeRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("MergeDocument_Large"))
            Case "WordSelectGroupRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("TargetGroup_Large"))
            Case "WordPerformMergeRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("MailMerge_Large"))

                ' Word
            Case "GALNENIXOptionsGroupRibbonGallery"
                Return New Bitmap(OfficeCore.GetResourceBitmap("Options_32"))
            Case "WordPreferencesRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("Customize_Large"))
            Case "WordUpdateSettingsRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("Preference_Large"))

            Case "WordGALNENIXOpenDocumentRibbonButton", "WordHomeOpenDocumentRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("OpenDocument_Large"))

            Case "WordGALNENIXQuickSaveRibbonSplitButton_btn", "WordHomeQuickSaveRibbonSplitButton_btn"
                Return New Bitmap(OfficeCore.GetResourceBitmap("QuickSave_Large"))
            ' The plain save and save-as buttons share the small QuickSave image, while the
            ' split-button halves use the large one.
            Case "WordGALNENIXQuickSaveRibbonButton", "WordGALNENIXSaveAsRibbonButton", _
                "WordHomeQuickSaveRibbonButton", "WordHomeSaveAsRibbonButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("QuickSave"))

            Case "WordGALNENIXViewRibbonToggleButton", "WordHomeViewRibbonToggleButton"
                Return New Bitmap(OfficeCore.GetResourceBitmap("View_Large"))
        End Select

        ' Ids not listed get no image.
        Return Nothing
    End Function

    ''' <summary>
    ''' Only the mail merge, preferences, refresh, open, split-button save and view controls have
    ''' screen tips; every other id gets Nothing.
    ''' </summary>
    Public Function GetScreenTip(control As IRibbonControl) As String
        Select Case control.Id

                ' (Mail merge group)
            Case "WordMakeMergeRibbonButton" : Return OfficeCore.Term.String(35764, "Make a merge document")
            Case "WordSelectGroupRibbonButton" : Return OfficeCore.Term.String(35765, "Select target group")
            Case "WordPerformMergeRibbonButton" : Return OfficeCore.Term.String(35766, "Perform mail merge")

                ' Word
            Case "WordPreferencesRibbonButton" : Return OfficeCore.Term.String(35284, "Preferences")
            Case "WordUpdateSettingsRibbonButton" : Return OfficeCore.Term.String(8746, "Refresh")

            Case "WordGALNENIXOpenDocumentRibbonButton", "WordHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(24466, "Open")

            Case "WordGALNENIXQuickSaveRibbonSplitButton_btn", "WordHomeQuickSaveRibbonSplitButton_btn" : Return OfficeCore.Term.String(24522, "Save")

            Case "WordGALNENIXViewRibbonToggleButton", "WordHomeViewRibbonToggleButton" : Return OfficeCore.Term.String(33, "View")
        End Select

        Return Nothing
    End Function

    Public Function GetSuperTip(control As IRibbonControl) As String
        ' Super tips are longer descriptions; both open buttons resolve to the same text through
        ' two separate cases.
        Select Case control.Id

                ' (Mail merge group)
            Case "WordMakeMergeRibbonButton"
                Return OfficeCore.Term.String(36358, "Select Mail Merge field")
            Case "WordSelectGroupRibbonButton"
                Return OfficeCore.Term.String("36359", "Start mail merge by searching on Accounts or Resources to merge with the selected field")
            Case "WordPerformMergeRibbonButton"
                Return OfficeCore.Term.String(36360, "Upload the merged result")

                ' Word
            Case "WordPreferencesRibbonButton"
                Return OfficeCore.Term.String(36356, "To launch out the Preferences screen")
            Case "WordUpdateSettingsRibbonButton"
                Return OfficeCore.Term.String(37350, "Update local terms and user settings")

            Case "WordGALNENIXOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(36353, "To launch out the Open screen")
            Case "WordGALNENIXQuickSaveRibbonSplitButton_btn", _
                "WordHomeQuickSaveRibbonSplitButton_btn"
                Return OfficeCore.Term.String(36354, "Save a document to Calvetro Synergy Enterprise")

            Case "WordGALNENIXViewRibbonToggleButton", "WordHomeViewRibbonToggleButton"
                Return OfficeCore.Term.String(36355, "View document created in Calvetro Synergy Enterprise")

            Case "WordHomeOpenDocumentRibbonButton"
                Return OfficeCore.Term.String(36353, "To launch out the Open screen")
        End Select

        Return Nothing
    End Function

    Public Function GetVisible(control As IRibbonControl) As Boolean
        ' Starts as False, so a branch that assigns nothing returns hidden.
        Dim bVisible As Boolean
        Select Case control.Id

                ' GALNENIX_Tab
            Case "tabCalvetroSynergyEnterprise", "CalvetroSynergyEnterpriseGroup"
                ' The tab and its main group are shown unless hideAll has been set; Ribbon_Load
                ' clears it.
                Return Not hideAll

            Case "MailMergeGroup"
                ' The group is hidden for Administrator and Evaluation licenses and when Word
                ' merge is turned off in the MS Word settings; only then are the rights checked.
                If OfficeCore.Resource.UserLicenseType = UserLicenseType.Administrator Then
                    Return False 'Client stated on 15-10-2012 that they do not want admin to see anything regarding MS Word mail merge
                Else : If OfficeCore.Resource.UserLicenseType = UserLicenseType.Administrator OrElse OfficeCore.Resource.UserLicenseType = UserLicenseType.Evaluation OrElse Not OfficeCore.Setting.MSWord.IsWordMergeEnabled Then
                        bVisible = False
                    Else
                        bVisible = True
                    End If
                End If

                If Not bVisible Then
                    Return False
                End If

                ' Makes the variables are initialized before we use them.
                WordMakeMergeDocument_InitVariables()

                ' After the license checks pass, the group is shown when the user has the HRM or
                ' CRM right, or has an Internal license.
                If bHRM OrElse bCRM Then
                    bVisible = True
                ElseIf bInternal Then
                    bVisible = True
                Else
                    bVisible = False
                End If

                ' Stored for GetEnabled, which will not enable the select-group or perform-merge
                ' buttons unless this was True.
                mailMergeGroupVisible = bVisible

                Return bVisible

            Case "WordMakeMergeDocument_CRM_RibbonButton", "WordSelectGroup_CRM_RibbonButton", _
                "WordSelectGroup_CRM_Search_RibbonButton", "WordSelectGroup_CRM_Template_RibbonButton"
                bVisible = False

                ' Makes the variables are initialized before we use them.
                WordMakeMergeDocument_InitVariables()

                ' An Internal license makes the CRM buttons visible by default, but either branch
                ' below can override that.
                If OfficeCore.Resource.UserLicenseType = UserLicenseType.Internal Then
                    bVisible = True
                End If

                ' With any HRM or CRM right the CRM buttons follow bCRM alone. For example, an
                ' internal user holding only the HRM right sees no CRM button, because bCRM is
                ' False.
                If bHRM OrElse bCRM Then
                    bVisible = bCRM
                ElseIf bInternal Then
                    ' An internal user with neither right keeps only the CRM make-merge button;
                    ' the CRM select-group button and its search and template entries are hidden.
                    If control.Id = "WordMakeMergeDocument_CRM_RibbonButton" Then
                        bVisible = True
                    End If
                    If control.Id = "WordSelectGroup_CRM_Search_RibbonButton" Then
                        bVisible = False
                    End If
                    If control.Id = "WordSelectGroup_CRM_RibbonButton" Then
                        bVisible = False
                    End If
                    If control.Id = "WordSelectGroup_CRM_Template_RibbonButton" Then
                        bVisible = False
                    End If
                End If

                Return bVisible
            Case "WordMakeMergeDocument_HRM_RibbonButton", "WordSelectGroup_HRM_RibbonButton", _
                "WordSelectGroup_HRM_Search_RibbonButton", "WordSelectGroup_HRM_Template_RibbonButton"
                bVisible = False

                ' Makes the variables are initialized before we use them.
                WordMakeMergeDocument_InitVariables()

                If OfficeCore.Resource.UserLicenseType = UserLicenseType.Internal Then
                    bVisible = True
                End If

                ' With any right the HRM buttons follow bHRM, so an internal user with only the
                ' CRM or Mobile right does not see them.
                If bHRM OrElse bCRM Then
                    bVisible = bHRM
                ElseIf bInternal Then
                    bVisible = False
                End If

                Return bVisible

                'Perform Merge
            Case "WordPerformMergeRibbonButton", "WordSelectGroupRibbonButton", "WordMakeMergeRibbonButton"
                bVisible = False

                ' Makes the variables are initialized before we use them.
                WordMakeMergeDocument_InitVariables()

                ' The three main merge buttons are shown for an Internal license or for any HRM or
                ' CRM right; otherwise they stay hidden.
                If OfficeCore.Resource.UserLicenseType = UserLicenseType.Internal Then
                    bVisible = True
                End If

                If bHRM OrElse bCRM Then
                    bVisible = True
                ElseIf bInternal Then
                    bVisible = True
                End If

                Return bVisible

            Case "WordPerformMerge_NewDocument_RibbonButton", _
                "WordPerformMerge_Printer_RibbonButton", "WordPerformMerge_Email_RibbonButton", _
                "WordPerformMerge_Synergy_RibbonButton"
                ' The perform-merge destinations (new document, printer, email, Synergy) are
                ' visible only to Internal licenses.
                If OfficeCore.Resource.UserLicenseType = UserLicenseType.Internal Then
                    Return True
                End If
                Return False
            ' Any id not listed is hidden, so a new control that uses this callback needs its own
            ' case.
            Case Else
                Return False
        End Select
    End Function

    Public Function GetEnabled(control As IRibbonControl) As Boolean
        Select Case control.Id

                ' (Mail merge group)
            Case "WordMakeMergeDocument_CRM_RibbonButton", "WordMakeMergeDocument_HRM_RibbonButton", "WordSelectGroup_CRM_RibbonButton", _
                "WordSelectGroup_CRM_Search_RibbonButton", "WordSelectGroup_CRM_Template_RibbonButton", _
            "WordSelectGroup_HRM_RibbonButton", "WordSelectGroup_HRM_Search_RibbonButton", "WordSelectGroup_HRM_Template_RibbonButton", _
            "WordPerformMerge_NewDocument_RibbonButton", "WordPerformMerge_Printer_RibbonButton", "WordPerformMerge_Email_RibbonButton", "WordPerformMerge_Synergy_RibbonButton"
                ' The merge sub-buttons are disabled for Evaluation and ReadOnly licenses and
                ' enabled for every other license type.
                Return Not (OfficeCore.Resource.UserLicenseType = UserLicenseType.Evaluation Or OfficeCore.Resource.UserLicenseType = UserLicenseType.ReadOnly)

            Case "WordPerformMergeRibbonButton"
                If uiHelper Is Nothing Then
                    uiHelper = DirectCast(Activator.CreateInstance(System.Type.GetType(WordUIHelper.GetTypeName())), OfficeUIHelper)
                End If
                ' The active item is cast to a Word document; when there is none, the button is
                ' disabled.
                Dim objDocument As Microsoft.Office.Interop.Word.Document = DirectCast(uiHelper.GetActiveItem(), Microsoft.Office.Interop.Word.Document)
                If objDocument Is Nothing Then
                    Return False
                End If
                ' Enabling needs merge fields in the document, a visible merge group, and either a
                ' value in uiHelper.Data(3) or an active record greater than 0 in the merge data
                ' source.
                If objDocument.MailMerge.Fields.Count > 0 AndAlso mailMergeGroupVisible Then
                    Try
                        If Not IsNothing(uiHelper.Data(3)) OrElse objDocument.MailMerge.DataSource.ActiveRecord > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    Catch ex As Exception
                        Return False
                    End Try
                Else
                    Return False
                End If

            Case "WordSelectGroupRibbonButton"
                If uiHelper Is Nothing Then
                    uiHelper = DirectCast(Activator.CreateInstance(System.Type.GetType(WordUIHelper.GetTypeName())), OfficeUIHelper)
                End If
                Dim objDocument As Microsoft.Office.Interop.Word.Document = DirectCast(uiHelper.GetActiveItem(), Microsoft.Office.Interop.Word.Document)
                If objDocument Is Nothing Then
                    Return False
                End If
                ' Selecting a target group needs only merge fields in the active document and a
                ' visible merge group.
                If objDocument.MailMerge.Fields.Count > 0 AndAlso mailMergeGroupVisible Then
                    Return True
                Else
                    Return False
                End If

                ' Word
            Case "WordGALNENIXViewRibbonToggleButton", "WordHomeViewRibbonToggleButton"
                ' Both helpers are created on first use here, because this branch can run before
                ' any other callback has built them.
                If wordDocHelper Is Nothing Then
                    wordDocHelper = New WordDocumentHelper
                End If
                If uiHelper Is Nothing Then
                    uiHelper = DirectCast(Activator.CreateInstance(System.Type.GetType(WordUIHelper.GetTypeName())), OfficeUIHelper)
                End If
                ' While ribbonLoad is set, the view toggle also needs a logged-in user; otherwise
                ' an open document that IsSaveToServer accepts is enough.
                If ribbonLoad Then
                    Return Globals.CalvetroAddIn.Application.Documents.Count > 0 AndAlso OfficeCore.IsCurrentUserLogedIn() AndAlso wordDocHelper.IsSaveToServer(uiHelper)
                End If
                If Globals.CalvetroAddIn.Application.Documents.Count > 0 Then
                    Return wordDocHelper.IsSaveToServer(uiHelper)
                End If
        End Select
        ' Reached when an id has no case, or when the view toggle finds no open document.
        Return False
    End Function

    Public Function GetPressed(control As IRibbonControl) As Boolean
        Select Case control.Id
            Case "WordHomeViewRibbonToggleButton", "WordGALNENIXViewRibbonToggleButton"
                ' Reports the shared viewDocument flag, which the view toggle's click handler
                ' sets.
                Return viewDocument
        End Select

        ' Nothing converts to False for a Boolean return, so other ids report not pressed.
        Return Nothing
    End Function


    ' Members used by XML callbacks.
    Public Sub WordMakeMergeDocument_CRM_RibbonButton_Click(control As IRibbonControl)
        ' Open task pane to select mail merge field.
        WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeGroups.CRM, True)
    End Sub

    ''' <summary>
    ''' The search and template handlers differ only in the last argument: False for search, True
    ''' for template.
    ''' </summary>
    Public Sub WordSelectGroup_CRM_Search_RibbonButton_Click(control As IRibbonControl)
        WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeGroups.CRM, False)
    End Sub

    Public Sub WordSelectGroup_CRM_Template_RibbonButton_Click(control As IRibbonControl)
        WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeGroups.CRM, True)
    End Sub


    Public Sub WordMakeMergeDocument_HRM_RibbonButton_Click(control As IRibbonControl)
        ' Open task pane to select mail merge field.
        WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeGroups.HRM, True)
    End Sub

    Public Sub WordSelectGroup_HRM_Search_RibbonButton_Click(control As IRibbonControl)
        WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeGroups.HRM, False)
    End Sub

    Public Sub WordSelectGroup_HRM_Template_RibbonButton_Click(control As IRibbonControl)
        WordDocumentHelper.MailMergeSelectTargetGroup(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeGroups.HRM, True)
    End Sub

    ''' <summary>
    ''' The whole ribbon is invalidated after the settings update, so that every get callback runs
    ''' again against the new license and rights.
    ''' </summary>
    Public Sub WordUpdateSettingsRibbonButton_Click(control As IRibbonControl)
        ' Update user settings.
        GenericController.Current.UpdateUserSettings(GetType(WordUIHelper))
        ' Refresh ribbon
        ribbon.Invalidate()
    End Sub

    ''' <summary>
    ''' Invalidating afterwards lets the view toggle and the merge buttons re-evaluate against the
    ''' newly opened document.
    ''' </summary>
    Public Sub WordOpenDocumentRibbonButton_Click(control As IRibbonControl)
        ' Open document directly
        DocumentController.Current.OpenDocument(GetType(WordUIHelper), -1, Nothing, Nothing, Nothing, Nothing, False)
        ' Refresh ribbon
        ribbon.Invalidate()
    End Sub

    ''' <summary>
    ''' The four perform-merge handlers differ only in the MailMergeDestination value they pass.
    ''' </summary>
    Public Sub WordPerformMerge_NewDocument_RibbonButton_Click(control As IRibbonControl)
        ' Perform mail merge
        WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeDestination.SendToNewDocument)
    End Sub

    Public Sub WordPerformMerge_Printer_RibbonButton_Click(control As IRibbonControl)
        ' Perform mail merge
        WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeDestination.SendToPrinter)
    End Sub

    Public Sub WordPerformMerge_Email_RibbonButton_Click(control As IRibbonControl)
        ' Perform mail merge
        WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeDestination.SendToEmail)
    End Sub

    Public Sub WordPerformMerge_Synergy_RibbonButton_Click(control As IRibbonControl)
        ' Perform mail merge
        WordDocumentHelper.MailMergePerformMailMerge(System.Type.GetType(WordUIHelper.GetTypeName()), WordDocumentHelper.MailMergeDestination.SendToSynergy)
    End Sub

    Public Sub WordPreferencesRibbonButton_Click(control As IRibbonControl)
        ' Launch preference window
        GenericController.Current.LaunchPreference(System.Type.GetType(WordUIHelper.GetTypeName()), OfficeModel.GenericModel.OfficeApplication.MSWord)
    End Sub


    ''' <summary>
    ''' This handler, WordGALNENIXQuickSaveRibbonSplitButton_btn_Click and
    ''' WordHomeQuickSaveRibbonSplitButton_btn_Click do the same save. They are separate because
    ''' each ribbon control names its own onAction callback.
    ''' </summary>
    Public Sub QuickSaveRibbonButton_Click(control As IRibbonControl)
        ' Uses QuickSave with the same arguments as the other two quick-save handlers.
        BrimeDor.Office.OfficeModel.DocumentModel.DocumentController.Current.SaveDocument(System.Type.GetType(WordUIHelper.GetTypeName()), SaveMethod.QuickSave, True)
    End Sub

    Public Sub WordGALNENIXQuickSaveRibbonSplitButton_btn_Click(control As IRibbonControl)
        BrimeDor.Office.OfficeModel.DocumentModel.DocumentController.Current.SaveDocument(System.Type.GetType(WordUIHelper.GetTypeName()), SaveMethod.QuickSave, True)
    End Sub

    Public Sub SaveAsRibbonButton_Click(control As IRibbonControl)
        ' Same call as the quick-save handlers, but with SaveMethod.SaveAs.
        BrimeDor.Office.OfficeModel.DocumentModel.DocumentController.Current.SaveDocument(System.Type.GetType(WordUIHelper.GetTypeName()), SaveMethod.SaveAs, True)
    End Sub

    ' Toggle view
    Public Sub WordViewRibbonToggleButton_Click(ByVal control As IRibbonControl, ByVal pressed As Boolean)
        ' The pressed argument is ignored; the flag is always set to True, so after any click
        ' GetPressed reports the toggle as pressed on the next refresh.
        viewDocument = True

        ' Try to view document
        DocumentController.Current.ViewDocument(System.Type.GetType(WordUIHelper.GetTypeName()))
    End Sub
    Public Sub LoginRibbonButton_Click(control As IRibbonControl)
        ' Passes the Word UI helper type with False as the second argument.
        GenericController.Current.IsUserLogin(GetType(WordUIHelper), False)
    End Sub

    ''' <summary>
    ''' Shows the portal (HyperLinkForm); a link clicked in it is offered for the document
    ''' (UrlForm). An open one is shown again.
    ''' </summary>
    Public Sub WordHyperLinkRibbonButton_Click(control As IRibbonControl)
        ' A new form replaces the stored one when there is none or when the old one reports that
        ' it is no longer running.
        If frmLink Is Nothing OrElse Not frmLink.bFormIsRunning Then frmLink = New HyperLinkForm
        frmLink.Show()
    End Sub

    ''' <summary>
    ''' Shows the request form (RequestForm); the link to the request it describes is offered for
    ''' the document (UrlForm). An open one is shown again.
    ''' </summary>
    Public Sub WordRequestRibbonButton_Click(control As IRibbonControl)
        ' Uses the same reuse rule as the hyperlink form.
        If frmReq Is Nothing OrElse Not frmReq.bFormIsRunning Then frmReq = New RequestForm
        frmReq.Show()
    End Sub

    ''' <summary>
    ''' Performs the same save as QuickSaveRibbonButton_Click; it has its own name so this control
    ''' can reference it.
    ''' </summary>
    Public Sub WordHomeQuickSaveRibbonSplitButton_btn_Click(control As IRibbonControl)
        ' Save document 
        BrimeDor.Office.OfficeModel.DocumentModel.DocumentController.Current.SaveDocument(System.Type.GetType(WordUIHelper.GetTypeName()), SaveMethod.QuickSave, True)
    End Sub

    ' Reads the manifest for the given resource and returns its content as a string (or null in case of failure).
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        ' Does a linear scan of the assembly's resource names with a case-insensitive ordinal
        ' comparison; the first match is read completely and returned.
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            If [String].Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                Using resourceReader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        ' Reached when no resource name matches.
        Return Nothing
    End Function

    ''' <summary>
    '''     Initializes the variables for mail merge groups.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WordMakeMergeDocument_InitVariables()
        ' Initialize variables.
        bHRM = OfficeCore.Resource.CheckFunction(FunctionRight.HRM)
        ' The CRM flag is true with either the CRM or the Mobile right; Or evaluates both checks.
        bCRM = OfficeCore.Resource.CheckFunction(FunctionRight.CRM) Or OfficeCore.Resource.CheckFunction(FunctionRight.Mobile)
        ' Every mail merge branch of GetVisible calls this method before reading the three flags,
        ' so each ribbon refresh picks up changed rights.
        bInternal = (OfficeCore.Resource.UserLicenseType = UserLicenseType.Internal)
    End Sub

    ''' <summary>
    ''' Invalidates a control
    ''' </summary>
    ''' <param name="controlId"></param>
    ''' <remarks></remarks>
    Friend Shared Sub InvalidateControl(ByVal controlId As String)
        ' A null or empty id refreshes the whole ribbon; any other id refreshes just that control,
        ' so Word asks its callbacks again.
        If String.IsNullOrEmpty(controlId) OrElse controlId Is Nothing Then
            ribbon.Invalidate()
        Else
            ribbon.InvalidateControl(controlId)
        End If
    End Sub

End Class
