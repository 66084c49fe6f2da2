' Shows, hides, enables and disables the add-in's Outlook search controls, toolbar buttons and
' save and view controls. The search and toolbar routines walk a preference list from
' GetSearchPreference or GetToolBarButtonsPreference and pass each recognised entry to
' SetButtonBehavior with the caller's visible and reset flags. SetSaveViewVisibility uses ribbon
' controls when Outlook's major version is 14 or higher and command-bar buttons otherwise. It then
' sets each control's Visible and Enabled state from the active explorer's selection: how many
' items are selected, whether the first is a mail item, whether it is already saved to the server
' and whether its folder is valid. ResetSaveViewRibbons detaches the ribbon click handlers and is
' reached from the Reset mode of that routine.
Imports BrimeDor.Office
Imports BrimeDor.Office.Controls

Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Ribbon
Imports Office = Microsoft.Office.Core

Partial Public NotInheritable Class CalvetroAddIn

#Region "Render Controls"

#Region "Toolbar"

    ''' <summary>
    ''' Set visibility of search buttons, menu and text box
    ''' </summary>
    ''' <param name="visible"></param>
    ''' <param name="reset"></param>
    ''' <remarks></remarks>
    Private Sub SetSearchButtonsVisibility(Optional ByVal visible As Boolean = True, Optional ByVal reset As Boolean = False)
        '
        ' According to user preference
        '
        For Each strPreference As String In GetSearchPreference(IIf(reset, False, visible))
            ' The preference list comes from GetSearchPreference, which receives False whenever
            ' reset is True and otherwise receives visible. Each entry is then matched against the
            ' search selection members, and strings that match no Case are skipped without error.
            Select Case strPreference
                ' CStr on an enum member yields its underlying integer as decimal text, not the
                ' member name, so preference strings must hold numbers to match any Case here.
                Case CStr(GALNENIXSearchSelection.outlook_resource)
                    SetButtonBehavior(_searchResourceButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_account)
                    SetButtonBehavior(_searchAccountsButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_request)
                    SetButtonBehavior(_searchRequestButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_item)
                    SetButtonBehavior(_searchItemButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_project)
                    SetButtonBehavior(_searchProjectButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_document)
                    SetButtonBehavior(_searchDocumentButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_asset)
                    SetButtonBehavior(_searchAssetsButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_invoice)
                    SetButtonBehavior(_searchInvoicesButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_opportunity)
                    SetButtonBehavior(_searchOpportunitiesButton, visible, reset, True)
                Case CStr(GALNENIXSearchSelection.outlook_quotation)
                    SetButtonBehavior(_searchQuotationsButton, visible, reset, True)
            End Select
        Next
        '
        ' Masked bar
        '
        If _searchEntityButton IsNot Nothing Then _searchEntityButton.Visible = visible
        ' These three controls ignore both the preference list and reset and follow visible
        ' directly. Each is checked for Nothing first because it may never have been created.
        If _searchEntityPopupMenu IsNot Nothing Then _searchEntityPopupMenu.Visible = visible
        If _searchTextBox IsNot Nothing Then _searchTextBox.Visible = visible
        '
        ' Render
        '
        If visible Then
            ' The search buttons are re-rendered only when showing. Hiding just clears Visible on
            ' the controls above.
            Call RenderSearchButtons(False, True)
        End If
    End Sub

    ''' <summary>
    ''' Set visibility of toolbar
    ''' </summary>
    ''' <param name="visible"></param>
    ''' <param name="reset"></param>
    ''' <remarks></remarks>
    Private Sub SetToolBarButtonsVisibility(Optional ByVal visible As Boolean = True, Optional ByVal reset As Boolean = False, Optional ByVal mode As RenderMode = RenderMode.Normal)
        '
        ' According to user preference
        '
        Dim arrPreferences As String() = GetToolBarButtonsPreference(IIf(reset, False, visible))

        ' ReRender mode skips the per-button preference loop entirely, so SetButtonBehavior is not
        ' called for any toolbar button in that mode.
        If mode <> RenderMode.ReRender Then
            For Each strPreference As String In arrPreferences
                Select Case strPreference
                    ' As in the search routine, each Case compares against the enum member's
                    ' numeric text. The fourteen toolbar buttons are each handled only if their
                    ' entry appears in the preference list.
                    Case CStr(GALNENIXToolBarSelection.outlook_homepage)
                        SetButtonBehavior(_homepageButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_preferences)
                        SetButtonBehavior(_preferencesButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_explorer)
                        SetButtonBehavior(_explorerButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_calendar)
                        SetButtonBehavior(_calendarButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_planning)
                        SetButtonBehavior(_planningButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_newupdated)
                        SetButtonBehavior(_newsButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_create)
                        SetButtonBehavior(_createButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_favorites)
                        SetButtonBehavior(_favouritesButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_workflow)
                        SetButtonBehavior(_workflowButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_me)
                        SetButtonBehavior(_meButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_history)
                        SetButtonBehavior(_historyButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_recent)
                        SetButtonBehavior(_recentButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_catalog)
                        SetButtonBehavior(_catalogButton, visible, reset, True)
                    Case CStr(GALNENIXToolBarSelection.outlook_forum)
                        SetButtonBehavior(_forumButton, visible, reset, True)
                End Select
            Next
        Else
            ' In ReRender mode with visible False nothing happens, and the toolbar keeps its
            ' current state.
            If visible Then RenderToolBarButtons()
        End If
    End Sub

