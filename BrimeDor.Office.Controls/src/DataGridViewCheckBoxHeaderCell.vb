' Draws a check box centred in a DataGridView column header and toggles it when a click lands
' inside the box. Paint records the cell's location and the box's position and size, and
' OnMouseClick hit-tests against those values, so clicks are checked against the last painted
' layout. A click flips the state, raises OnCheckBoxClicked with the new value and repaints the
' cell; setting Checked repaints without raising the event.
Imports System.Windows.Forms.VisualStyles.CheckBoxState
Imports System.Windows.Forms.CheckBoxRenderer

''' <summary>
''' Carries a single checked state, fixed when the object is constructed.
''' </summary>
Public Class DataGridViewCheckBoxHeaderCellEventArgs
    Inherits EventArgs

    Private _bChecked As Boolean

    Sub New(ByVal bChecked As Boolean)
        _bChecked = bChecked
    End Sub

    Public ReadOnly Property Checked() As Boolean
        Get
            Checked = _bChecked
        End Get
    End Property

End Class

Public Class DatagridViewCheckBoxHeaderCell : Inherits DataGridViewColumnHeaderCell

    Private checkBoxLocation As Point
    Private checkBoxSize As Size
    Private _checked As Boolean = False
    Private _cellLocation As New Point
    Private _cbState As VisualStyles.CheckBoxState = UncheckedNormal

    Public Event OnCheckBoxClicked As CheckBoxClickedHandler

    Protected Overloads Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal dataGridViewElementState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)

        'Call the base class method to paint the default cell appearance.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, dataGridViewElementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

        'Retrieve the upperleft coordinates of the cell and the checkbox size.
        Dim iCellLoc As New Point
        ' Glyph size for the unchecked style; it is used for both states and for the click hit
        ' test.
        Dim checkBoxSize As Size = GetGlyphSize(graphics, UncheckedNormal)

        'Calculate the top/left location of the checkbox.
        iCellLoc.X = cellBounds.Location.X + (cellBounds.Width / 2) - (checkBoxSize.Width / 2)
        iCellLoc.Y = cellBounds.Location.Y + (cellBounds.Height / 2) - (checkBoxSize.Height / 2)

        ' Kept so OnMouseClick can turn cell-relative click positions into the same coordinates as
        ' checkBoxLocation.
        _cellLocation = cellBounds.Location
        Me.checkBoxLocation = iCellLoc
        Me.checkBoxSize = checkBoxSize

        'Set the CheckBox selection
        If _checked Then
            Me._cbState = CheckedNormal
        Else
            Me._cbState = UncheckedNormal
        End If

        'Draw the CheckBox onto the cell
        DrawCheckBox(graphics, Me.checkBoxLocation, Me._cbState)
    End Sub

    Protected Overloads Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        'Translate the mouse click location

        Dim p As New Point(e.X + _cellLocation.X, e.Y + _cellLocation.Y)

        'See if mouse clicked on checkbox
        If p.X >= Me.checkBoxLocation.X AndAlso p.X <= Me.checkBoxLocation.X + Me.checkBoxSize.Width AndAlso p.Y >= Me.checkBoxLocation.Y AndAlso p.Y <= Me.checkBoxLocation.Y + Me.checkBoxSize.Height Then
            _checked = Not _checked
            RaiseEvent OnCheckBoxClicked(_checked)
            ' Repaints so that Paint draws the glyph for the new state.
            Me.DataGridView.InvalidateCell(Me)
        End If

        MyBase.OnMouseClick(e)
    End Sub

    Public Property Checked() As Boolean
        Get
            Return _checked
        End Get

        Set(ByVal bChecked As Boolean)
            ' Setting the value does not raise OnCheckBoxClicked. The cell must already belong to
            ' a grid, since DataGridView is used to repaint it.
            _checked = bChecked
            Me.DataGridView.InvalidateCell(Me)
        End Set
    End Property

End Class
