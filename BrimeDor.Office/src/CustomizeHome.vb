' Dialog for building the home page's list of links. The left list offers a section divider plus
' each available plug-in whose name doesn't end in "Home", and the right list holds the current
' home items loaded from the stored configuration. Add, Add All, Remove, Reset, Up and Down move
' items between and within the lists. The attribute panel edits the caption, navigation parameters
' and icon of the selected right-hand item directly on its HomeItemInfo. Every such change sets
' _HomeItemsMoved; OK then rebuilds a HomeInfo from the right list in display order, writes it and
' sets HomeUpdated for the caller.
#Region "Namespace Imports"

Imports System.ComponentModel
Imports BrimeDor.Office.Client

#End Region

Public Class CustomizeHome

#Region "Member Variables"

    ''' <summary>
    ''' Key and link name of the section divider item; the selection handler ticks chkIsSection when
    ''' an item's LinkName equals this value.
    ''' </summary>
    Friend Const _SectionName As String = "HomeSection"
    Friend Const _SectionDescription As String = "Section"
    ''' <summary>
    ''' Set only by btnOk_Click after the configuration has been written, and exposed through
    ''' HomeUpdated.
    ''' </summary>
    Private _HomeUpdated As Boolean
    ''' <summary>
    ''' Dirty flag raised by every add, remove, reorder, reset, caption, parameter or icon change;
    ''' btnOk_Click writes the configuration only when it is set.
    ''' </summary>
    Private _HomeItemsMoved As Boolean
    Private WithEvents lstAvailable As ListBoxImageKeyValue
    Private WithEvents lstSelected As ListBoxImageKeyValue
    Private _CalvetroTaskPaneManager As CalvetroTaskPaneManager
    Private _OfficeWrapper As OfficeWrapper

#End Region


#Region "Constructors"

    ''' <summary>
    ''' The task pane manager supplies the plug-ins offered on the left, and the office wrapper is
    ''' used both to load and to save the home configuration.
    ''' </summary>
    Sub New(ByVal eCalvetroTaskPaneManager As CalvetroTaskPaneManager, ByVal officeWrapper As OfficeWrapper)

        MyBase.New()

        'Required by the Windows Form Designer
        InitializeComponent()

        _CalvetroTaskPaneManager = eCalvetroTaskPaneManager
        _OfficeWrapper = officeWrapper

        ' Any exception in the layout or population below is swallowed, so the form still opens
        ' with whatever was built before the failure.
        Try

            lstAvailable = New ListBoxImageKeyValue
            With lstAvailable
                .SelectionMode = SelectionMode.One
                .Sorted = False
                .BorderStyle = BorderStyle.FixedSingle
                ' Leaves room for two button widths plus margins and splits the rest between the
                ' two lists; with Panel1 500 wide and btnAdd 30 wide, (500 - 80) / 2 gives 210.
                ' The / operator yields a Double that is rounded into the Integer width.
                .Width = (Panel1.Width - ((btnAdd.Width + 10) * 2)) / 2
                .Height = Panel1.Height - 10
                .Top = 3
                .Left = 3
            End With
            Me.Panel1.Controls.Add(Me.lstAvailable)
            Me.PopulateListAvailable()

            ' Places the add and remove buttons 4 pixels to the right of the left list, so with
            ' the example above they sit at 3 + 210 + 4 = 217.
            btnAdd.Left = Me.lstAvailable.Left + Me.lstAvailable.Width + 4
            btnRemove.Left = btnAdd.Left

            lstSelected = New ListBoxImageKeyValue
            With lstSelected
                .SelectionMode = SelectionMode.One
                .Sorted = False
                .BorderStyle = BorderStyle.FixedSingle
                .Width = lstAvailable.Width
                .Height = lstAvailable.Height
                .Top = lstAvailable.Top
                ' The right list mirrors the left list's size and top edge and starts 4 pixels
                ' past the buttons, giving a symmetric layout.
                .Left = btnAdd.Left + btnAdd.Width + 4
            End With
            Me.Panel1.Controls.Add(Me.lstSelected)
            Me.PopulateListSelected()

            ' The attribute panel stays disabled until an item in the right list is selected.
            pnlSelItemAttr.Enabled = False
            _HomeItemsMoved = False
            _HomeUpdated = False

        Catch ex As Exception
        End Try

    End Sub

#End Region


