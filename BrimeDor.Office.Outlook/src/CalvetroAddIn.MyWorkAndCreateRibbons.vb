' Rebuilds the items of two Outlook ribbon drop-down menus, My Work and Create, from lists of
' preference codes. Each refresh hides its menu and pads the item collection to a fixed number of
' blank slots. It then fills those slots in order, turning each recognised code into a label, a
' blank image and a tag, and removes the unused trailing slots. A running slot counter ties the
' filling to the trimming: it counts only recognised codes, so unknown codes take no slot. A menu
' is shown again only when at least one slot was filled.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports BrimeDor.Office.OfficeCore
Imports BrimeDor.Office.Controls
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop

<Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Partial Public NotInheritable Class CalvetroAddIn
    Inherits Global.Microsoft.Office.Tools.Outlook.OutlookAddInBase

    ''' <summary>
    ''' Builds the My Work menu from two code lists: the main list from GetPreference and the lower
    ''' list from GetLowerPreference, both called with True. Main-list entries fill the slots first
    ''' and lower-list entries follow. The same code text therefore means different entries: "1"
    ''' yields Homepage in the main list and My people in the lower one. When both lists are Nothing
    ''' or empty, the menu stays hidden and the padded blank items are left in place.
    ''' </summary>
    Private Sub RefreshMyWorkRibbons()

        ' The menu stays hidden for the whole rebuild. On every path where no entry gets filled,
        ' it is still hidden when the method returns.
        Me._menuMyworkRibbon.Visible = False

        ' This is the number of slots filled before trimming. Each recognised code from either
        ' list takes one slot: fourteen upper and ten lower codes are known.
        Dim reqItercount As Integer = 24

        ' Read before padding, so the loop below adds only the slots that are missing, not a full
        ' set of 24.
        Dim previousItemCount As Integer = Me._menuMyworkRibbon.Items.Count
        ' Pads the item collection up to reqItercount with blank items, so the writes by index
        ' below have a slot to land in. After an earlier refresh trimmed the menu to, say, 5
        ' items, this adds 19. When the count is already at or above 24, the loop does not run.
        For i As Integer = previousItemCount To reqItercount - 1
            Me._menuMyworkRibbon.Items.Add(Globals.Factory.GetRibbonFactory().CreateRibbonDropDownItem())
        Next

        ' Either array may be Nothing. Each one is checked on its own below, so a missing main
        ' list does not stop the lower list from being used.
        Dim lstMyWorkPref As String() = Me.GetPreference(True)
        Dim lowerPref As String() = Me.GetLowerPreference(True)
        Dim displayTaskMenu As Boolean = False
        ' Entered when at least one list has elements, even if none of its codes is recognised.
        ' Example: a main list of {"9"} with a lower list of Nothing passes this test, fills no
        ' slot, trims all 24 items and leaves the menu hidden.
        If (lstMyWorkPref IsNot Nothing AndAlso lstMyWorkPref.Length > 0) OrElse (lowerPref IsNot Nothing AndAlso lowerPref.Length > 0) Then

            ' The header label, tooltip and image are set on every refresh that gets this far,
            ' before any item is filled. Term.String is given a numeric id and an English text.
            Me._menuMyworkRibbon.Label = Term.String(35430, "My Work")
            Me._menuMyworkRibbon.ScreenTip = Term.String(35841, "My work in Calvetro Synergy Enterprise")
            Me._menuMyworkRibbon.Image = GetResourceBitmap("My_work_32")

            ' Index of the next free slot. After both loops it equals the number of filled
            ' entries. Both loops share it, so lower-list entries carry on from where the
            ' main-list entries stopped.
            Dim arrcounter As Integer = 0

            Dim itemCounter As Integer = 0
            ' Holds the padded size, 24, and is the upper bound for the trim below.
            Dim lastitemCount As Integer = reqItercount
            If lstMyWorkPref IsNot Nothing Then

                itemCounter += lstMyWorkPref.Length
                ' Unrecognised codes take no slot and leave arrcounter unchanged; this includes
                ' "9", which has no branch here. A code repeated in the list fills one slot per
                ' occurrence. The index writes assume the combined number of recognised entries
                ' from both lists fits within the 24 padded slots.
                For Each strCode As String In lstMyWorkPref
                    ' Codes are compared as strings against CStr of the number, so only the
                    ' calvetro text "1" matches. " 1" or "01" falls through.
                    If strCode = "1" Then
                        ' Every branch sets the same three properties on the slot at arrcounter: a
                        ' Term.String label, the "Blank" resource image and a Tag string naming
                        ' the entry. It then advances arrcounter and sets displayTaskMenu.
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(22512, "Homepage")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkHomepageRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "2" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35284, "Preferences")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkPreferencesRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "3" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(838, "Explorer")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkExplorerRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "4" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35338, "My calendar")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyCalendarRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "5" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(10285, "My planning")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyPlanningRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "6" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(32264, "News")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkNewsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "7" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(20180, "Create")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkCreateRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "8" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(848, "Favourites")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkFavouritesRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "10" Then
                        ' The main list jumps from "8" to "10". Codes "10" to "15" are compared as
                        ' whole strings, so "1" never matches inside "10".
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35339, "My workflow")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyWorkflowRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "11" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(808, "Me")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMeRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "12" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(10703, "History")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkHistoryRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "13" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(394, "Recent")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkRecentRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "14" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(32489, "Catalog")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkCatalogRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf strCode = "15" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(14664, "Forum")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkForumRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    End If
                Next
            End If

            ' Codes "1" to "10" in this list map to a different set of entries than in the main
            ' list. Example: a main list of {"1","3"} with a lower list of {"2"} puts Homepage in
            ' slot 0, Explorer in slot 1 and My accounts in slot 2, so arrcounter ends at 3.
            If lowerPref IsNot Nothing Then
                For Each lowerCode As String In lowerPref
                    ' Each lower-list branch writes at arrcounter just as the main-list branches
                    ' do. Its entries always come after every main-list entry, whatever order the
                    ' codes have within each list.
                    If lowerCode = "1" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(14211, "My people")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyResourcesRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "2" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35332, "My accounts")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyAccountsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "3" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35337, "My requests")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyRequestsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "4" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35331, "My items")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyItemsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "5" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(10219, "My projects")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyProjectsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "6" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35334, "My documents")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyDocumentsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "7" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35333, "My assets")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyAssetsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "8" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35335, "My invoices")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyInvoicesRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "9" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(35336, "My opportunities")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyOpportunitiesRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    ElseIf lowerCode = "10" Then
                        Me._menuMyworkRibbon.Items(arrcounter).Label = Term.String(37348, "My quotations")
                        Me._menuMyworkRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                        Me._menuMyworkRibbon.Items(arrcounter).Tag = "GALNENIXMyWorkMyQuotationsRibbon"
                        arrcounter += 1
                        displayTaskMenu = True
                    End If
                Next
            End If

            ' In the example above, arrcounter is 3 against 24 slots, so index 3 is removed
            ' twenty-one times. When all 24 slots are filled the condition is false and no item is
            ' removed.
            If arrcounter < lastitemCount Then
                ' This removes lastitemCount - arrcounter items, always at index arrcounter,
                ' because each removal shifts the next unused slot down. For example, with 24
                ' slots and 5 filled entries, index 5 is removed 19 times, leaving 5 items.
                For i As Integer = arrcounter To lastitemCount - 1
                    Me._menuMyworkRibbon.Items.RemoveAt(arrcounter)
                Next
            End If
            ' displayTaskMenu is set by every branch that fills a slot. The menu is therefore
            ' shown exactly when arrcounter is above zero.
            Me._menuMyworkRibbon.Visible = displayTaskMenu
        End If

    End Sub
    ''' <summary>
    ''' Builds the Create menu from a single code list, with codes "1" to "10" mapped to ten
    ''' entries. Each entry's Tag holds a SearchLinks value rather than a string. Unlike the My Work
    ''' menu, only Nothing is tested, not emptiness. An empty array still sets the header, removes
    ''' all ten padded items and leaves the menu hidden.
    ''' </summary>
    Private Sub RefreshCreateRibbons()
        ' Hidden first, as in the My Work refresh. Here the final Visible assignment sits outside
        ' the If, so it runs on every path.
        Me._menuCreateRibbon.Visible = False

        ' Ten slots, one for each code this method recognises. A list with more than ten
        ' recognised entries, for example through repeated codes, would need more slots than are
        ' padded.
        Dim reqItercount As Integer = 10
        ' Read before padding, so a menu trimmed earlier to 3 items is brought back to 10 rather
        ' than growing past that.
        Dim previousItemCount As Integer = Me._menuCreateRibbon.Items.Count
        For i As Integer = previousItemCount To reqItercount - 1
            ' Pads the collection up to reqItercount blank items, so the slots can be written by
            ' index. A previously trimmed menu of 3 items gains 7.
            Me._menuCreateRibbon.Items.Add(Globals.Factory.GetRibbonFactory().CreateRibbonDropDownItem())
        Next

        ' The preferences are read through Globals.CalvetroAddin rather than Me, unlike the My Work
        ' lists.
        Dim lstMyWorkPref As String() = Globals.CalvetroAddin.GetCreatePreference(True)
        ' Stays False when the list is Nothing or holds no recognised code. The assignment at the
        ' end then hides the menu in both cases.
        Dim displayTaskMenu As Boolean = False
        ' When the list is Nothing, the header is not updated and the padded blank items are kept
        ' as they are.
        If (lstMyWorkPref IsNot Nothing) Then
            Me._menuCreateRibbon.Label = Term.String(20180, "Create")
            Me._menuCreateRibbon.ScreenTip = Term.String(35842, "Create in Calvetro Synergy Enterprise")
            Me._menuCreateRibbon.Image = GetResourceBitmap("Create_32")

            ' Index of the next slot to fill. It advances only for recognised codes, so a list
            ' such as {"3","x","5"} puts Request in slot 0 and Project in slot 1, leaving
            ' arrcounter at 2.
            Dim arrcounter As Integer = 0
            ' List order decides menu order. A repeated code fills another slot with the same
            ' label and tag.
            For Each strCode As String In lstMyWorkPref
                If strCode = "1" Then
                    ' Every branch sets a Term.String label, the "Blank" image and a SearchLinks
                    ' Tag on the slot at arrcounter, then advances the counter and marks the menu
                    ' for display.
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(12, "Resource")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    ' The Tag is a SearchLinks value here, not a string as in the My Work menu.
                    ' The label Asset is paired with SearchLinks.Assets, Invoice with Invoices and
                    ' Opportunity with Opportunities.
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Resource
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "2" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(8, "Account")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Account
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "3" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(16, "Request")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Request
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "4" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(8702, "Item")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Item
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "5" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(8657, "Project")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Project
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "6" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(7226, "Document")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Document
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "7" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(6562, "Asset")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Assets
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "8" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(8693, "Invoice")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Invoices
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "9" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(34831, "Opportunity")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Opportunities
                    arrcounter += 1
                    displayTaskMenu = True
                ElseIf strCode = "10" Then
                    Me._menuCreateRibbon.Items(arrcounter).Label = Term.String(3819, "Quotation")
                    Me._menuCreateRibbon.Items(arrcounter).Image = GetResourceBitmap("Blank")
                    Me._menuCreateRibbon.Items(arrcounter).Tag = SearchLinks.Quotation
                    arrcounter += 1
                    displayTaskMenu = True
                End If
            Next

            ' Trims trailing unused slots. For example, with 10 slots and 4 filled entries, index 4
            ' is removed 6 times, leaving 4 items.
            If arrcounter < reqItercount Then
                ' With two filled slots, as in the example above, index 2 is removed eight times
                ' and two items remain. The index stays fixed because arrcounter does not change
                ' inside this loop.
                For i As Integer = arrcounter To reqItercount - 1
                    Me._menuCreateRibbon.Items.RemoveAt(arrcounter)
                Next
            End If
        End If
        ' Runs whether or not the list was Nothing. The menu is shown only when at least one
        ' recognised code filled a slot.
        Me._menuCreateRibbon.Visible = displayTaskMenu
    End Sub
End Class
