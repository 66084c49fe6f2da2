' Hosts a rights dropdown and a set of dependent fields, showing only the fields that fit the
' selected rights key and raising events so the parent form can react. A change to the rights
' dropdown hides every dependent field, then shows the ones for the new key. For a role, the role
' text decides whether the role level dropdown shows, and the role level in turn decides whether
' the reference point dropdown shows. Visibility handlers re-run these change handlers when a
' field appears with a value already set, then restack the children. The cost-center field and the
' cost-center group dropdown push their values into a bound text field, and the appearance
' properties copy their values onto every child.
Partial Public Class RightsControl
    ''' <summary>
    ''' Text field that takes the cost-center text or the selected cost-center group key; both
    ''' handlers write to it.
    ''' </summary>
    Private _boundControl As TextFieldControl
    ''' <summary>
    ''' Only the Width of this size is copied to the dropdown children; the Height is stored but not
    ''' used here.
    ''' </summary>
    Private _dropdownControlSize As Size
    ''' <summary>
    ''' As with the dropdown size, only the Width reaches the browse-field children.
    ''' </summary>
    Private _browseFieldControlSize As Size
    Private _controlCaptionAlign As System.Drawing.ContentAlignment
    Private _controlCaptionForeColor As System.Drawing.Color

    '' <summary>
    ''   The Rights DropDown control.
    '' <summary>
    Public ReadOnly Property RightsControl() As DropDownFieldControl
        Get
            Return Me.dropDownRights
        End Get
    End Property

    '' <summary>
    ''   The Owner BrowserField control.
    '' <summary>
    Public ReadOnly Property OwnerControl() As BrowserFieldControl
        Get
            Return Me.browseFieldOwner
        End Get
    End Property


    '' <summary>
    ''   The Role BrowserField control.
    '' <summary>
    Public ReadOnly Property RoleControl() As BrowserFieldControl
        Get
            Return Me.browseFieldRole
        End Get
    End Property

    '' <summary>
    ''   The RoleLevel DropDown control.
    '' <summary>
    Public ReadOnly Property RoleLevelControl() As DropDownFieldControl
        Get
            Return Me.dropDownRoleLevel
        End Get
    End Property

    '' <summary>
    ''   The ReferencePoint DropDown control.
    '' <summary>
    Public ReadOnly Property ReferencePointControl() As DropDownFieldControl
        Get
            Return Me.dropDownReferencePoint
        End Get
    End Property

    '' <summary>
    ''   The CostCenter BrowserField control.
    '' <summary>
    Public ReadOnly Property CostCenterControl() As BrowserFieldControl
        Get
            Return Me.browseFieldCostCenter
        End Get
    End Property

    '' <summary>
    ''   The CostCenterGroup DropDown control.
    '' <summary>
    Public ReadOnly Property CostCenterGroupControl() As DropDownFieldControl
        Get
            Return Me.dropDownCostCenterGroup
        End Get
    End Property

    ''' <summary>
    ''' Each setter in this group stores the value and then pushes it at once to the child controls,
    ''' so setting the property again re-applies it.
    ''' </summary>
    Public Property DropDownControlSize() As Size
        Get
            Return _dropdownControlSize
        End Get

        Set(ByVal Value As Size)
            _dropdownControlSize = Value
            RefreshDropDownControlsSize()
        End Set
    End Property

    Public Property BrowseFieldControlSize() As Size
        Get
            Return _browseFieldControlSize
        End Get

        Set(ByVal Value As Size)
            _browseFieldControlSize = Value
            RefreshBrowseFieldControlsSize()
        End Set
    End Property

    Public Property ControlCaptionAlign() As ContentAlignment
        Get
            Return _controlCaptionAlign
        End Get

        Set(ByVal value As ContentAlignment)
            _controlCaptionAlign = value
            RefreshControlsCaptionAlign()
        End Set
    End Property

    Public Property ControlCaptionForeColor() As Color
        Get
            Return _controlCaptionForeColor
        End Get

        Set(ByVal value As Color)
            _controlCaptionForeColor = value
            RefreshControlsCaptionForeColor()
        End Set
    End Property

    '' <summary>
    ''   Raised when the Rights selection change.
    '' <summary>
    Public Event RightsChanged(ByVal rights As String)

    '' <summary>
    ''   Handles the VisibleChanged event of the dropDownRights control.
    '' <summary>
    Private Sub dropDownRights_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dropDownRights.VisibleChanged
        ' Re-running the rights change logic when the dropdown appears with a key restores the
        ' dependent fields for that key, and it also raises RightsChanged.
        If dropDownRights.Visible AndAlso Not String.IsNullOrEmpty(dropDownRights.SelectedKey) Then
            dropDownRights_ChangeList(sender, New System.EventArgs())
        End If

        ' The sender is ignored; every visibility handler ends by restacking all the children.
        ResizeControl(sender)
    End Sub

    ''<summary>
    ''    Updates the controls visibility according to the selected rights.
    ''<summary>
    Public Sub UpdateControlsVisibility()

        ' Hiding every dependent field first means only the fields for the current key stay
        ' visible afterwards.
        browseFieldOwner.Visible = False
        browseFieldRole.Visible = False
        dropDownRoleLevel.Visible = False
        dropDownReferencePoint.Visible = False
        browseFieldCostCenter.Visible = False
        dropDownCostCenterGroup.Visible = False

        ' Keys are compared as strings, so a key that matches no case, such as "7", leaves every
        ' dependent field hidden.
        Select Case dropDownRights.SelectedKey
            Case "0"
                ' The owner field appears only when key "0" also has a non-empty description.
                If Not String.IsNullOrEmpty(dropDownRights.SelectedDescription) Then
                    browseFieldOwner.Visible = True
                End If

            Case "1"
            Case "2"
            Case "3"
                browseFieldRole.Visible = True
                ' The role handler is called directly so the role level dropdown matches the
                ' current role text, even when showing the role field raises no change event.
                browseFieldRole_BrowseField_OnChangeAfter(browseFieldRole, New System.EventArgs())

            Case "4"
                browseFieldCostCenter.Visible = True

            Case "5"

            Case "6"
                dropDownCostCenterGroup.Visible = True
                ' An empty group list keeps index -1; a list with items but no selection is set to
                ' its first item.
                If dropDownCostCenterGroup.Visible AndAlso dropDownCostCenterGroup.ItemCount > 0 AndAlso dropDownCostCenterGroup.SelectedIndex < 0 Then
                    dropDownCostCenterGroup.SelectedIndex = 0
                End If
        End Select
    End Sub

    '' <summary>
    ''   Handles the ChangeList event of the dropDownRights control.
    '' <summary>
    Private Sub dropDownRights_ChangeList(ByVal Sender As Object, ByVal e As EventArgs) Handles dropDownRights.ChangeList

        ' Repeats the visibility logic of UpdateControlsVisibility but also raises RightsChanged,
        ' so the two copies must be edited together.
        browseFieldOwner.Visible = False
        browseFieldRole.Visible = False
        dropDownRoleLevel.Visible = False
        dropDownReferencePoint.Visible = False
        browseFieldCostCenter.Visible = False
        dropDownCostCenterGroup.Visible = False

        Select Case dropDownRights.SelectedKey
            Case "0"
                If Not String.IsNullOrEmpty(dropDownRights.SelectedDescription) Then
                    browseFieldOwner.Visible = True
                End If

            Case "1"
            Case "2"
            Case "3"
                browseFieldRole.Visible = True
                browseFieldRole_BrowseField_OnChangeAfter(browseFieldRole, New System.EventArgs())

            Case "4"
                browseFieldCostCenter.Visible = True

            Case "5"

            Case "6"
                dropDownCostCenterGroup.Visible = True
                If dropDownCostCenterGroup.Visible AndAlso dropDownCostCenterGroup.ItemCount > 0 AndAlso dropDownCostCenterGroup.SelectedIndex < 0 Then
                    dropDownCostCenterGroup.SelectedIndex = 0
                End If
        End Select

        ' Raised only after visibility has settled, with the selected key, for example "4" when
        ' the cost-center field is shown.
        RaiseEvent RightsChanged(dropDownRights.SelectedKey)
    End Sub

    '' <summary>
    ''   Handles the VisibleChanged event of the Owner control.
    '' <summary>
    Private Sub browseFieldOwner_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles browseFieldOwner.VisibleChanged
        ResizeControl(sender)
    End Sub

    '' <summary>
    ''    Handles the VisibleChanged event of the Role control.
    '' <summary>
    Private Sub browseFieldRole_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles browseFieldRole.VisibleChanged
        ' A role that is already filled in when the field appears brings back its level and
        ' reference point fields.
        If browseFieldRole.Visible AndAlso Not String.IsNullOrEmpty(browseFieldRole.Text) Then
            browseFieldRole_BrowseField_OnChangeAfter(sender, New System.EventArgs())
        End If

        ResizeControl(sender)
    End Sub

    '' <summary>
    ''    Handles the BrowserField_OnChangeAfter event of the Role control.
    '' <summary>
    Private Sub browseFieldRole_BrowseField_OnChangeAfter(ByVal sender As Object, ByVal e As EventArgs) Handles browseFieldRole.BrowserField_OnChangeAfter
        ' dropDownRoleLevel should be visible when role is selected (i.e. it is not empty)
        dropDownRoleLevel.Visible = Not String.IsNullOrEmpty(browseFieldRole.Text)

        ' Level keys below 1 are raised to 1. For example, key 0 becomes 1, and the change handler
        ' then hides the reference point. A level of 3 is kept, and the same handler shows the
        ' reference point.
        If dropDownRoleLevel.Visible Then
            If dropDownRoleLevel.SelectedKey < 1 Then
                dropDownRoleLevel.SelectedKey = 1
                dropDownRoleLevel_ChangeList(dropDownRoleLevel, New System.EventArgs())
            Else
                dropDownRoleLevel_ChangeList(dropDownRoleLevel, New System.EventArgs())
            End If
        End If
    End Sub

    '' <summary>
    ''   Handles the VisibleChanged event of the dropDownRoleLevel control.
    '' <summary>
    Private Sub dropDownRoleLevel_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dropDownRoleLevel.VisibleChanged
        ' Only levels above 1 need the change handler here, because at level 1 the reference point
        ' stays hidden.
        If dropDownRoleLevel.Visible AndAlso dropDownRoleLevel.SelectedKey > 1 Then
            dropDownRoleLevel_ChangeList(sender, New System.EventArgs())
        End If

        ResizeControl(sender)
    End Sub

    '' <summary>
    ''   Raised when the role level selection change.
    '' <summary>
    Public Event RoleLevelChanged()

    '' <summary>
    ''   Handles the ChangeList event of the dropDownRoleLevel control.
    '' <summary>
    Private Sub dropDownRoleLevel_ChangeList(ByVal Sender As Object, ByVal e As EventArgs) Handles dropDownRoleLevel.ChangeList

        ' Gives the reference point a first-item selection before it can be shown, so it never
        ' appears with nothing selected.
        If dropDownReferencePoint.SelectedIndex = -1 Then
            dropDownReferencePoint.SelectedIndex = 0
        End If
        ' dropDownReferencePoint should be visible when role level is above the first level.
        dropDownReferencePoint.Visible = dropDownRoleLevel.SelectedKey > 1

        ' Raised on every pass through this handler, including the direct calls from the role
        ' handler, not only when the user picks a level.
        RaiseEvent RoleLevelChanged()
    End Sub

    ''<summary>
    '' Handles the VisibleChanged event of the dropDownReferencePoint control.
    ''<summary>
    Private Sub dropDownReferencePoint_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dropDownReferencePoint.VisibleChanged
        ' When a description is present, ReferencePointChanged is raised twice: once by the value
        ' handler and once by the line below.
        If dropDownReferencePoint.Visible AndAlso Not String.IsNullOrEmpty(dropDownReferencePoint.SelectedDescription) Then
            dropDownReferencePoint_ValueTextFieldChanged(sender, New System.EventArgs())
        End If
        ResizeControl(sender)

        ' Raised on every visibility change, hiding included, with the text of the control that
        ' sent the event.
        RaiseEvent ReferencePointChanged(sender.Text)
    End Sub

    '' <summary>
    ''   Raised when the reference point selection change.
    '' <summary>
    Public Event ReferencePointChanged(ByVal referencePoint As String)

    '' <summary>
    ''   Handles the ValueTextFieldChanged event of the dropDownReferencePoint control.
    '' <summary>
    Private Sub dropDownReferencePoint_ValueTextFieldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dropDownReferencePoint.ValueTextFieldChanged
        ' Passes the sender's text, so the value comes from whichever control raised the event.
        RaiseEvent ReferencePointChanged(sender.Text)
    End Sub

    '' <summary>
    ''   Handles the VisibleChanged event of the CostCenter control.
    '' <summary>
    Private Sub browseFieldCostCenter_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles browseFieldCostCenter.VisibleChanged
        ' A cost center already filled in is copied to the bound field again when the field
        ' appears.
        If browseFieldCostCenter.Visible AndAlso Not String.IsNullOrEmpty(browseFieldCostCenter.Text) Then
            browseFieldCostCenter_BrowserField_OnChangeAfter(sender, New System.EventArgs())
        End If

        ResizeControl(sender)
    End Sub

    '' <summary>
    ''    Handles the BrowserField_OnChangeAfter event of the CostCenter control.
    '' <summary>
    Private Sub browseFieldCostCenter_BrowserField_OnChangeAfter(ByVal sender As Object, ByVal e As EventArgs) Handles browseFieldCostCenter.BrowserField_OnChangeAfter
        ' Copies the displayed cost-center text as it is.
        _boundControl.Text = browseFieldCostCenter.Text
    End Sub

    '' <summary>
    ''   Handles the VisibleChanged event of the dropDownCostCenterGroup control.
    '' <summary>
    Private Sub dropDownCostCenterGroup_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dropDownCostCenterGroup.VisibleChanged
        ' Re-copies the group key to the bound field when the dropdown appears with a key
        ' selected.
        If dropDownCostCenterGroup.Visible AndAlso Not String.IsNullOrEmpty(dropDownCostCenterGroup.SelectedKey) Then
            dropDownCostCenterGroup_ValueTextFieldChanged(sender, New System.EventArgs())
        End If

        ResizeControl(sender)
    End Sub

    '' <summary>
    ''   Handles the ValueTextFieldChanged event of the dropDownCostCenterGroup control.
    '' <summary>
    Private Sub dropDownCostCenterGroup_ValueTextFieldChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dropDownCostCenterGroup.ValueTextFieldChanged
        ' The bound field gets the selected key rather than the shown description.
        _boundControl.Text = dropDownCostCenterGroup.SelectedKey
    End Sub

    ''' <summary>
    ''' Only lays out the children; the sender makes no difference to the result.
    ''' </summary>
    Private Sub ResizeControl(ByVal sender As Object)
        LayoutControls()
    End Sub

    Private Sub LayoutControls()
        ' BringToFront calls run in this order, so each control stacks above the earlier ones, and
        ' the cost-center group dropdown ends up topmost.
        dropDownRights.BringToFront()

        browseFieldOwner.BringToFront()
        browseFieldRole.BringToFront()
        dropDownRoleLevel.BringToFront()
        dropDownReferencePoint.BringToFront()
        browseFieldCostCenter.BringToFront()
        dropDownCostCenterGroup.BringToFront()
    End Sub

    ''' <summary>
    ''' Only the four dropdown children get the width; the browse fields are sized separately.
    ''' </summary>
    Private Sub RefreshDropDownControlsSize()
        dropDownRights.DropdownWidth = _dropdownControlSize.Width
        dropDownRoleLevel.DropdownWidth = _dropdownControlSize.Width
        dropDownReferencePoint.DropdownWidth = _dropdownControlSize.Width
        dropDownCostCenterGroup.DropdownWidth = _dropdownControlSize.Width
    End Sub

    ''' <summary>
    ''' Sets only the text box width of the three browse fields.
    ''' </summary>
    Private Sub RefreshBrowseFieldControlsSize()
        browseFieldOwner.TextBoxWidth = _browseFieldControlSize.Width
        browseFieldRole.TextBoxWidth = _browseFieldControlSize.Width
        browseFieldCostCenter.TextBoxWidth = _browseFieldControlSize.Width
    End Sub

    ''' <summary>
    ''' Applies the same caption alignment to all seven children, dropdowns first and then browse
    ''' fields.
    ''' </summary>
    Private Sub RefreshControlsCaptionAlign()
        dropDownRights.CaptionAlign = _controlCaptionAlign
        dropDownRoleLevel.CaptionAlign = _controlCaptionAlign
        dropDownReferencePoint.CaptionAlign = _controlCaptionAlign
        dropDownCostCenterGroup.CaptionAlign = _controlCaptionAlign

        browseFieldOwner.CaptionAlign = _controlCaptionAlign
        browseFieldRole.CaptionAlign = _controlCaptionAlign
        browseFieldCostCenter.CaptionAlign = _controlCaptionAlign
    End Sub

    ''' <summary>
    ''' Applies the caption color to the same seven children in the same order as the alignment
    ''' refresh.
    ''' </summary>
    Private Sub RefreshControlsCaptionForeColor()
        dropDownRights.CaptionForeColor = _controlCaptionForeColor
        dropDownRoleLevel.CaptionForeColor = _controlCaptionForeColor
        dropDownReferencePoint.CaptionForeColor = _controlCaptionForeColor
        dropDownCostCenterGroup.CaptionForeColor = _controlCaptionForeColor

        browseFieldOwner.CaptionForeColor = _controlCaptionForeColor
        browseFieldRole.CaptionForeColor = _controlCaptionForeColor
        browseFieldCostCenter.CaptionForeColor = _controlCaptionForeColor
    End Sub
End Class
