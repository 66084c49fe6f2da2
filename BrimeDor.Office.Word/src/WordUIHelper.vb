' Adapts the shared Office UI helper to Word. It gives the base class the Word application, the
' active document, task panes and the active document's data dictionary through the add-in
' globals. It also reacts to the open, save and view hooks by asking the ribbon to refresh.
' Accessors such as HasActiveDocument, GetActiveApplication and GetOfficeWrapper catch every
' exception and return False or Nothing. GetActiveItem caches the active document and stores its
' window view type in winLayout, and CheckIsAllowExecuteAddInActions later puts that view type
' back. Both mail-merge routines scan the document's merge fields and open the CRM or HRM task
' pane from the first tag with a known prefix.
Imports System.Runtime.InteropServices
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.OfficeModel.DocumentModel
Imports BrimeDor.Office.OfficeModel.DocumentModel.Interfaces
Imports BrimeDor.Office.PlugInModel
Imports BrimeDor.Office

''' <summary>
''' MS WordUIHelper-specific implementation of <c>OfficeUIHelper</c>.
''' </summary>
''' <remarks></remarks>
Public Class WordUIHelper
    Inherits OfficeUIHelper

    Public Sub New()
        ' The field is inherited from OfficeUIHelper, so base-class code can tell which Office
        ' host this helper serves.
        Me._officeApplicationType = OfficeApplicationType.Word
    End Sub

    ''' <summary>
    ''' Sets the enabled property of the relevant ribbon controls.
    ''' </summary>
    ''' <param name="enable"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub SetRibbonControlsEnabledProperties(ByVal enable As Boolean)
        ' The enable argument is not passed on. The ribbon is only asked to invalidate, with
        ' Nothing in place of a control id.
        SynergyRibbon.InvalidateControl(Nothing)
    End Sub

    ''' <summary>
    ''' Sets the visible property of the relevant ribbon controls.
    ''' </summary>
    ''' <param name="visible"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub SetRibbonControlsVisibleProperties(ByVal visible As Boolean)
        SynergyRibbon.InvalidateControl(Nothing)
    End Sub


    ''' <summary>
    ''' Sets the enabled property of the view button.
    ''' </summary>
    ''' <param name="enable"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub SetRibbonViewButtonEnabledProperty(ByVal enable As Boolean)
        ' AfterOpen, AfterSaveDocument and AfterViewDocument call this with the result of
        ' IsSaveToServer. Here only the two view toggle buttons are invalidated by id, and the
        ' enable argument is not passed on.
        SynergyRibbon.InvalidateControl("WordGALNENIXViewRibbonToggleButton")
        SynergyRibbon.InvalidateControl("WordHomeViewRibbonToggleButton")
    End Sub


    ''' <summary>
    ''' Returns a boolean indicating whether there is currently an active Word document.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function HasActiveDocument() As Boolean
        Try
            ' A Count of 0 gives False, and so does any exception raised while the count is read.
            Return (Globals.CalvetroAddIn.Application.Documents.Count > 0)
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns the active Word application.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetActiveApplication() As Object
        Try
            Return Globals.CalvetroAddIn.Application
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Holds the active window's view type as an Integer, with 0 meaning not yet recorded.
    ''' GetActiveItem sets it once, and CheckIsAllowExecuteAddInActions writes it back to the
    ''' window.
    ''' </summary>
    Dim winLayout As Integer

    ''' <summary>
    ''' the activeItem
    ''' </summary>
    ''' <remarks>this is a implementation of deffered binding</remarks>
    Public Overrides Function GetActiveItem() As Object
        ' On the first call ActiveDocument is read and cached in _activeItem. Later calls return
        ' the cached document after probing its window, so a broken COM reference shows up here
        ' and not in the caller.
        Try
            If _activeItem Is Nothing Then
                _activeItem = Globals.CalvetroAddIn.Application.ActiveDocument
            Else
                ' The value read is not used. Reading the property only makes a COMException
                ' surface when the cached document's window can no longer be reached.
                Dim active As Boolean = DirectCast(_activeItem, Microsoft.Office.Interop.Word.Document).ActiveWindow.Active
                If (Me.winLayout = 0) Then
                    ' This runs only on a call where a document is already cached, so the first
                    ' call never sets the layout. Once non-zero, the value is never read again
                    ' from Word.
                    Me.winLayout = CInt(DirectCast(_activeItem, Microsoft.Office.Interop.Word.Document).ActiveWindow.View.Type)
                End If
            End If
        Catch e1 As COMException When e1.ErrorCode = -2146822463
            Try
                _activeItem = Globals.CalvetroAddIn.Application.ActiveDocument
            Catch
                _activeItem = Nothing
            End Try
        Catch ex As Exception
            ' Any other failure clears the cache, so the next call starts again from
            ' ActiveDocument.
            _activeItem = Nothing
        End Try
        Return _activeItem


    End Function

    ''' <summary>
    ''' Returns the current instance of the Calvetro AddIn.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetCalvetroAddIn() As Object

        Try
            ' Like the accessors around it, this turns any exception into Nothing, so callers must
            ' check for Nothing rather than catch.
            Return Globals.CalvetroAddIn
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Gets the OfficeWrapper.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetOfficeWrapper() As OfficeWrapper
        Try
            Return Globals.CalvetroAddIn.WordWrapper
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gets the TaskPane definitions.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetCustomTaskPanes() As Microsoft.Office.Tools.CustomTaskPaneCollection
        Try
            Return Globals.CalvetroAddIn.CustomTaskPanes
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gets the ribbon instance.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetRibbon() As CalvetroRibbon
        Try
            ' Callers such as ShowHideMailMergeHRMButtons use the result without a Nothing check.
            Return Globals.Ribbons.CalvetroRibbon
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Gets the CalvetroTaskPaneManager
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetCalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Try
            ' FindWordDocument maps the active Word document to the add-in's own per-document
            ' object. If no document is open, or the lookup returns Nothing, the exception is
            ' caught and Nothing is returned.
            Return Globals.CalvetroAddIn.FindWordDocument(Globals.CalvetroAddIn.Application.ActiveDocument).CalvetroTaskPaneManager
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Get Current WordDocument
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetWordDocument() As Object
        ' Unlike GetCalvetroTaskPaneManager, there is no Try here, so a failure to read
        ' ActiveDocument reaches the caller.
        Return Globals.CalvetroAddIn.FindWordDocument(Globals.CalvetroAddIn.Application.ActiveDocument)
    End Function

    ''' <summary>
    ''' Gets/sets the CalvetroTaskPaneManager
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property CalvetroTaskPaneManager() As CalvetroTaskPaneManager
        Get
            ' Both the getter and the setter act on whichever document is active at the moment of
            ' the call, so the stored manager is per document. Neither is guarded against
            ' exceptions.
            Return Globals.CalvetroAddIn.FindWordDocument(Globals.CalvetroAddIn.Application.ActiveDocument).CalvetroTaskPaneManager
        End Get
        Set(ByVal value As CalvetroTaskPaneManager)
            Globals.CalvetroAddIn.FindWordDocument(Globals.CalvetroAddIn.Application.ActiveDocument).CalvetroTaskPaneManager = value
        End Set
    End Property


    ''' <summary>
    ''' Gets all data.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Data() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is keyed by GetActiveItem, so it follows the cached document. The
            ' result may be Nothing, which the indexed Data overloads check for.
            Return Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem)
        End Get
    End Property

    ''' <summary>
    ''' Gets the OfficeDocumentHelper
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _wordDocumentHelper As WordDocumentHelper
    Public Overrides ReadOnly Property OfficeDocumentHelper() As IOfficeDocumentHelper
        Get
            ' The helper is created lazily on first access and the same instance is reused after
            ' that.
            If _wordDocumentHelper Is Nothing Then _wordDocumentHelper = New WordDocumentHelper
            Return _wordDocumentHelper
        End Get
    End Property

    ''' <summary>
    ''' This field is never assigned. Only its type is used, so that Enum.GetName can turn an
    ''' Integer into a DataFields member name.
    ''' </summary>
    Private _dataEnumType As WordDocumentHelper.DataFields

    Public Overrides Property Data(ByVal field As Integer) As Object
        Get
            ' The dictionary is looked up again on every access, each time through GetActiveItem.
            If Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem) Is Nothing Then
                Return Nothing
            Else
                Try
                    ' The member name is used as the dictionary key. A number with no enum member
                    ' gives a Nothing key, and a missing key throws. Both cases are caught and
                    ' return Nothing.
                    Dim fieldName As String = System.Enum.GetName(_dataEnumType.GetType, field)
                    Return Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem)(fieldName)
                Catch ex As Exception
                    Return Nothing
                End Try

            End If
        End Get
        Set(ByVal value As Object)
            If Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem) IsNot Nothing Then
                Try
                    Dim fieldName As String = System.Enum.GetName(_dataEnumType.GetType, field)
                    ' Adds the key if it is absent and replaces the value if present. An undefined
                    ' field number gives a Nothing key, which makes ContainsKey throw, and the
                    ' empty Catch then drops the write.
                    If Not Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem).ContainsKey(fieldName) Then
                        Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem).Add(fieldName, value)
                    Else
                        Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem)(fieldName) = value
                    End If
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' This overload uses the string directly as the key. The getter returns Nothing for a missing
    ''' key, but the setter has no Try, so a Nothing key throws to the caller.
    ''' </summary>
    Public Overrides Property Data(ByVal field As String) As Object
        Get
            If Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem) Is Nothing Then
                Return Nothing
            Else
                Try
                    Return Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem)(field)
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
        Set(ByVal value As Object)
            If Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem) IsNot Nothing Then
                If Not Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem).ContainsKey(field) Then
                    Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem).Add(field, value)
                Else
                    Globals.CalvetroAddIn.WordWrapper.Data(GetActiveItem)(field) = value
                End If
            End If
        End Set
    End Property

#Region " Events "

    ''' <summary>
    ''' Most hooks in this region only forward to the base class. Word-specific behavior is added in
    ''' the license check, AfterOpen, AfterSaveDocument and AfterViewDocument.
    ''' </summary>
    Protected Overrides Function BeforeOpenDocument() As Boolean
        Return MyBase.BeforeOpenDocument()
    End Function

    Protected Overrides Function BeforeOpenLogin() As Boolean
        Return MyBase.BeforeOpenLogin()
    End Function

    Protected Overrides Function AfterOpenLogin(ByVal loginOk As Boolean) As Boolean
        Return MyBase.AfterOpenLogin(loginOk)
    End Function

    Protected Overrides Function BeforeOpenLicenseCheck() As Boolean
        Return MyBase.BeforeOpenLicenseCheck()
    End Function

    Protected Overrides Function AfterOpenLicenseCheck(ByVal licenseCheckOk As Boolean) As Boolean
        If licenseCheckOk Then
            Return True
        Else
            'Solving JIRA 5894- Wordkeur was opened in package for open invoice.but open invoice was not supported in this station.but toast message was shown in word domument.
            'so added this If and shows the MessageBox.
            Windows.Forms.MessageBox.Show(OfficeCore.Term.String(35916, "You are not able to make use of this functionality, because of the license type linked to your resource card."), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' MessageBox.Show is modal, so the ribbon is disabled and hidden only after the user
            ' dismisses the message.
            SetRibbonControlsEnabledProperties(False)
            SetRibbonControlsVisibleProperties(False)
            Return False
        End If
    End Function

    Protected Overrides Function BeforeOpenPrepareDocumentData() As Boolean
        Return MyBase.BeforeOpenPrepareDocumentData()
    End Function

    Protected Overrides Function AfterOpenPrepareDocumentData(ByVal prepareDocumentDataOk As Boolean) As Boolean
        Return MyBase.AfterOpenPrepareDocumentData(prepareDocumentDataOk)
    End Function

    Protected Overrides Function BeforeOpenShowOpenDocumentForm() As Boolean
        Return MyBase.BeforeOpenShowOpenDocumentForm()
    End Function

    Protected Overrides Function AfterOpenShowOpenDocumentForm(ByVal showOpenDocumentFormOk As Boolean) As Boolean
        Return MyBase.AfterOpenShowOpenDocumentForm(showOpenDocumentFormOk)
    End Function

    Protected Overrides Function BeforeOpen() As Boolean
        Return MyBase.BeforeOpen()
    End Function

    Protected Overrides Function AfterOpen(ByVal openOk As Boolean) As Boolean
        If openOk Then
            SetRibbonControlsEnabledProperties(True)
            ' The view button refresh depends on whether IsSaveToServer reports the document as
            ' saved to the server.
            SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))

            Return True
        Else
            Return False
        End If
    End Function

    Protected Overrides Function AfterOpenDocument(ByVal openDocumentOk As Boolean) As Boolean
        Return MyBase.AfterOpenDocument(openDocumentOk)
    End Function

    Protected Overrides Function BeforeSaveDocument(Optional ByVal method As SaveMethod = SaveMethod.QuickSave) As Boolean
        Return MyBase.BeforeSaveDocument(method)
    End Function

    Protected Overrides Function AfterSaveDocument(ByVal saveDocumentOk As Boolean, Optional ByVal method As SaveMethod = SaveMethod.QuickSave) As Boolean

        ' The return value is True even when the save failed. Only the view button refresh depends
        ' on success, while CheckIsAllowExecuteAddInActions runs on every call.
        If saveDocumentOk Then
            SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))
        End If

        CheckIsAllowExecuteAddInActions()

        Return True
    End Function

    Protected Overrides Sub AfterViewDocument()
        ' Flag to toggle view button in ribbon 
        SynergyRibbon.viewDocument = False
        SetRibbonViewButtonEnabledProperty(OfficeDocumentHelper.IsSaveToServer(Me))

        SynergyRibbon.InvalidateControl("WordHomeViewRibbonToggleButton")
        SynergyRibbon.InvalidateControl("WordGALNENIXViewRibbonToggleButton")
    End Sub

#End Region
    Public Shared Function GetTypeName() As String
        ' System.Type.GetType is called with this string in the mail-merge code. Without an
        ' assembly name, it searches only the calling assembly and the core library, and returns
        ' Nothing if the string no longer matches this class's namespace and name.
        Return "BrimeDor.Office.Word.WordUIHelper"
    End Function

    Public Overrides Sub RefreshRibbonControlLabelAndImage(Optional ByVal IsVisible As Boolean = False)
        ' ribbonLoad is True only for the span of this invalidation request and is reset right
        ' after.
        SynergyRibbon.ribbonLoad = True
        SynergyRibbon.InvalidateControl(Nothing)
        SynergyRibbon.ribbonLoad = False
    End Sub

    ''' <summary>
    ''' shoW/hide the mailmerge buttons accordingly the CRM or HRM
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowHideMailMergeButtons()


        ' The ribbon refresh is requested before the document check, so it happens even when
        ' GetActiveItem returns Nothing and the method exits early.
        CheckShowHideMailMergeButtons()
        Dim objWordDoc As Microsoft.Office.Interop.Word.Document : objWordDoc = GetActiveItem()
        If objWordDoc Is Nothing Then 'Case 19916
            Exit Sub
        End If

        ' A task pane can open only when the document has merge fields, the mail-merge group is
        ' visible and MergeFieldsList is still empty. The two merge buttons are invalidated on
        ' both branches.
        If objWordDoc.MailMerge.Fields.Count > 0 AndAlso SynergyRibbon.mailMergeGroupVisible Then
            If WordDocumentHelper.MergeFieldsList.Count = 0 Then
                Dim fieldValue As String = String.Empty
                Dim hrmMailMergeForm As Boolean = False
                Dim crmMailMergeForm As Boolean = False

                ' Fields are scanned in order, and the first tag with a CRM or HR prefix picks the
                ' pane. For example, tags "X", "HR_Name", "CRM_Id" open the HRM pane at the second
                ' field and stop there. If no tag matches, no pane opens.
                For Each f As Microsoft.Office.Interop.Word.MailMergeField In objWordDoc.MailMerge.Fields
                    fieldValue = WordDocumentHelper.MailMergeExtractTag(f.Code.Text)

                    If fieldValue.StartsWith("CRM_") OrElse fieldValue.StartsWith("BACO_CRM_") Then
                        WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.CRM, False)
                        Exit For
                    ElseIf fieldValue.StartsWith("HR_") OrElse fieldValue.StartsWith("BACO_HR_") Then
                        WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.HRM, False)
                        Exit For
                    End If
                Next
            End If

            SynergyRibbon.InvalidateControl("WordPerformMergeRibbonButton")
            SynergyRibbon.InvalidateControl("WordSelectGroupRibbonButton")
        Else
            SynergyRibbon.InvalidateControl("WordPerformMergeRibbonButton")
            SynergyRibbon.InvalidateControl("WordSelectGroupRibbonButton")
        End If

    End Sub
    Public Overrides Sub CheckIsAllowExecuteAddInActions(Optional ByVal ActiveDocumentClosed As Boolean = False)

        ' For a Project_Only license, only the mail-merge group is invalidated. Otherwise, when no
        ' document is open or the caller reports the active one closed, the ribbon is just
        ' refreshed. Any exception ends in HideAll.
        Try


            If OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.Project_Only Then
                SynergyRibbon.InvalidateControl("MailMergeGroup")
            Else
                CheckShowHideMailMergeButtons()

                If Globals.CalvetroAddIn.Application.Documents.Count = 0 OrElse ActiveDocumentClosed Then
                    SynergyRibbon.InvalidateControl(Nothing)

                Else

                    ' The argument is True except for the Payroll_Only and Personnel_Only license
                    ' types. Or, not OrElse, is used, so both comparisons are evaluated.
                    ToggleMailMergeGroup(Not ((OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.Payroll_Only) Or (OfficeCore.Resource.UserLicenseType = Personalization.UserLicenseType.Personnel_Only)))

                    SynergyRibbon.InvalidateControl(Nothing)

                    Dim documentHelper As IOfficeDocumentHelper = New WordDocumentHelper
                    SynergyRibbon.InvalidateControl("WordGALNENIXViewRibbonToggleButton")
                    SynergyRibbon.InvalidateControl("WordHomeViewRibbonToggleButton")

                    ' If GetActiveItem returns Nothing, the member access on the next lines
                    ' throws, and the Catch hides the whole tab through HideAll.
                    Dim objWordDoc As Microsoft.Office.Interop.Word.Document : objWordDoc = GetActiveItem()
                    ' The layout is known from the second look at the active document on.
                    If Me.winLayout <> 0 Then DirectCast(objWordDoc.ActiveWindow, Microsoft.Office.Interop.Word.Window).View.Type = CType(Me.winLayout, Microsoft.Office.Interop.Word.WdViewType)

                    ' This repeats the prefix scan in ShowHideMailMergeButtons, so a change to the
                    ' tag prefixes must be made in both places.
                    If objWordDoc.MailMerge.Fields.Count > 0 AndAlso SynergyRibbon.mailMergeGroupVisible Then
                        If WordDocumentHelper.MergeFieldsList.Count = 0 Then

                            Dim fieldValue As String = String.Empty
                            Dim hrmMailMergeForm As Boolean = False
                            Dim crmMailMergeForm As Boolean = False
                            For Each f As Microsoft.Office.Interop.Word.MailMergeField In objWordDoc.MailMerge.Fields
                                fieldValue = WordDocumentHelper.MailMergeExtractTag(f.Code.Text)
                                If fieldValue.StartsWith("CRM_") OrElse fieldValue.StartsWith("BACO_CRM_") Then
                                    WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.CRM, False)
                                    Exit For
                                ElseIf fieldValue.StartsWith("HR_") OrElse fieldValue.StartsWith("BACO_HR_") Then
                                    WordDocumentHelper.OpenTaskPane(System.Type.GetType(WordUIHelper.GetTypeName), WordDocumentHelper.MailMergeGroups.HRM, False)
                                    Exit For
                                End If
                            Next
                        End If

                        SynergyRibbon.InvalidateControl("WordPerformMergeRibbonButton")
                        SynergyRibbon.InvalidateControl("WordSelectGroupRibbonButton")
                    Else
                        SynergyRibbon.InvalidateControl("WordPerformMergeRibbonButton")
                        SynergyRibbon.InvalidateControl("WordSelectGroupRibbonButton")
                    End If
                End If

            End If

            ' Reached on every path that throws no exception, including the Project_Only branch.
            SynergyRibbon.InvalidateControl(Nothing)
        Catch ex As Exception
            HideAll()
        End Try
    End Sub


    Protected Sub HideAll()
        ' hideAll is set here and nowhere else in this class. Only the tab is invalidated, not the
        ' individual controls.
        SynergyRibbon.hideAll = True
        SynergyRibbon.InvalidateControl("tabCalvetroSynergyEnterprise")
    End Sub

    Protected Sub ToggleMailMergeGroup(ByVal Enable As Boolean)
        SynergyRibbon.InvalidateControl(Nothing)
    End Sub

    Protected Sub CheckShowHideMailMergeButtons()
        SynergyRibbon.InvalidateControl(Nothing)
    End Sub
    Private Sub ShowHideMailMergeHRMButtons(ByVal visible As Boolean)
        ' Each line calls GetRibbon again. If it returns Nothing, the property access throws
        ' NullReferenceException to the caller.
        GetRibbon().WordMakeMergeDocument_HRM_RibbonButton.Visible = visible
        GetRibbon().WordSelectGroup_HRM_RibbonButton.Visible = visible
        GetRibbon().WordSelectGroup_HRM_Search_RibbonButton.Visible = visible
        GetRibbon().WordSelectGroup_HRM_Template_RibbonButton.Visible = visible
    End Sub
    Private Sub ShowHideMailMergeCRMButtons(ByVal visible As Boolean)
        GetRibbon().WordMakeMergeDocument_CRM_RibbonButton.Visible = visible
        GetRibbon().WordSelectGroup_CRM_RibbonButton.Visible = visible
        GetRibbon().WordSelectGroup_CRM_Search_RibbonButton.Visible = visible
        GetRibbon().WordSelectGroup_CRM_Template_RibbonButton.Visible = visible
    End Sub
    Private Sub ShowHideMailMergeInternalButtons()
        ' All four HRM buttons are hidden. Of the CRM set, only the make-merge-document button is
        ' left visible.
        GetRibbon().WordMakeMergeDocument_HRM_RibbonButton.Visible = False
        GetRibbon().WordSelectGroup_HRM_RibbonButton.Visible = False
        GetRibbon().WordSelectGroup_HRM_Search_RibbonButton.Visible = False
        GetRibbon().WordSelectGroup_HRM_Template_RibbonButton.Visible = False
        GetRibbon().WordMakeMergeDocument_CRM_RibbonButton.Visible = True
        GetRibbon().WordSelectGroup_CRM_RibbonButton.Visible = False
        GetRibbon().WordSelectGroup_CRM_Search_RibbonButton.Visible = False
        GetRibbon().WordSelectGroup_CRM_Template_RibbonButton.Visible = False
    End Sub

End Class