#End Region

#Region "Save View"

    ''' <summary>
    ''' Set visibility of save view buttons and menu
    ''' </summary>
    ''' <param name="visible"></param>
    ''' <param name="reset"></param>
    ''' <remarks></remarks>
    Private Sub SetSaveViewVisibility(Optional ByVal visible As Boolean = True, Optional ByVal reset As Boolean = False, Optional ByVal mode As RenderMode = RenderMode.Normal)
        'Outlook 14: 2010, Outlook 15: 2013

        Try
            ' The major version picks between the two control sets for the rest of the method. Any
            ' exception raised anywhere in the method is caught and discarded, leaving controls as
            ' they were at that point.
            Dim intOutlookVersion As Integer = OfficeCore.GetOfficeApplicationMajorVersion(Globals.CalvetroAddin.Application.Version)

            ' ReRender refreshes the ribbons or redraws the command-bar buttons and then continues
            ' to the selection-based state below. Reset on ribbons returns at once, while Reset on
            ' command bars resets and continues. Any other mode resets and redraws only when the
            ' reset flag is True.
            Select Case mode
                Case RenderMode.ReRender
                    If intOutlookVersion >= 14 Then
                        RefreshSaveViewRibbons()
                    Else
                        RenderSaveViewButtons(False)
                    End If

                Case RenderMode.Reset
                    If intOutlookVersion >= 14 Then
                        ResetSaveViewRibbons()
                        ' This Return skips the selection-driven Visible and Enabled updates, so
                        ' in Reset mode the ribbon controls keep whatever state they had.
                        Return
                    Else
                        ResetSaveViewButtons()
                    End If

                ' The reset parameter affects this branch only. ReRender and Reset modes decide
                ' their work from mode and the version alone.
                Case Else
                    If reset Then
                        ResetSaveViewButtons()
                        RenderSaveViewButtons(False)
                    End If

            End Select

            '
            ' Setting state according to current selection
            '
            If OutlookUIHelper.IsNavigateToFolder Then
                ' Selection state is applied only while the explorer is navigated to a folder, as
                ' reported by OutlookUIHelper. Item(1) is the first selected item because Outlook
                ' collections are 1-based.
                Dim objExplorerSelection As Selection = Me.Application.ActiveExplorer.Selection

                ' Only the first selected item is tested for support. Further items in a
                ' multi-selection are not examined before the controls are updated.
                If OutlookUIHelper.IsSupportedItem(objExplorerSelection.Item(1)) Then
                    ' IIf evaluates both of its arguments, so HasPermissionOnFolder is called even
                    ' when visible is False. The result is True only when visible is True and the
                    ' folder permission check passes.
                    Dim _visible As Boolean = IIf(visible, OutlookUIHelper.HasPermissionOnFolder, False)

                    ' For ribbons, each Home control has a Syn twin, and both are always given the
                    ' same Visible and Enabled values.
                    If intOutlookVersion >= 14 Then

                        ' Rule for the Save pair: with one selected item, Enabled is computed only
                        ' for a mail item. With more than one item the pair is disabled, and with
                        ' a count of zero it is enabled.
                        If _galnenixHomeSaveRibbon IsNot Nothing OrElse _galnenixSynSaveRibbon IsNot Nothing Then
                            _galnenixHomeSaveRibbon.Visible = _visible
                            _galnenixSynSaveRibbon.Visible = _visible

                            If _galnenixHomeSaveRibbon.Visible OrElse _galnenixSynSaveRibbon.Visible Then
                                If objExplorerSelection.Count = 1 Then

                                    ' If the single selected item is not a mail item, Enabled is
                                    ' left at its previous value.
                                    If OutlookUIHelper.IsMailItem(objExplorerSelection.Item(1)) Then
                                        If _galnenixHomeSaveRibbon.Visible OrElse _galnenixSynSaveRibbon.Visible Then
                                            ' Enabled equals "not yet saved to server AndAlso
                                            ' folder is valid". For example, an unsaved mail in a
                                            ' valid folder enables Save, while an already saved
                                            ' mail disables it. AndAlso skips IsValidFolder when
                                            ' the item is saved.
                                            _galnenixHomeSaveRibbon.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1)))), True, False)
                                            _galnenixSynSaveRibbon.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1)))), True, False)
                                        End If
                                    End If

                                ElseIf objExplorerSelection.Count > 1 Then
                                    ' A multi-selection always disables saving, whatever the items
                                    ' are.
                                    _galnenixHomeSaveRibbon.Enabled = False
                                    _galnenixSynSaveRibbon.Enabled = False
                                Else
                                    _galnenixHomeSaveRibbon.Enabled = True
                                    _galnenixSynSaveRibbon.Enabled = True
                                End If
                            End If
                        End If

                        ' The quick-save popup pair follows exactly the same rule as the Save pair
                        ' above.
                        If _galnenixHomeQuickSavePopRibbon IsNot Nothing OrElse _galnenixSynQuickSavePopRibbon IsNot Nothing Then
                            _galnenixHomeQuickSavePopRibbon.Visible = _visible
                            _galnenixSynQuickSavePopRibbon.Visible = _visible

                            If _galnenixHomeQuickSavePopRibbon.Visible OrElse _galnenixSynQuickSavePopRibbon.Visible Then
                                If objExplorerSelection.Count = 1 Then

                                    If OutlookUIHelper.IsMailItem(objExplorerSelection.Item(1)) Then
                                        If _galnenixHomeQuickSavePopRibbon.Visible OrElse _galnenixSynQuickSavePopRibbon.Visible Then
                                            _galnenixHomeQuickSavePopRibbon.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1)))), True, False)
                                            _galnenixSynQuickSavePopRibbon.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1)))), True, False)
                                        End If
                                    End If

                                ElseIf objExplorerSelection.Count > 1 Then
                                    _galnenixHomeQuickSavePopRibbon.Enabled = False
                                    _galnenixSynQuickSavePopRibbon.Enabled = False
                                Else
                                    _galnenixHomeQuickSavePopRibbon.Enabled = True
                                    _galnenixSynQuickSavePopRibbon.Enabled = True
                                End If
                            End If
                        End If

                        ' Save As differs from Save in two ways. It does not require a mail item,
                        ' so any single supported item gets the saved and valid-folder test. A
                        ' zero count hides the pair instead of enabling it.
                        If _galnenixHomeSaveAsPopRibbon IsNot Nothing OrElse _galnenixSynSaveAsPopRibbon IsNot Nothing Then
                            _galnenixHomeSaveAsPopRibbon.Visible = _visible
                            _galnenixSynSaveAsPopRibbon.Visible = _visible

                            If _galnenixHomeSaveAsPopRibbon.Visible OrElse _galnenixSynSaveAsPopRibbon.Visible Then
                                If objExplorerSelection.Count = 1 Then

                                    If _galnenixHomeSaveAsPopRibbon.Visible OrElse _galnenixSynSaveAsPopRibbon.Visible Then
                                        _galnenixHomeSaveAsPopRibbon.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1))) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1))), True, False)
                                        _galnenixSynSaveAsPopRibbon.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1))) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1))), True, False)
                                    End If

                                ElseIf objExplorerSelection.Count > 1 Then
                                    _galnenixHomeSaveAsPopRibbon.Enabled = False
                                    _galnenixSynSaveAsPopRibbon.Enabled = False
                                Else
                                    ' Hiding here overrides the _visible value assigned a few
                                    ' lines earlier.
                                    _galnenixHomeSaveAsPopRibbon.Visible = False
                                    _galnenixSynSaveAsPopRibbon.Visible = False
                                End If
                            End If
                        End If

                        ' View uses the inverse test: it is enabled only when the item is already
                        ' saved to the server and its folder is valid. Any count other than one
                        ' disables it. A saved mail in a valid folder therefore enables View and
                        ' disables Save.
                        If _galnenixHomeViewRibbon IsNot Nothing OrElse _galnenixSynViewRibbon IsNot Nothing Then
                            _galnenixHomeViewRibbon.Visible = _visible
                            _galnenixSynViewRibbon.Visible = _visible

                            If _galnenixHomeViewRibbon.Visible OrElse _galnenixSynViewRibbon.Visible Then
                                If objExplorerSelection.Count = 1 Then

                                    If _galnenixHomeViewRibbon.Visible OrElse _galnenixSynViewRibbon.Visible Then
                                        _galnenixHomeViewRibbon.Enabled = If(OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1))), True, False)
                                        _galnenixSynViewRibbon.Enabled = If(OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1))), True, False)
                                    End If

                                Else
                                    _galnenixHomeViewRibbon.Enabled = False
                                    _galnenixSynViewRibbon.Enabled = False
                                End If
                            End If
                        End If

                    Else
                        ' Command-bar branch for versions below 14. Each button repeats the rule
                        ' of its ribbon counterpart, without Home and Syn twins.
                        If _quickSaveDefaultButton IsNot Nothing Then
                            _quickSaveDefaultButton.Visible = _visible

                            If _quickSaveDefaultButton.Visible Then
                                If objExplorerSelection.Count = 1 Then
                                    If OutlookUIHelper.IsMailItem(objExplorerSelection.Item(1)) Then

                                        If _quickSaveDefaultButton.Visible Then
                                            _quickSaveDefaultButton.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1)))), True, False)
                                        End If

                                    End If

                                ElseIf objExplorerSelection.Count > 1 Then
                                    _quickSaveDefaultButton.Enabled = False
                                Else
                                    _quickSaveDefaultButton.Enabled = True
                                End If
                            End If
                        End If

                        If _quickSavePopupMenu IsNot Nothing Then
                            _quickSavePopupMenu.Visible = _visible
                            ' The popup menu copies the default button's Enabled value. It must
                            ' therefore be set after that button is processed above, or it would
                            ' pick up a stale state.
                            _quickSavePopupMenu.Enabled = _quickSaveDefaultButton.Enabled
                        End If

                        ' The quick-save button uses the same single, multiple and zero-count
                        ' rules as the default quick-save button.
                        If _quickSaveButton IsNot Nothing Then
                            _quickSaveButton.Visible = _visible

                            If _quickSaveButton.Visible Then
                                If objExplorerSelection.Count = 1 Then
                                    If OutlookUIHelper.IsMailItem(objExplorerSelection.Item(1)) Then

                                        If _quickSaveButton.Visible Then
                                            _quickSaveButton.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1)))), True, False)
                                        End If

                                    End If

                                ElseIf objExplorerSelection.Count > 1 Then
                                    _quickSaveButton.Enabled = False
                                Else
                                    _quickSaveButton.Enabled = True
                                End If
                            End If
                        End If

                        ' Same as ribbon Save As: any single supported item is tested, a
                        ' multi-selection disables the button and a zero count hides it.
                        If _saveAsButton IsNot Nothing Then
                            _saveAsButton.Visible = _visible

                            If _saveAsButton.Visible Then
                                If objExplorerSelection.Count = 1 Then
                                    If _saveAsButton.Visible Then _
                                        _saveAsButton.Enabled = If((Not OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1))) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1))), True, False)
                                ElseIf objExplorerSelection.Count > 1 Then
                                    _saveAsButton.Enabled = False
                                Else
                                    ' With nothing selected the button is hidden rather than
                                    ' disabled.
                                    _saveAsButton.Visible = False
                                End If
                            End If
                        End If

                        ' Same as the ribbon View pair: the button is enabled only for a single
                        ' item already saved to the server in a valid folder.
                        If _viewButton IsNot Nothing Then
                            _viewButton.Visible = _visible

                            If _viewButton.Visible Then
                                If objExplorerSelection.Count = 1 Then
                                    If _viewButton.Visible Then _
                                        _viewButton.Enabled = If(OutlookUIHelper.IsSavedToServer(objExplorerSelection.Item(1)) AndAlso OfficeModel.DocumentModel.OutlookDocumentHelper.IsValidFolder(New OutlookUIHelper(objExplorerSelection.Item(1))), True, False)
                                Else
                                    _viewButton.Enabled = False
                                End If
                            End If
                        End If

                    End If

                End If
            End If

        Catch ex As System.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Detach click handlers of save view ribbons
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetSaveViewRibbons()
        ' Save and the quick-save popup share RibbonQuickSaveClick, so both must be detached
        ' separately. RemoveHandler on a delegate that is not attached has no effect, so this can
        ' run repeatedly.
        If _galnenixHomeSaveRibbon IsNot Nothing Then RemoveHandler _galnenixHomeSaveRibbon.Click, AddressOf RibbonQuickSaveClick
        If _galnenixHomeSaveAsPopRibbon IsNot Nothing Then RemoveHandler _galnenixHomeSaveAsPopRibbon.Click, AddressOf RibbonSaveAsClick
        If _galnenixHomeViewRibbon IsNot Nothing Then RemoveHandler _galnenixHomeViewRibbon.Click, AddressOf RibbonViewClick
        If _galnenixHomeQuickSavePopRibbon IsNot Nothing Then RemoveHandler _galnenixHomeQuickSavePopRibbon.Click, AddressOf RibbonQuickSaveClick

        ' The Syn controls are detached with the same handler pairing as the Home controls so that
        ' neither ribbon keeps firing clicks after a reset.
        If _galnenixSynSaveRibbon IsNot Nothing Then RemoveHandler _galnenixSynSaveRibbon.Click, AddressOf RibbonQuickSaveClick
        If _galnenixSynSaveAsPopRibbon IsNot Nothing Then RemoveHandler _galnenixSynSaveAsPopRibbon.Click, AddressOf RibbonSaveAsClick
        If _galnenixSynViewRibbon IsNot Nothing Then RemoveHandler _galnenixSynViewRibbon.Click, AddressOf RibbonViewClick
        If _galnenixSynQuickSavePopRibbon IsNot Nothing Then RemoveHandler _galnenixSynQuickSavePopRibbon.Click, AddressOf RibbonQuickSaveClick
    End Sub

#End Region

#End Region

End Class
