' Handles the add-in's ribbon and command-bar actions. It rebuilds the search ribbon group from
' the user's search preference. It forwards save, view, preference, help and settings clicks to
' the shared controllers, and it opens modal dialogs that are disposed after use. Ribbon event
' handlers call the command-bar versions with Nothing arguments, so each action has one
' implementation. A mail-folder helper tries to add a yes/no "Saved" column to each table view and
' then reapplies the view the folder showed before.
Imports System.Reflection
Imports Microsoft.Office.Interop.Outlook

Imports BrimeDor
Imports BrimeDor.Office
Imports BrimeDor.Office.OfficeModel.GenericModel
Imports BrimeDor.Office.Common
Imports BrimeDor.Office.Personalization

Partial Public NotInheritable Class CalvetroAddIn

#Region "Ribbon Functions"

  ''' <summary>
  ''' Rebuilds the search group from the array returned by GetSearchPreference(True). Every control
  ''' starts hidden, so a Nothing preference leaves the whole group hidden.
  ''' </summary>
  Private Sub RefreshSearchRibbons()

    _searchRibbonGroup.Visible = False
    _searchBoxRibbon.Visible = False
    _searchGoRibbon.Visible = False
    _searchTypeRibbon.Visible = False

    Dim ind As Integer
    Dim checkExcel As Boolean
    Dim arrSearch() As String

    ' The array holds entity codes in display order. ResetSearchRibbons and
    ' RemoveSearchEntityHandler receive or run before any dropdown item is filled.
    arrSearch = GetSearchPreference(True)
    ResetSearchRibbons(arrSearch)
    RemoveSearchEntityHandler()

    ' Becomes True only when at least one code from 1 to 10 is placed. At the end it decides the
    ' group's visibility, overriding the Visible = True set below.
    checkExcel = False
    ' Next free dropdown slot. It starts at 0 and advances only for recognized codes, so items are
    ' packed in preference order with no gaps.
    Dim j As Integer

    If arrSearch IsNot Nothing Then

      _searchRibbonGroup.Label = OfficeCore.Term.String(22924, "Find")
      _searchRibbonGroup.Visible = True

      _searchTypeRibbon.Label = OfficeCore.Term.String(8550, "Documents")
      _searchTypeRibbon.ScreenTip = OfficeCore.Term.String(35847, "Search in Calvetro Synergy Enterprise")
      _searchTypeRibbon.Visible = True

      _searchBoxRibbon.Text = String.Concat(OfficeCore.Term.String(37461, "Search by keywords or code"), "  ")
      _searchBoxRibbon.ScreenTip = OfficeCore.Term.String(35828, "Search box")
      _searchBoxRibbon.Visible = True
      AddHandler _searchBoxRibbon.TextChanged, AddressOf SearchBoxRibbonTextChanged

      _searchGoRibbon.Label = OfficeCore.Term.String(37462, "GO")
      _searchGoRibbon.ScreenTip = OfficeCore.Term.String(37462, "GO")
      _searchGoRibbon.Visible = True
      AddHandler _searchGoRibbon.Click, AddressOf SearchGoRibbonClick

      ' The string codes are matched against numeric cases. Each recognized code fills slot j with
      ' a localized label, a SearchLinks tag and a blank image. It also keeps the item in its
      ' per-entity field so GetSearchEntityRibbonDDI can find it later. Example: {"3","1"} puts
      ' Requests in slot 0 and People in slot 1. Unknown codes are skipped without using a slot.
      For ind = 0 To UBound(arrSearch, 1)

        Select Case arrSearch(ind)
          Case 1
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(13, "People")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Resource
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchResourceRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True


          Case 2
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(9, "Accounts")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Account
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchAccountsRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 3
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(17, "Requests")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Request
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchRequestsRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 4
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(9889, "Items")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Item
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchItemsRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 5
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(8671, "Projects")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Project
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchProjectsRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 6
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(8550, "Documents")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Document
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchDocumentsRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 7
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(2264, "Assets")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Assets
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchAssetsRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 8
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(8699, "Invoices")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Invoices
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchInvoicesRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 9
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(34680, "Opportunities")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Opportunities
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchOpportunitiesRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True

          Case 10
            _searchTypeRibbon.Items(j).Label = OfficeCore.Term.String(3818, "Quotations")
            _searchTypeRibbon.Items(j).Tag = SearchLinks.Quotation
            _searchTypeRibbon.Items(j).Image = OfficeCore.GetResourceBitmap("Blank")
            _searchQuotationsRibbonDDI = _searchTypeRibbon.Items(j)
            j = j + 1
            checkExcel = True


        End Select
      Next ind

      ' The selection is made in this order: the last used entity (defaulting to Documents), then
      ' Documents, then the first preferred code. The chosen item's label becomes the dropdown
      ' caption.
      _selectedSearchEntity = OfficeCore.Setting.MSOutlook.LastUsedSearchEntity(SearchEntity.Documents)
      Dim ddi As Microsoft.Office.Tools.Ribbon.RibbonDropDownItem = GetSearchEntityRibbonDDI(_selectedSearchEntity)
      ' An entity counts as available only if its item field is set and has a non-empty label.
      If ddi IsNot Nothing AndAlso Not String.IsNullOrEmpty(ddi.Label) Then
        _searchTypeRibbon.Label = ddi.Label
      Else

        ' When the last used entity was already Documents, ddi already holds that lookup, so it is
        ' not repeated.
        If _selectedSearchEntity <> SearchEntity.Documents Then
          ddi = GetSearchEntityRibbonDDI(SearchEntity.Documents)
        End If

        If ddi IsNot Nothing AndAlso Not String.IsNullOrEmpty(ddi.Label) Then
          _selectedSearchEntity = SearchEntity.Documents
          _searchTypeRibbon.Label = ddi.Label
        Else
          ' Falls back to the first preference code, but a leading 10 (Quotations) is passed over
          ' in favour of the second code. Example: {"10","2"} selects Accounts. {"10"} alone
          ' selects nothing, and the caption keeps the "Documents" text set above.
          ind = 0

          If arrSearch(ind) = 10 Then
            ind = 1
          End If

          If ind = 0 OrElse (ind = 1 AndAlso arrSearch.Count > 1) Then

            ' Code 6 has no case here because Documents was already tried above.
            Select Case arrSearch(ind)
              Case 1
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Resources)
                _selectedSearchEntity = SearchEntity.Resources
              Case 2
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Accounts)
                _selectedSearchEntity = SearchEntity.Accounts
              Case 3
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Requests)
                _selectedSearchEntity = SearchEntity.Requests
              Case 4
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Items)
                _selectedSearchEntity = SearchEntity.Items
              Case 5
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Projects)
                _selectedSearchEntity = SearchEntity.Projects
              Case 7
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Assets)
                _selectedSearchEntity = SearchEntity.Assets
              Case 8
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Invoices)
                _selectedSearchEntity = SearchEntity.Invoices
              Case 9
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Opportunities)
                _selectedSearchEntity = SearchEntity.Opportunities
              Case 10
                ddi = GetSearchEntityRibbonDDI(SearchEntity.Quotations)
                _selectedSearchEntity = SearchEntity.Quotations
            End Select

            _searchTypeRibbon.Label = ddi.Label
          End If
        End If
      End If

    End If

    ' Shows the group only if some code was recognized. A preference containing only unknown codes
    ' leaves it hidden even though its controls were configured.
    _searchRibbonGroup.Visible = checkExcel

  End Sub

  ''' <summary>
  ''' QuickSaveClick and SaveAsClick differ only in the SaveMethod passed to
  ''' DocumentController.SaveDocuments.
  ''' </summary>
  Public Sub QuickSaveClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    DocumentController.SaveDocuments(GetType(OutlookUIHelper), SaveMethod.QuickSave, True)
  End Sub

  Public Sub SaveAsClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    DocumentController.SaveDocuments(GetType(OutlookUIHelper), SaveMethod.SaveAs, True)
  End Sub

  ''' <summary>
  ''' Ribbon handlers reuse the command-bar handlers and pass Nothing for the control and cancel
  ''' arguments, which those handlers do not read.
  ''' </summary>
  Public Sub RibbonQuickSaveClick(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    QuickSaveClick(Nothing, Nothing)
  End Sub

  Public Sub RibbonSaveAsClick(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    SaveAsClick(Nothing, Nothing)
  End Sub

  Public Sub RibbonViewClick(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    ViewClick(Nothing, Nothing)
  End Sub

  Public Sub ViewClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    ' Resolves the helper type from the name returned by OutlookUIHelper.GetTypeName before asking
    ' DocumentController to view the document.
    DocumentController.ViewDocument(Type.GetType(OutlookUIHelper.GetTypeName))
  End Sub

  Public Sub ImportContactsClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    ' The task pane navigates only after DoLogIn returns True. Action=DownloadContacts is passed
    ' as a navigation parameter to the ContactPerson plug-in.
    If OfficeCore.DoLogIn Then
      Dim pnParams As New SortedList()
      pnParams.Add("Action", "DownloadContacts")
      CalvetroTaskPaneManager.NavigateTo("BrimeDor.Office.PlugIns.ContactPerson", pnParams)
    End If
  End Sub

  Public Sub PreferencesMenuClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    ' Opens preferences on the Menu tab. PreferencesSaveOptionsClick below omits the tab argument.
    Controller.LaunchPreference(GetType(OutlookUIHelper), OfficeApplication.msoutlook, PreferenceTab.Menu)
  End Sub

  Public Sub PreferencesSaveOptionsClick()
    Controller.LaunchPreference(GetType(OutlookUIHelper), OfficeApplication.msoutlook)
  End Sub

  Public Sub UpdateSettingsMenuClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    ' Settings are reloaded only for a logged-in user. The menu, toolbar and explorer UI are
    ' refreshed only when UpdateUserSettings returns True, whether or not the reload happened.
    If Controller.IsUserLogin(GetType(OutlookUIHelper), False) Then
      OfficeCore.Setting.Load(3, False)
    End If
    If Controller.UpdateUserSettings(GetType(OutlookUIHelper)) Then
      RefreshMenuAndToolBar()
      ExplorerWrapper.RefreshUI()
    End If

  End Sub

  Public Sub HelpMenuClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    Controller.LaunchHelp(GetType(OutlookUIHelper), OfficeApplication.msoutlook)
  End Sub

  ''' <summary>
  ''' Both overloads share ShowFolderSettingOverviewForm, so command-bar and ribbon clicks behave
  ''' the same.
  ''' </summary>
  Public Sub FolderSettingOverviewMenuClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    Call ShowFolderSettingOverviewForm()
  End Sub

  Public Sub FolderSettingOverviewMenuClick(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    Call ShowFolderSettingOverviewForm()
  End Sub

  Public Sub ShowFolderSettingOverviewForm()
    Dim frmFolderSettingOverview As New frmFolderSettingOverview()
    ' The dialog is shown only if the form reports FormLoaded. It is disposed either way.
    If frmFolderSettingOverview.FormLoaded Then
      frmFolderSettingOverview.ShowDialog()
    End If
    frmFolderSettingOverview.Dispose()
    frmFolderSettingOverview = Nothing
  End Sub

  Public Sub SynergyWebAddressClick(ByVal ctrl As Microsoft.Office.Core.CommandBarButton, ByRef cancel As Boolean)
    Call ShowWebAddress()
  End Sub

  Public Sub SynergyWebAddressClick(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs)
    Call ShowWebAddress()
  End Sub

  Public Sub ShowWebAddress()
    Dim frmSynergyWebAddress As New SynergyWebAddress()
    ' ShowDialog blocks until the form closes, so Dispose runs only afterwards.
    frmSynergyWebAddress.ShowDialog()
    frmSynergyWebAddress.Dispose()
  End Sub
#End Region

#Region "Delayed logon"
  ''' <summary>
  ''' Only mail folders are changed. IsSavedColumnInserted is set True only once the original view
  ''' is reapplied; otherwise the caller's value is left unchanged.
  ''' </summary>
  Private Sub AddColumnToExplorerFolder(ByVal propertyName As String, ByVal folder As Folder, Optional ByRef IsSavedColumnInserted As Boolean = False)
    Dim outlookTableView As TableView
    Dim tmpView As View
    Dim tmpTableView As TableView
    Dim viewField As ViewField

    If folder.DefaultItemType = OlItemType.olMailItem Then

      ' Remembered so the user's view can be restored after the loop below applies every table
      ' view in turn.
      outlookTableView = CType(folder.CurrentView, TableView)

      ' The yes/no property is created once per folder. Later calls find it and skip creation.
      If IsNothing(folder.UserDefinedProperties(propertyName)) Then
        'Add User Property Column
        folder.UserDefinedProperties.Add(propertyName, OlUserPropertyType.olYesNo, 4, Missing.Value)
      End If


      'Add user property to all views
      For Each tmpView In folder.Views
        If tmpView.ViewType = OlViewType.olTableView Then
          ' Each view is applied before its fields are edited and is then saved. An exception for
          ' one view is swallowed, so the remaining views are still processed.
          Try
            tmpTableView = CType(tmpView, TableView)
            tmpTableView.Apply()

            With tmpTableView.ViewFields
              'Add Column View
              viewField = .Insert(propertyName, 1)
              With viewField.ColumnFormat
                .Label = OfficeCore.Term.String(35827, "Saved")
                .FieldFormat = 4
                .Align = OlAlign.olAlignCenter
              End With
            End With
            tmpTableView.Save()
          Catch ex As Exception

          End Try
        End If
      Next

      ' Reapplies the originally displayed view by matching names, because the first loop left the
      ' last applied view active. The method returns on the first match.
      For Each tmpView In folder.Views
        If tmpView.ViewType = OlViewType.olTableView Then
          Try
            tmpTableView = CType(tmpView, TableView)
            If tmpTableView.Name = outlookTableView.Name Then
              tmpTableView.Apply()
              IsSavedColumnInserted = True
              Exit Sub
            End If
          Catch ex As Exception
          End Try
        End If
      Next


    End If

  End Sub

#End Region

  Private Class RunLogin
    ''' <summary>
    ''' Invokes StartDelegate when called, so it runs whatever delegate is assigned at that moment.
    ''' </summary>
    Public Sub StartLogin()
      StartDelegate.Invoke()
    End Sub
  End Class

End Class