#Region "Helper Methods"

    ''' <summary>
    ''' Fills the left list with the fixed section item first, followed by the plug-ins in the order
    ''' the manager returns them.
    ''' </summary>
    Private Sub PopulateListAvailable()

        Try

            Me.lstAvailable.BeginUpdate()
            Me.lstAvailable.Items.Clear()
            lstAvailable.ImageList = imgLstSelected

            ' #Section: Add Section item
            Me.AddAvailableItem(_SectionName, _SectionDescription, _SectionName, _SectionDescription, "", "", Nothing, "", -1)

            For Each oPlugInInfo As PluginModel.PlugInInfo In _CalvetroTaskPaneManager.AvailablePlugIns
                ' Plug-ins whose name ends in "Home" are left out, so a plug-in called, say,
                ' "OfficeHome" never appears as a link target.
                If Not oPlugInInfo.PlugInName.EndsWith("Home") Then
                    Me.AddAvailableItem(oPlugInInfo.AssemblyPlugInLongName, oPlugInInfo.PlugInName, oPlugInInfo.AssemblyPlugInLongName, oPlugInInfo.PlugInName, "", oPlugInInfo.AssemblyPlugInLongName, Nothing, oPlugInInfo.ParamNames, -1)
                End If
            Next

            Me.lstAvailable.EndUpdate()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Wraps the values in a HomeItemInfo template that is stored as the list item's Value. The
    ''' list always gets image index -1, and indImage is not read.
    ''' </summary>
    Private Sub AddAvailableItem(ByVal key As String, ByVal lstDescription As String, ByVal name As String, ByVal description As String, ByVal iconName As String, ByVal navigateTo As String, ByVal paramList As ArrayList, ByVal params As String, ByRef indImage As Integer)
        Try
            Dim objiHmeItm As New HomeItemInfo
            objiHmeItm.LinkKey = key
            objiHmeItm.LinkName = name
            objiHmeItm.LinkDescription = description
            objiHmeItm.LinkImageName = iconName
            objiHmeItm.NavigateToPlugInName = navigateTo
            objiHmeItm.NavigateToParamList = paramList
            ' Parameters start empty; the plug-in's expected parameter names go into
            ' NavigateToParamsExpect and are later shown as a hint in lblInitialNavigateToParam.
            objiHmeItm.NavigateToParams = ""
            objiHmeItm.NavigateToParamsExpect = params

            lstAvailable.AddItem(New ListBoxImageKeyValueItem(key, lstDescription, objiHmeItm, -1))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the stored configuration and shows one entry per HomeItemInfo, keyed by its stored
    ''' LinkKey. If loading returns Nothing, an empty HomeInfo is used, so the list simply stays
    ''' empty.
    ''' </summary>
    Private Sub PopulateListSelected()
        Try

            Me.lstSelected.BeginUpdate()
            Me.lstSelected.Items.Clear()
            Me.lstSelected.ImageList = imgLstSelected

            Dim homeConfiguration As HomeInfo = HomeInfo.LoadHomeConfiguration(_OfficeWrapper)
            For Each itmInfo As HomeItemInfo In If(homeConfiguration, New HomeInfo()).HomeItems
                Dim key As String = System.Guid.NewGuid.ToString("N")
                Dim indexImage As Integer = -1
                ' Only items with an icon name get an image; the rest keep index -1 and show no
                ' icon.
                If Len(itmInfo.LinkImageName) > 0 Then
                    ' Add the image to the imagelist
                    indexImage = Me.AddImageToImageListFromResources(imgLstSelected, itmInfo.LinkImageName)
                End If
                lstSelected.AddItem(New ListBoxImageKeyValueItem(itmInfo.LinkKey, itmInfo.LinkDescription, itmInfo, indexImage))
            Next

            Me.lstSelected.EndUpdate()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected template into a fresh HomeItemInfo instead of reusing it. Later caption,
    ''' parameter or icon edits on the right therefore leave the left entry untouched.
    ''' </summary>
    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim objiHmeItm As HomeItemInfo
        Dim itemLA As ListBoxImageKeyValueItem

        Dim key As String

        Try
            If Me.lstAvailable.SelectedIndex > -1 Then
                ' Get the item from the availables.
                Dim objiHmeItmLA As HomeItemInfo = lstAvailable.SelectedItem.Value
                ' A new GUID key per addition lets the same plug-in be added several times as
                ' distinct items.
                key = System.Guid.NewGuid.ToString("N")

                objiHmeItm = New HomeItemInfo
                objiHmeItm.LinkKey = key
                objiHmeItm.LinkName = objiHmeItmLA.LinkName
                objiHmeItm.LinkDescription = objiHmeItmLA.LinkDescription
                objiHmeItm.LinkImageName = objiHmeItmLA.LinkImageName
                objiHmeItm.NavigateToPlugInName = objiHmeItmLA.NavigateToPlugInName
                objiHmeItm.NavigateToParamList = objiHmeItmLA.NavigateToParamList
                objiHmeItm.NavigateToParams = objiHmeItmLA.NavigateToParams
                objiHmeItm.NavigateToParamsExpect = objiHmeItmLA.NavigateToParamsExpect

                itemLA = New ListBoxImageKeyValueItem(objiHmeItm.LinkKey, objiHmeItm.LinkDescription, objiHmeItm, -1)
                lstSelected.AddItem(itemLA)
                ' Clears the left selection and selects the new last item, which fires
                ' lstSelected_SelectedIndexChanged and loads the new item into the attribute
                ' panel.
                Me.lstAvailable.SelectedIndex = -1
                Me.lstSelected.SelectedIndex = Me.lstSelected.Items.Count - 1
                _HomeItemsMoved = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            If lstSelected.SelectedIndex > -1 Then
                'Remove from the collection
                lstSelected.RemoveItemAt(Me.lstSelected.SelectedIndex)
                ' Setting the index to -1 disables and clears the attribute panel through the
                ' selection handler.
                Me.lstSelected.SelectedIndex = -1
                _HomeItemsMoved = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Registers a shared-resource bitmap in the image list under its resource name and returns its
    ''' index. Returns -1 when the name is empty, no bitmap is found or any call throws.
    ''' </summary>
    Private Function AddImageToImageListFromResources(ByVal imgLst As ImageList, ByVal imageToLoad As String) As Integer
        Dim indexImage As Integer = -1
        Try
            If imageToLoad <> "" Then
                Dim objImg As Image = OfficeCore.GetSharedResourceBitmap(imageToLoad)
                If Not objImg Is Nothing Then
                    imgLst.Images.Add(imageToLoad, objImg)
                    indexImage = imgLst.Images.IndexOfKey(imageToLoad)
                End If
            End If
            Return indexImage
        Catch ex As Exception
            Return indexImage
        End Try
    End Function

    ''' <summary>
    ''' Like the resource variant, but it reuses an image already keyed by this file path and
    ''' otherwise loads the file from disk; returns -1 on an empty path or any failure.
    ''' </summary>
    Private Function AddImageToImageListFromFixedPath(ByVal imgLst As ImageList, ByVal imageToLoad As String) As Integer
        Dim indexImage As Integer = -1
        Try
            If imageToLoad <> "" Then
                ' Check if the image already exists in the imageList
                indexImage = Me.FindImageInImageList(imgLst, imageToLoad)
                If indexImage < 0 Then
                    ' Create a new one
                    imgLst.Images.Add(imageToLoad, Image.FromFile(imageToLoad))
                    indexImage = imgLst.Images.IndexOfKey(imageToLoad)
                End If
            End If
            Return indexImage
        Catch ex As Exception
            Return indexImage
        End Try
    End Function

    Private Function FindImageInImageList(ByVal imgLst As ImageList, ByVal imageToLoad As String) As Integer
        Dim indexImage As Integer = -1
        Try
            If imageToLoad <> "" Then
                indexImage = imgLst.Images.IndexOfKey(imageToLoad)
            End If
            Return indexImage
        Catch ex As Exception
            Return indexImage
        End Try
    End Function

#End Region


#Region "Events Handlers"

    ''' <summary>
    ''' Empties only the right list; because the flag is raised, OK then saves a home with no items.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Me.lstSelected.Items.Clear()
        Me._HomeItemsMoved = True
    End Sub

    ''' <summary>
    ''' Appends every left-hand entry, the section item included, under new GUID list keys. Each
    ''' appended entry carries the same Value object as its left-hand source rather than a copy.
    ''' </summary>
    Private Sub btnAddAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddAll.Click
        ' Move everything from lstAvailable to lstSelected
        Dim totItemsList As Integer = Me.lstAvailable.Items.Count
        If totItemsList <> 0 Then
            Dim key As String
            Dim objLA As ListBoxImageKeyValueItem
            For lstIndex As Integer = 0 To totItemsList - 1 Step 1
                key = System.Guid.NewGuid.ToString("N")
                objLA = New ListBoxImageKeyValueItem(key, lstAvailable.Items(lstIndex).Text, lstAvailable.Items(lstIndex).Value, -1)
                lstSelected.Items.Add(objLA)
            Next lstIndex
        End If
        Me._HomeItemsMoved = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the right list's HomeItemInfo values in their on-screen order, so reordering with Up
    ''' and Down decides the saved order.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim homeConfiguration As HomeInfo
        Dim itm As HomeItemInfo

        ' The configuration is only rewritten when something was added, removed, moved, renamed or
        ' given new parameters or a new icon. Otherwise the stored home is left as it is and
        ' HomeUpdated stays False.
        If Me._HomeItemsMoved = True Then

            ' #Section: Generate home.xml
            homeConfiguration = New HomeInfo
            homeConfiguration.OfficeWrapper = _OfficeWrapper
            For i As Integer = 0 To Me.lstSelected.Items.Count - 1
                itm = Me.lstSelected.Items(i).Value
                homeConfiguration.HomeItems.Add(itm)
            Next
            HomeInfo.GenerateHomeXMLInfo(homeConfiguration, _OfficeWrapper)
            Me._HomeUpdated = True
        End If

        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Moves the single selected item up one place. For example, with index 2 selected, the item is
    ''' rebuilt with the same key, text, value and image index, removed, reinserted at 1, and index
    ''' 1 is selected again.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            ' Nothing is done when the list is sorted or the top item is selected.
            If lstSelected.Sorted Then Exit Sub
            If lstSelected.SelectedItems.Count = 1 Then
                If lstSelected.SelectedIndex = 0 Then Exit Sub
                Dim item As ListBoxImageKeyValueItem = lstSelected.SelectedItem
                Dim itemToMoveUp As New ListBoxImageKeyValueItem(item.Key, item.Text, item.Value, item.ImageIndex)
                Dim selectedIndex As Integer = lstSelected.SelectedIndex
                lstSelected.RemoveItem(itemToMoveUp)
                lstSelected.InsertItem(selectedIndex - 1, itemToMoveUp)
                lstSelected.SelectedIndex = selectedIndex - 1
                Me._HomeItemsMoved = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click: with index 2 selected, the item ends up at 3. The bottom item does
    ''' not move.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If lstSelected.SelectedItems.Count = 1 Then
                If lstSelected.SelectedIndex = lstSelected.Items.Count - 1 Then Exit Sub
                Dim item As ListBoxImageKeyValueItem = lstSelected.SelectedItem
                Dim itemToMoveDown As New ListBoxImageKeyValueItem(item.Key, item.Text, item.Value, item.ImageIndex)
                Dim selectedIndex As Integer = lstSelected.SelectedIndex
                lstSelected.RemoveItem(itemToMoveDown)
                lstSelected.InsertItem(selectedIndex + 1, itemToMoveDown)
                lstSelected.SelectedIndex = selectedIndex + 1
                Me._HomeItemsMoved = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected item's attributes in the panel and clears the left selection. That
    ''' triggers lstAvailable_SelectedIndexChanged, which returns at once on index -1, so the two
    ''' handlers do not loop.
    ''' </summary>
    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstSelected.SelectedIndexChanged

        If lstSelected.SelectedIndex < 0 Then
            pnlSelItemAttr.Enabled = False
            Me.ClearSelectionAttributesPanel()
            Exit Sub
        End If

        pnlSelItemAttr.Enabled = True
        lstAvailable.SelectedIndex = -1

        Dim itemLstSel As ListBoxImageKeyValueItem = lstSelected.SelectedItem
        Dim itmInfo As HomeItemInfo = itemLstSel.Value

        Me.txtCaption.Text = itemLstSel.Text
        ' The parameter box shows the values entered so far, and the label beside it shows the
        ' parameter names the plug-in expects.
        Me.txtNavigateToParam.Text = itmInfo.NavigateToParams
        Me.lblInitialNavigateToParam.Text = itmInfo.NavigateToParamsExpect
        Me.lblImageDescription.Text = itmInfo.LinkImageName
        Me.chkIsSection.Checked = (itmInfo.LinkName = _SectionName)

    End Sub

    Private Sub btnImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Me.SelectImageFromSharedResources()
    End Sub

    ''' <summary>
    ''' Lets the user pick an icon from the shared resources and stores its resource name in
    ''' LinkImageName. On the next load, PopulateListSelected passes that name to
    ''' AddImageToImageListFromResources.
    ''' </summary>
    Private Sub SelectImageFromSharedResources()
        Dim resourcesBrowser As New ImageResourcesBrowser
        Dim result As DialogResult = resourcesBrowser.ShowDialog
        If result = DialogResult.OK Then
            Dim localImageSelected As Image = resourcesBrowser.SelectedImage
            If Not localImageSelected Is Nothing Then
                Me.lblImageDescription.Text = resourcesBrowser.SelectedImageResource
                Me.imgLstSelected.Images.Add(resourcesBrowser.SelectedImageResource, localImageSelected)
                Dim IndexImageIsParent As Object = imgLstSelected.Images.IndexOfKey(resourcesBrowser.SelectedImageResource)
                ' The list item's image index is updated only when the image list holds the key;
                ' the caption label and LinkImageName are updated in either case.
                If IndexImageIsParent >= 0 Then
                    CType(lstSelected.SelectedItem, ListBoxImageKeyValueItem).ImageIndex = IndexImageIsParent
                End If
                Dim itmInfo As HomeItemInfo = Me.lstSelected.SelectedItem.Value
                itmInfo.LinkImageName = Me.lblImageDescription.Text
                Me.lstSelected.Refresh()
                Me._HomeItemsMoved = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts the file dialog in an images folder under the application base directory; for
    ''' example, "C:\App" becomes "C:\App\images\". An empty base directory falls back to the root
    ''' of drive C.
    ''' </summary>
    Private Sub SelectImageFromFixedPath()
        Dim dlgImageFilePath As New OpenFileDialog
        dlgImageFilePath.Title = "Select Home Item Image"
        Dim imageFixedPath As String = ApplicationRuntime.BaseDirectory
        If imageFixedPath.Length > 0 Then
            If Not imageFixedPath.EndsWith("\") Then imageFixedPath &= "\"
            imageFixedPath &= "images\"
        Else
            imageFixedPath = "c:\"
        End If
        dlgImageFilePath.InitialDirectory = imageFixedPath
        dlgImageFilePath.Filter = "All files (*.*)|*.*|All files (*.*)|*.*"
        dlgImageFilePath.FilterIndex = 2
        dlgImageFilePath.RestoreDirectory = True

        If dlgImageFilePath.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Here the full file path becomes both the label text and the item's LinkImageName.
            Me.lblImageDescription.Text = dlgImageFilePath.FileName
            Dim IndexImageIsParent As Object = AddImageToImageListFromFixedPath(imgLstSelected, lblImageDescription.Text)
            If IndexImageIsParent >= 0 Then
                CType(lstSelected.SelectedItem, ListBoxImageKeyValueItem).ImageIndex = IndexImageIsParent
            End If
            Dim itmInfo As HomeItemInfo = Me.lstSelected.SelectedItem.Value
            itmInfo.LinkImageName = Me.lblImageDescription.Text
            Me.lstSelected.Refresh()
            Me._HomeItemsMoved = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the stored LinkDescription and the visible list text in step, so a renamed caption is
    ''' what OK saves.
    ''' </summary>
    Private Sub txtCaption_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCaption.LostFocus
        'Update the lstSelected.SelectedItem.Text and the LinkDescription of the same
        Dim itmInfo As HomeItemInfo = Me.lstSelected.SelectedItem.Value
        itmInfo.LinkDescription = Me.txtCaption.Text
        lstSelected.SelectedItem.Text = Me.txtCaption.Text
        Me.lstSelected.Refresh()
        Me._HomeItemsMoved = True
    End Sub

    ''' <summary>
    ''' Stores the typed parameter string directly on the selected item's HomeItemInfo.
    ''' </summary>
    Private Sub txtNavigateToParam_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNavigateToParam.LostFocus
        Dim itmInfo As HomeItemInfo = Me.lstSelected.SelectedItem.Value
        itmInfo.NavigateToParams = Me.txtNavigateToParam.Text
        Me._HomeItemsMoved = True
    End Sub

    ''' <summary>
    ''' Selecting on the left clears the right selection; that disables the attribute panel through
    ''' the right list's handler.
    ''' </summary>
    Private Sub lstAvailable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvailable.SelectedIndexChanged
        If lstAvailable.SelectedIndex < 0 Then
            Exit Sub
        End If

        Me.lstSelected.SelectedIndex = -1
    End Sub

    Private Sub ClearSelectionAttributesPanel()
        Me.txtCaption.Text = ""
        Me.chkIsSection.Checked = False
        Me.txtNavigateToParam.Text = ""
        Me.lblInitialNavigateToParam.Text = ""
        Me.lblImageDescription.Text = ""
    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' True only after OK has written a new configuration. It stays False after Cancel, and after
    ''' OK with no changes.
    ''' </summary>
    Public ReadOnly Property HomeUpdated() As Boolean
        Get
            Return Me._HomeUpdated
        End Get
    End Property

#End Region


End Class
