Imports System.Globalization

Imports BrimeDor.Office.Client.Common.Utilities

Imports BrimeDor.Office.Controls.Interfaces

''' <summary>
''' Captioned drop-down field. The caption sits in pnlLabel, the list in pnlComboBox and the
''' optional value text box in pnlDropDownTextField. All three are docked left, so they line up in
''' that order. Items live both in ComboBox.Items and in _valuesList, keyed by their Key.
''' </summary>
Public Class DropDownFieldControl
    Inherits System.Windows.Forms.UserControl
    Implements IDataBoundControl, IMandatoryControl, ICaptionedControl

#Region "Constants"
    Private Const StandardHeight As Integer = 26
    ''' <summary>
    ''' Left edge of pnlDropDownTextField when FieldSize is at its default of 120. FieldSize shifts
    ''' it by the difference from 120.
    ''' </summary>
    Private Const _TxtFieldOriginalLocationX As Integer = 225
#End Region

#Region " Private Variables "
    ''' <summary>
    ''' Must start at 120, the width that _TxtFieldOriginalLocationX is measured against.
    ''' </summary>
    Private _Size As Integer = 120
    ''' <summary>
    ''' Text box content captured just before each digit keystroke. TextChanged puts it back when
    ''' the new number exceeds the maximum.
    ''' </summary>
    Private _dropDownTextFieldPreviousValue As String

    ' Used in the OnChangeList sub.  Used to stop to double firing of the event (now fired from two 
    ' locations: the OnChangeList event firing and from the DroppedDown event firing.
    Private ignoreSelectedIndexChanged As Boolean = False
    ''' <summary>
    ''' Lookup from item Key to item. AddItem and RemoveItem keep it in step with ComboBox.Items.
    ''' </summary>
    Private _valuesList As Dictionary(Of Object, DropDownFieldDataBoundValues)
    ''' <summary>
    ''' Set from Clone() of the selected combo item, and stays Nothing until the first selection or
    ''' text change. The Selected* properties read it without a check, so a selection must exist
    ''' before they are used.
    ''' </summary>
    Private _selectedItem As DropDownFieldDataBoundValues
    Private _id As String
    Private _ValueTextField As Boolean
    Private _Text As String
    Private _ReadOnly As Boolean
    Private _DropDownList As Boolean
    Private _dropDownTextFieldIsNumericOnly As Boolean
    ''' <summary>
    ''' -1 means no maximum is enforced.
    ''' </summary>
    Private _dropDownTextFieldMaxNumericValue As Integer = -1

#End Region

#Region " Public Events "
    Public Event ChangeList(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event ChangeListAfter(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event ValueTextFieldChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ValueTextFieldValidated(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region " Protected / Private Methods "
    ''' <summary>
    ''' This constructor instantiates all the objects needed for
    ''' the procedures to work
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Dispose clears this dictionary, so it is created here.
        Me._dataPropertyAndFieldList = New Dictionary(Of String, String)()
        Me._valuesList = New Dictionary(Of Object, DropDownFieldDataBoundValues)()

        ' All painting happens in WM_PAINT into an off-screen buffer, which reduces flicker while
        ' the panels resize.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                        ControlStyles.OptimizedDoubleBuffer Or _
                        ControlStyles.UserPaint, True)
    End Sub

    ''' <summary>
    ''' Event firing when the value of the selected item has changed
    ''' </summary>
    ''' <param name="sender">the object firing this event</param>
    ''' <param name="e">the arguments it passes along with it</param>
    Protected Sub OnChangeList(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox.SelectedIndexChanged

        ' Set by DropDownTextField_TextChanged while it moves the selection itself. That handler
        ' then writes the bindings on its own.
        If Me.ignoreSelectedIndexChanged = True Then
            Exit Sub
        End If

        ' No item selected (index -1) keeps the last selection, as ClearItems does; the events
        ' below are still raised, so handlers see the empty selection.
        If Me.ComboBox.SelectedItem IsNot Nothing Then
            ' Every combo item is expected to be a DropDownFieldDataBoundValues, as added by AddItem.
            Me._selectedItem = CType((Me.ComboBox.SelectedItem), DropDownFieldDataBoundValues).Clone()
            With CType(Me.ComboBox.SelectedItem, DropDownFieldDataBoundValues)
                ' The text box shows the item's first value, or its Key when the item has no values.
                If Not .Values Is Nothing AndAlso .Values.Count > 0 Then
                    Me.DropDownTextField.Text = .Values(0).ToString
                Else
                    Me.DropDownTextField.Text = .Key.ToString
                End If
            End With
        End If

        ' Each binding is written back only if one exists under that property name. The indexer
        ' returns Nothing for unbound names.
        If Not IsNothing(Me.DataBindings("SelectedKey")) Then
            Me.DataBindings("SelectedKey").WriteValue()
        End If
        If Not IsNothing(Me.DataBindings("SelectedDescription")) Then
            Me.DataBindings("SelectedDescription").WriteValue()
        End If
        If Not IsNothing(Me.DataBindings("SelectedValue")) Then
            Me.DataBindings("SelectedValue").WriteValue()
        End If

        Me.Refresh()
        Me.Focus()
        ' ChangeList is raised before ChangeListAfter, so handlers of the second see the work done
        ' by the first.
        RaiseEvent ChangeList(Me, e)
        RaiseEvent ChangeListAfter(Me, e)

        ' Almost every change of selection of the DDL results in removal of the mandatory color
        Me.ShowFieldMandatory()
        Exit Sub

    End Sub

    ''' <summary>
    ''' The formload event.
    ''' </summary>
    ''' <param name="sender">The caller element</param>
    ''' <param name="e">The eventargs</param>
    ''' <remarks></remarks>
    Private Sub ComboFieldControlLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Select the first field when it is mandatory and no field is selected
        If (Me.Mandatory = True AndAlso ComboBox.Items.Count > 0 AndAlso ComboBox.SelectedIndex = -1) Then
            ' Setting the index runs OnChangeList, so a mandatory field with items starts with the
            ' first one chosen and its bindings written.
            ComboBox.SelectedIndex = 0
        End If


        'If mandatory every time sender is changed set the control in mandatory state
        Me.ShowFieldMandatory()
    End Sub

#End Region

#Region " Public methods "
    ''' <summary>
    ''' Unique identifier for the object in the application
    ''' </summary>
    ''' <value>Unique identifier</value>
    ''' <returns>Unique identifier</returns>
    ''' <remarks></remarks>
    Public Property ID() As String
        Get
            ID = Me._id
        End Get
        Set(ByVal Value As String)
            Me._id = Value
            'Keep Id uniques otherwise controls with similar Id might be overwritten or used wrong references
            Me.Name = If(Value, "")
            ' The mandatory and error providers attach to ComboBox, so it gets the same name as
            ' the control ("" for Nothing, as .NET reads it; Mono keeps Nothing).
            Me.ComboBox.Name = If(Value, "")
            ' _caption starts as "Label", so this only applies after Caption has been set to
            ' Nothing.
            If Me._caption Is Nothing Then
                Me.Caption = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property determining whether or not a free text field is shown
    ''' </summary>
    ''' <value>True when showing a text field</value>
    ''' <returns>True when showing a text field</returns>
    ''' <remarks></remarks>
    Public Property ValueTextField() As Boolean
        Get
            ValueTextField = _ValueTextField
        End Get
        Set(ByVal Value As Boolean)
            _ValueTextField = Value
            If _ValueTextField Then
                Me.pnlDropDownTextField.Visible = True
            Else
                pnlDropDownTextField.Visible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read/write property for the size of the DropdownTextField
    ''' </summary>
    ''' <value>The Size of the DropdownTextField</value>
    ''' <returns>The Size of the DropdownTextField</returns>
    ''' <remarks></remarks>
    Public Property DropDownTextControl() As System.Drawing.Size
        Get
            DropDownTextControl = DropDownTextField.Size
        End Get
        Set(ByVal Value As System.Drawing.Size)
            DropDownTextField.Size = Value
        End Set
    End Property

    ''' <summary>
    ''' Read/write property for the size of the the control
    ''' </summary>
    ''' <value>the width in pixel </value>
    ''' <returns>the width in pixel </returns>
    ''' <remarks></remarks>
    Public Property FieldSize() As Integer
        Get
            FieldSize = _Size
        End Get
        Set(ByVal Value As Integer)
            _Size = Value
            ComboBox.Size = New Drawing.Size(_Size, StandardHeight)
            ' Keeps the text box right of the list. Example: FieldSize 160 gives X = 225 + (160 -
            ' 120) = 265.
            pnlDropDownTextField.Location = New Drawing.Point(_TxtFieldOriginalLocationX + (_Size - 120), pnlDropDownTextField.Location.Y)
        End Set
    End Property

    ''' <summary>
    ''' Number of items in the dropdown
    ''' </summary>
    ''' <value>The number of elements in the dropdown</value>
    ''' <returns>The number of elements in the dropdown</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ItemCount() As Integer
        Get
            ItemCount = ComboBox.Items.Count
        End Get
    End Property

    ''' <summary>
    ''' Enable or disable the control
    ''' </summary>
    ''' <value>true to disable, false to enable </value>
    ''' <returns>true when enabled, false when disabled</returns>
    ''' <remarks></remarks>
    Public Property [ReadOnly]() As Boolean
        Get
            [ReadOnly] = _ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            _ReadOnly = Value
            ' Both parts are disabled rather than made read-only, so neither can take focus.
            ComboBox.[Enabled] = Not _ReadOnly
            DropDownTextField.[Enabled] = Not _ReadOnly
        End Set
    End Property

    ''' <summary>
    ''' When set to True, the dropdownfield is readonly
    ''' </summary>
    ''' <value>True when readonly, false when readwrite</value>
    ''' <returns>True when readonly, false when readwrite</returns>
    ''' <remarks></remarks>
    Public Property DropDownList() As Boolean
        Get
            DropDownList = _DropDownList
        End Get
        Set(ByVal Value As Boolean)
            _DropDownList = Value
            ' With DropDownList the user cannot type free text. ComboBox.Text then always matches
            ' an item, which is what MandatoryConditionFulfilled checks.
            Me.ComboBox.DropDownStyle = If(_DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
        End Set
    End Property

    ''' <summary>
    ''' Property for the text in the DropdownTextField.
    ''' Automatically selects the item in the combobox which
    ''' corresponds to the entered text.
    ''' </summary>
    ''' <value>The text in the DropdownTextField</value>
    ''' <returns>The text in the DropdownTextField</returns>
    ''' <remarks>The text is automatically selected in the ComboBox</remarks>
    Public Property DropDownTextFieldText() As String
        Get
            DropDownTextFieldText = DropDownTextField.Text
        End Get
        Set(ByVal Value As String)
            ' Fires TextChanged. Only in numeric-only mode does that move the combo selection;
            ' otherwise the text is just stored as the selected item's first value.
            DropDownTextField.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Property for the MaxLength of the DropdownTextField
    ''' </summary>
    ''' <value>The maxlength of the DropdownTextField</value>
    ''' <returns>The maxlength of the DropdownTextField</returns>
    ''' <remarks></remarks>
    Public Property DropDownTextFieldMaxLength() As Integer
        Get
            DropDownTextFieldMaxLength = DropDownTextField.MaxLength
        End Get
        Set(ByVal Value As Integer)
            DropDownTextField.MaxLength = Value
        End Set
    End Property

    ''' <summary>
    ''' When set to True, the DropdownTextField has to be numeric
    ''' </summary>
    ''' <value>True when numeric, False when Alphanumeric</value>
    ''' <returns>True when numeric, False when Alphanumeric</returns>
    ''' <remarks></remarks>
    Public Property DropDownTextFieldIsNumericOnly() As Boolean
        Get
            DropDownTextFieldIsNumericOnly = _dropDownTextFieldIsNumericOnly
        End Get
        Set(ByVal Value As Boolean)
            ' Read by both KeyPress and TextChanged.
            _dropDownTextFieldIsNumericOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' When set to a value not equal to -1, the DropdownTextField is forced
    ''' to comply with a certain maximum value. Therefore, _dropDownTextFieldIsNumericOnly
    ''' also has to be set to True.
    ''' </summary>
    ''' <value>The maximum value the DropdownTextField must comply to</value>
    ''' <returns>The maximum value the DropdownTextField must comply to</returns>
    ''' <remarks></remarks>
    Public Property DropDownTextFieldMaxNumericValue() As Integer
        Get
            DropDownTextFieldMaxNumericValue = _dropDownTextFieldMaxNumericValue
        End Get
        Set(ByVal Value As Integer)
            ' Enforced only when DropDownTextFieldIsNumericOnly is True and the text parses as an
            ' Integer.
            _dropDownTextFieldMaxNumericValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Change the selection by index
    ''' </summary>
    ''' <value>Select item by index</value>
    ''' <returns>The index of the selected item </returns>
    ''' <remarks>Zero-Based index</remarks>
    Public Property SelectedIndex() As Integer
        Get
            SelectedIndex = ComboBox.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            ' Runs OnChangeList, which writes the bound properties.
            ComboBox.SelectedIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' The key of the selected item in the ComboBox
    ''' </summary>
    ''' <value>The key of the selected item</value>
    ''' <returns>The key of the selected item</returns>
    ''' <remarks>Keys can be objects (Integer, String, etc)</remarks>
    Public Property SelectedKey() As String
        Get
            ' In numeric-only mode this is the typed number, not the matched item's key; see
            ' TextChanged.
            [SelectedKey] = CStr(Me._selectedItem.Key)
        End Get
        Set(ByVal Value As String)
            If Not Value Is Nothing AndAlso Me._valuesList IsNot Nothing Then
                ' _valuesList is keyed by Object. A String here only matches items whose Key was
                ' added as a String: an Integer key 5 is not found by "5". An unknown key leaves
                ' the selection unchanged.
                If Me._valuesList.ContainsKey(Value) Then
                    Me.ComboBox.SelectedItem = Me._valuesList(Value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The description of the selected item in the ComboBox
    ''' </summary>
    ''' <value>The description of the selected item</value>
    ''' <returns>The description of the selected item</returns>
    ''' <remarks>The description is of data type string</remarks>
    Public Property SelectedDescription() As String
        Get
            [SelectedDescription] = Me._selectedItem.Description
        End Get
        Set(ByVal Value As String)
            Dim selectedItem As DropDownFieldDataBoundValues
            If Not Value Is Nothing AndAlso Me._valuesList IsNot Nothing Then
                ' The loop does not stop at the first match, so when descriptions repeat the last
                ' matching item ends up selected.
                For Each selectedItem In Me._valuesList.Values
                    If selectedItem.Description = Value Then
                        'Select the item in the dropdownlist
                        Me.SelectedKey = CStr(selectedItem.Key)
                    End If
                Next
            End If
            ' Stored even when no item matched. After a match, OnChangeList has already re-cloned
            ' _selectedItem, so this only reasserts the value.
            Me._selectedItem.Description = Value
        End Set
    End Property

    ''' <summary>
    ''' Read/write property containing the value of the selected item
    ''' </summary>
    ''' <value>The value for the selected item</value>
    ''' <returns>The value for the selected item</returns>
    ''' <remarks>The value is always of datatype string</remarks>
    Public Property SelectedValue() As Object
        Get
            If Me._selectedItem.Values Is Nothing OrElse Me._selectedItem.Values.Count < 2 Then
                Return Nothing
            Else
                ' Values(0) mirrors the text box, so the item's own value starts at index 1.
                Return Me._selectedItem.Values(1)
            End If
        End Get
        Set(ByVal Value As Object)
            'If the values for the selecteditem exists
            If Not Me._selectedItem.Values Is Nothing AndAlso Me._selectedItem.Values.Count >= 2 Then
                'And the requested value exists
                Me._selectedItem.Values(1) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the value of the selected item, based on index
    ''' </summary>
    ''' <param name="index">index of the value, starting at 1</param>
    ''' <value>The value for a selected item</value>
    ''' <returns>The value for a selected item</returns>
    ''' <remarks>All values except Key are stored in a collection. The index starts at 1</remarks>
    Public Property SelectedValue(ByVal index As Integer) As Object
        Get
            If Me._selectedItem.Values Is Nothing OrElse
                index < 0 OrElse
                Me._selectedItem.Values.Count <= index Then
                Return Nothing
            Else
                ' Index 0 returns the text box content.
                Return Me._selectedItem.Values(index)
            End If
        End Get
        Set(ByVal Value As Object)
            'If the values for the selecteditem exists
            If Not Me._selectedItem.Values Is Nothing AndAlso
                index >= 0 AndAlso
                Me._selectedItem.Values.Count > index Then
                'And the requested value exists
                Me._selectedItem.Values(index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Add an item to the combobox
    ''' </summary>
    ''' <param name="value">Item to be added</param>
    ''' <remarks></remarks>
    Public Sub AddItem(ByVal value As DropDownFieldDataBoundValues)
        'If the item isn't in the list already
        If Not Me._valuesList.ContainsKey(value.Key) Then
            'Add it to the dictionary, as well as the combobox
            Me._valuesList.Add(value.Key, value)
            ' A duplicate key is ignored and the first item added keeps it. List order follows
            ' call order, which the numeric lookup in TextChanged relies on.
            Me.ComboBox.Items.Add(value)
        End If
    End Sub

    ''' <summary>
    ''' Removes an item from the combobox
    ''' </summary>
    ''' <param name="key">Key of the item being removed</param>
    ''' <remarks></remarks>
    Public Sub RemoveItem(ByVal key As String)
        ' Same key rule as SelectedKey: the String must equal the stored Key object.
        If Me._valuesList.ContainsKey(key) Then
            Me.ComboBox.Items.Remove(Me._valuesList(key))
            Me._valuesList.Remove(key)
        End If
    End Sub

    ''' <summary>
    ''' Clears all the items out of the combobox
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearItems()
        ' _selectedItem is not reset, so the Selected* properties still report the last selection.
        Me._valuesList.Clear()
        Me.ComboBox.Items.Clear()
    End Sub

    ''' <summary>
    ''' Read/write property determining the width of the ComboBox part of the control.
    ''' </summary>
    ''' <value>The width of the ComboBox part of the control </value>
    ''' <returns>The width of the ComboBox part of the control</returns>
    ''' <remarks></remarks>
    Public Property DropdownWidth() As Integer
        Get
            DropdownWidth = ComboBox.Width
        End Get
        Set(ByVal Value As Integer)
            ' Sets the width of the box itself, not ComboBox.DropDownWidth.
            ComboBox.Width = Value
        End Set
    End Property

    ''' <summary>
    ''' Event handler filtering the keys typed in the DropdownTextField
    ''' when it only accepts numeric input
    ''' </summary>
    ''' <param name="sender">the DropdownTextField</param>
    ''' <param name="e">the key press arguments</param>
    ''' <remarks></remarks>
    Private Sub DropDownTextField_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DropDownTextField.KeyPress
        If _dropDownTextFieldIsNumericOnly Then
            Dim decimalSeparator, groupSeparator, keyText, negativeSign As String
            Dim numberFormat As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
            ' Separators and sign come from the current culture, so the accepted keys differ per
            ' user locale.
            decimalSeparator = numberFormat.NumberDecimalSeparator
            groupSeparator = numberFormat.NumberGroupSeparator
            negativeSign = numberFormat.NegativeSign
            keyText = e.KeyChar.ToString()

            If Char.IsDigit(e.KeyChar) Then
                ' Saved before the digit is inserted. A later restore therefore returns to the
                ' text as it was before this digit.
                _dropDownTextFieldPreviousValue = DropDownTextField.Text
            ElseIf keyText.Equals(decimalSeparator) Then
                'Separators, the negative sign and backspace are allowed
            ElseIf keyText.Equals(groupSeparator) Then
            ElseIf keyText.Equals(negativeSign) Then
            ElseIf e.KeyChar = vbBack Then
            Else
                ' Swallows the keystroke so it never reaches the text box.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Event fired when the value in the DropdownTextField is changed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DropDownTextField_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownTextField.TextChanged
        Dim enteredValue As Integer
        ' Example with a maximum of 99: text "12", typing "3" gives "123", which is above 99, so
        ' "12" is restored. The restore fires TextChanged again before this call continues.
        If _dropDownTextFieldIsNumericOnly AndAlso _dropDownTextFieldMaxNumericValue <> -1 AndAlso DropDownTextField.Text.Length > 0 AndAlso Integer.TryParse(DropDownTextField.Text, enteredValue) AndAlso enteredValue > _dropDownTextFieldMaxNumericValue Then
            DropDownTextField.Text = _dropDownTextFieldPreviousValue
        End If

        If Me._selectedItem.Values IsNot Nothing Then
            ' Keeps the selected item's first value equal to the text box.
            Me._selectedItem.Values(0) = DropDownTextField.Text
        End If

        If DropDownTextFieldIsNumericOnly Then
            Dim numericValue As Integer
            'Ignore that a selectedindexchanged event will fire off to perform to the onchanged operation.
            Me.ignoreSelectedIndexChanged = True
            ' Text that is empty or not a whole number is treated as 0.
            If Not Integer.TryParse(sender.Text, numericValue) Then
                numericValue = 0
            End If

            Dim matchFound As Boolean = False
            For Each ddfdbv As DropDownFieldDataBoundValues In Me._valuesList.Values
                ' Finds the first item whose key exceeds the number, then steps back one. This
                ' gives the largest key not above it, provided items were added in ascending
                ' numeric key order. Example: keys 0, 10, 20 and input 15 select 10; input 25
                ' finds no match and selects 20.
                If (numericValue < ddfdbv.Key) Then
                    Me.ComboBox.SelectedItem = ddfdbv
                    ' A number below the first key stays on the first item, since index 0 cannot
                    ' step back.
                    If (Me.ComboBox.SelectedIndex > 0) Then
                        Me.ComboBox.SelectedIndex -= 1
                    End If

                    matchFound = True
                    Exit For
                End If

            Next

            If Not (matchFound) Then
                ' No key is above the number, so the last item is chosen.
                Me.ComboBox.SelectedIndex = (Me.ComboBox.Items.Count - 1)
            End If

            ' OnChangeList was suppressed, so the clone is taken here. Key is then replaced by the
            ' typed text, which is what SelectedKey returns.
            Me._selectedItem = CType(Me.ComboBox.SelectedItem, DropDownFieldDataBoundValues).Clone()
            Me._selectedItem.Key = Me.DropDownTextField.Text

            ' These writes stand in for the ones the suppressed OnChangeList would have made.
            If Not IsNothing(Me.DataBindings("SelectedKey")) Then
                Me.DataBindings("SelectedKey").WriteValue()
            End If

            If Not IsNothing(Me.DataBindings("SelectedDescription")) Then
                Me.DataBindings("SelectedDescription").WriteValue()
            End If

            If Not IsNothing(Me.DataBindings("SelectedValue")) Then
                Me.DataBindings("SelectedValue").WriteValue()
            End If


            ' Cleared before the fallback below, so that selecting index 0 there goes through
            ' OnChangeList normally.
            Me.ignoreSelectedIndexChanged = False

            If Me.ComboBox.SelectedIndex = -1 Then
                Me.ComboBox.SelectedIndex = 0
            End If
        End If
        ' Takes focus back, because OnChangeList calls Me.Focus() when it runs.
        Me.DropDownTextField.Focus()
        RaiseEvent ValueTextFieldChanged(CType(sender, Object), CType(e, EventArgs))
    End Sub

    ''' <summary>
    ''' Event handler handling when the DropdownTextField is validated
    ''' </summary>
    ''' <param name="sender">the DropdownTextField</param>
    ''' <param name="e">Eventargs</param>
    ''' <remarks></remarks>
    Private Sub DropDownTextField_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownTextField.Validated
        RaiseEvent ValueTextFieldValidated(CType(sender, Object), CType(e, EventArgs))
    End Sub

    ''' <summary>
    ''' Event handler handling when the size of the control
    ''' is altered
    ''' </summary>
    ''' <param name="sender">the control</param>
    ''' <param name="e">the eventargs</param>
    ''' <remarks></remarks>
    Private Sub ResizeControl(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlDropDownTextField.Resize, pnlComboBox.Resize, pnlLabel.Resize
        ' The outer panel is the sum of the three panel widths. Example from the designer sizes:
        ' 100 + 154 + 37 = 291 wide, 28 high. The text field panel's width counts even while it is
        ' hidden.
        pnlDropDownFieldControl.Size = New System.Drawing.Size(pnlLabel.Width + pnlComboBox.Width + pnlDropDownTextField.Width, pnlComboBox.Height)
    End Sub
#End Region

#Region " IDataBoundControl "
    Private _dataPropertyAndFieldList As Dictionary(Of String, String)
    ''' <summary>
    ''' A list of properties and linked fields to databind
    ''' </summary>
    ''' <value>Dictionary of string key and string value</value>
    ''' <returns>Dictionary of string key and string value</returns>
    ''' <remarks></remarks>
    Public Property DataPropertyAndFieldList() As Dictionary(Of String, String) Implements IDataBoundControl.DataPropertyAndFieldList
        Get
            DataPropertyAndFieldList = Me._dataPropertyAndFieldList
        End Get
        Set(ByVal Value As Dictionary(Of String, String))
            Me._dataPropertyAndFieldList = Value
        End Set
    End Property
#End Region

#Region "IMandatoryControl Implementation"
    Private _mandatory As Boolean
    ''' <summary>
    ''' Gets/sets a value indicating whether or not the field
    ''' is mandatory for input.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Mandatory() As Boolean Implements IMandatoryControl.Mandatory
        Get
            Return Me._mandatory
        End Get
        Set(ByVal value As Boolean)
            Me._mandatory = value

            'Check mandatory condition
            Me.ShowFieldMandatory()
        End Set
    End Property

    Private _originalMandatoryState As Boolean
    ''' <summary>
    ''' Gets/sets the original mandatory state of the control
    ''' </summary>
    Public Property OriginalMandatoryState() As Boolean Implements IMandatoryControl.OriginalMandatoryState
        Get
            Return _originalMandatoryState
        End Get
        Set(ByVal value As Boolean)
            _originalMandatoryState = value
        End Set
    End Property

    ''' <summary>
    ''' Changes Mandatory to the default value (state when control was loaded)
    ''' </summary>
    Public Sub ResetMandatoryState() Implements IMandatoryControl.ResetMandatoryState
        Me.Mandatory = Me.OriginalMandatoryState
    End Sub

    Private _mandatoryMessage As String
    Public Property MandatoryMessage() As String Implements IMandatoryControl.MandatoryMessage
        Get
            Return Me._mandatoryMessage
        End Get
        Set(ByVal value As String)
            Me._mandatoryMessage = value
        End Set
    End Property

    Private _mandatoryProvider As MandatoryProvider
    Public Property MandatoryProvider() As ErrorProvider Implements IMandatoryControl.MandatoryProvider
        Get
            Return Me._mandatoryProvider
        End Get
        Set(ByVal value As ErrorProvider)
            ' The value must be a MandatoryProvider or Nothing; any other ErrorProvider throws
            ' InvalidCastException.
            Me._mandatoryProvider = CType(value, MandatoryProvider)
        End Set
    End Property

    Private _alternateMandatoryProvider As MandatoryProvider
    Public Property AlternateMandatoryProvider() As ErrorProvider Implements IMandatoryControl.AlternateMandatoryProvider
        Get
            Return Me._alternateMandatoryProvider
        End Get
        Set(ByVal value As ErrorProvider)
            Me._alternateMandatoryProvider = CType(value, MandatoryProvider)
        End Set
    End Property

    Sub Testing()
        ShowFieldMandatory()
    End Sub

    ''' <summary>
    ''' Private, but reachable through IMandatoryControl. A passed errorProvider takes precedence
    ''' over both stored providers.
    ''' </summary>
    Private Sub ShowFieldMandatory(Optional ByRef errorProvider As ErrorProvider = Nothing, Optional ByVal errorMessage As String = "") Implements IMandatoryControl.ShowFieldMandatory
        If Not Me.MandatoryConditionFulfilled() Then
            If errorProvider IsNot Nothing Then
                errorProvider.SetError(Me.ComboBox, errorMessage)
            ElseIf Me._mandatoryProvider IsNot Nothing Then
                ' The alternate icon is cleared before the main one is shown, so only one marker
                ' appears.
                If Me._alwaysShowMandatoryIcon AndAlso Me._useAlternateMandatoryProvider AndAlso Me._alternateMandatoryProvider IsNot Nothing Then
                    Me._alternateMandatoryProvider.SetMandatory(Me.ComboBox, String.Empty)
                End If
                Me._mandatoryProvider.SetMandatory(Me.ComboBox, Me._mandatoryMessage)
            End If
        Else
            If errorProvider IsNot Nothing Then
                errorProvider.SetError(Me.ComboBox, String.Empty)
            ElseIf Me._mandatoryProvider IsNot Nothing Then
                Me._mandatoryProvider.SetMandatory(Me.ComboBox, String.Empty)
                ' Once the condition is met, the main marker is cleared and the alternate one is
                ' shown with the message. With AlwaysShowMandatoryIcon a marker therefore stays
                ' visible in both states.
                If Me._alwaysShowMandatoryIcon AndAlso Me._useAlternateMandatoryProvider AndAlso Me._alternateMandatoryProvider IsNot Nothing Then
                    Me._alternateMandatoryProvider.SetMandatory(Me.ComboBox, Me._mandatoryMessage)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Check for mandatory condition
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MandatoryConditionFulfilled() As Boolean Implements IMandatoryControl.MandatoryConditionFulfilled
        Dim Condition As String = ComboBox.Text
        ' Only ComboBox.Text is checked. In DropDown style, typed text that matches no item still
        ' counts as filled. A non-mandatory field always passes.
        MandatoryConditionFulfilled = ((Not Mandatory) OrElse (Not String.IsNullOrEmpty(Condition)))
    End Function

    Private _alwaysShowMandatoryIcon As Boolean
    ''' <summary>
    ''' Specifies whether or not the mandatory error provider icon should always be shown on a mandatory field
    ''' </summary>
    Public Property AlwaysShowMandatoryIcon() As Boolean Implements IMandatoryControl.AlwaysShowMandatoryIcon
        Get
            Return Me._alwaysShowMandatoryIcon
        End Get
        Set(ByVal value As Boolean)
            Me._alwaysShowMandatoryIcon = value
        End Set
    End Property

    Private _useAlternateMandatoryProvider As Boolean
    ''' <summary>
    ''' Specifies whether or not an alternative mandatory error provider should be used
    ''' </summary>
    Public Property UseAlternateMandatoryProvider() As Boolean Implements IMandatoryControl.UseAlternateMandatoryProvider
        Get
            Return Me._useAlternateMandatoryProvider
        End Get
        Set(ByVal value As Boolean)
            Me._useAlternateMandatoryProvider = value
        End Set
    End Property
#End Region

#Region "ICaptionedControl"

    ''' <summary>
    ''' Matches the designer's Label.Text and the DefaultValue attribute below.
    ''' </summary>
    Private _caption As String = "Label"
    ''' <summary>
    ''' Gets/sets the caption for the control
    ''' </summary>
    <System.ComponentModel.DefaultValue("Label")> _
    <System.ComponentModel.Description("The caption associated with the control")> _
    <System.ComponentModel.Category("Appearance")> _
    Public Property Caption() As String Implements ICaptionedControl.Caption
        Get
            Return Me._caption
        End Get
        Set(ByVal value As String)
            Me._caption = value
            Me.Label.Text = Me._caption
        End Set
    End Property

    Private _showCaption As Boolean = True
    ''' <summary>
    ''' Get/Set the Control caption visibility 
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Show or hide the caption")> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.DefaultValue("True")> _
    Public Property ShowCaption() As Boolean Implements ICaptionedControl.ShowCaption
        Get
            Return Me._showCaption
        End Get
        Set(ByVal value As Boolean)
            Me._showCaption = value
            ' Only the Label is hidden. pnlLabel keeps its 100-pixel minimum width, so the list
            ' does not shift left.
            Me.Label.Visible = Me._showCaption
        End Set
    End Property

    ''' <summary>
    ''' The font used to display caption
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue("Microsoft Sans Serif, 8.25pt")> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The font used to display caption")> _
    Public Property CaptionFont() As Font Implements ICaptionedControl.CaptionFont
        Get
            Return Me.Label.Font
        End Get
        Set(ByVal Value As Font)
            Me.Label.Font = Value
        End Set
    End Property

    ''' <summary>
    ''' The foreground color, which is used to display caption
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The foreground color, which is used to display caption")> _
    <System.ComponentModel.DefaultValue(GetType(SystemColors), "ControlText")> _
    Public Property CaptionForeColor() As Color Implements ICaptionedControl.CaptionForeColor
        Get
            Return Me.Label.ForeColor
        End Get
        Set(ByVal Value As Color)
            Me.Label.ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Determines the position of the caption in the label
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Determines the position of the caption in the label")> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.DefaultValue(GetType(ContentAlignment), "MiddleLeft")> _
    Public Property CaptionAlign() As ContentAlignment Implements ICaptionedControl.CaptionAlign
        Get
            Return Me.Label.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Me.Label.TextAlign = Value
        End Set
    End Property

#End Region

End Class
