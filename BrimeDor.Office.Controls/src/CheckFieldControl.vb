' A check box whose caption is shown either in the check box's own text or in a separate label to
' its left. It also carries a name map for data binding. The Caption and UseLeftLabel setters
' apply the same placement rule, so whichever is set last puts the caption in the right place. The
' caption styling properties forward only to the label.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Public Class CheckFieldControl
    Implements BrimeDor.Office.Controls.Interfaces.IDataBoundControl
    Implements BrimeDor.Office.Controls.Interfaces.ICaptionedControl

    Private _ID As String
    Public Property ID() As String
        Get
            Return _ID
        End Get
        Set(ByVal value As String)
            ' Setting ID also renames the control, so Name follows ID.
            _ID = value
            Name = value
        End Set
    End Property

    Property Checked() As Boolean
        Get
            Return CheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBox.Checked = value
        End Set
    End Property

    Private _UseLeftLabel As Boolean
    Property UseLeftLabel() As Boolean
        Get
            Return _UseLeftLabel
        End Get
        Set(ByVal Value As Boolean)
            _UseLeftLabel = Value
            ' The caption goes to one place and the other text is cleared, so it never shows
            ' twice.
            If _UseLeftLabel Then
                Label.Text = _caption
                CheckBox.Text = String.Empty
            Else
                CheckBox.Text = _caption
                Label.Text = String.Empty
            End If
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' The map starts empty rather than Nothing. The public setter can still replace it with
        ' any dictionary.
        _dataPropertyAndFieldList = New Dictionary(Of String, String)
    End Sub


    Public Event CheckBoxStateChanged(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub CheckBox_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox.CheckStateChanged
        ' Passes on the inner check box as sender, not this control.
        RaiseEvent CheckBoxStateChanged(sender, e)
    End Sub

#Region "IDatabindControl"

    Private _dataPropertyAndFieldList As Dictionary(Of String, String)

    Public Property DataPropertyAndFieldList() As Dictionary(Of String, String) Implements Interfaces.IDataBoundControl.DataPropertyAndFieldList
        Get
            Return _dataPropertyAndFieldList
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _dataPropertyAndFieldList = value
        End Set
    End Property

#End Region

#Region " ICaptioned "

    ''' <summary>
    ''' The field starts as "Label", but the label and check box texts change only once Caption or
    ''' UseLeftLabel is set.
    ''' </summary>
    Private _caption As String = "Label"

    <System.ComponentModel.DefaultValue("Label")> _
    <System.ComponentModel.Category("Appearance")> _
    <System.ComponentModel.Description("The caption associated with the control")> _
    Public Property Caption() As String Implements BrimeDor.Office.Controls.Interfaces.ICaptionedControl.Caption

        Get
            Return _caption
        End Get

        Set(ByVal value As String)
            _caption = value
            ' Same placement rule as UseLeftLabel, so changing the caption keeps its current side.
            If _UseLeftLabel Then
                Label.Text = _caption
                CheckBox.Text = String.Empty
            Else
                CheckBox.Text = _caption
                Label.Text = String.Empty
            End If
        End Set

    End Property

    Private _showCaption As Boolean = True

    <DefaultValue("True"), _
    Description("Show or hide the caption"), _
    Category("Appearance")> _
    Public Property ShowCaption() As Boolean Implements BrimeDor.Office.Controls.Interfaces.ICaptionedControl.ShowCaption

        Get
            Return _showCaption
        End Get

        Set(ByVal value As Boolean)
            _showCaption = value
            ' Only the label's visibility changes. When the caption sits in the check box, hiding
            ' the label leaves the caption visible.
            Label.Visible = _showCaption
        End Set

    End Property

    <DefaultValue("Microsoft Sans Serif, 8.25pt"), _
    Category("Appearance"), _
    Description("The font used to display caption")> _
    Public Property CaptionFont() As System.Drawing.Font Implements BrimeDor.Office.Controls.Interfaces.ICaptionedControl.CaptionFont
        Get
            ' Font, fore color and alignment all act on the label only, so they do not style a
            ' caption shown in the check box's text.
            Return Label.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            Label.Font = Value
        End Set
    End Property

    <DefaultValue(GetType(System.Drawing.SystemColors), "ControlText"), _
    Category("Appearance"), _
    Description("The foreground color, which is used to display caption")> _
    Public Property CaptionForeColor() As Color Implements BrimeDor.Office.Controls.Interfaces.ICaptionedControl.CaptionForeColor
        Get
            Return Label.ForeColor
        End Get
        Set(ByVal Value As Drawing.Color)
            Label.ForeColor = Value
        End Set
    End Property

    <DefaultValue(GetType(System.Drawing.ContentAlignment), "MiddleLeft"), _
    Category("Appearance"), _
    Description("Determines the position of the caption in the label")> _
    Public Property CaptionAlign() As System.Drawing.ContentAlignment Implements BrimeDor.Office.Controls.Interfaces.ICaptionedControl.CaptionAlign
        Get
            Return Label.TextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            Label.TextAlign = Value
        End Set
    End Property

#End Region

End Class
