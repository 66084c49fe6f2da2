' Wraps a DataGridView, exposes it, and pushes the control's back color and font onto the grid's
' column headers. The constructor runs InitializeComponent before InitializeGridUI because the
' latter styles the grid and columns that the former creates.
Imports System.Drawing.Drawing2D
Public Class CurveGridViewControl
    Public Sub New()
        InitializeComponent()
        InitializeGridUI()
    End Sub

    Public ReadOnly Property DataGridView() As DataGridView
        Get
            Return GridView
        End Get
    End Property

    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.BackColor = value
            ' Header back color follows the control. ForeColor is not forwarded, so headers keep
            ' the gray text set at start-up.
            DataGridView.ColumnHeadersDefaultCellStyle.BackColor = value
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.ForeColor = value
        End Set
    End Property

    Public Overrides Property Font() As System.Drawing.Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            MyBase.Font = value
            DataGridView.Font = value
            DataGridView.ColumnHeadersDefaultCellStyle.Font = value
        End Set
    End Property

    Private Sub InitializeGridUI()
        With DataGridView
            With .ColumnHeadersDefaultCellStyle
                .ForeColor = SystemColors.GrayText
            End With
            .RowHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
            'Removes the selection color
            .DefaultCellStyle.SelectionBackColor = Color.White
            ' With selection colors set to plain white and normal text, selected cells look
            ' unselected.
            .DefaultCellStyle.SelectionForeColor = SystemColors.ControlText
        End With
        InitializeColumnsUI()
    End Sub

    Private Sub InitializeColumnsUI()
        ' Only columns present at construction get Fill; columns added later keep their own size
        ' mode.
        For Each column As DataGridViewColumn In DataGridView.Columns
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next
    End Sub
End Class
