' ItemLayoutPanel places its visible children in one column and, with AutoSize on, sizes its own
' height to fit them. CurvePanel draws a rounded outline with an optional vertical gradient fill.
' ItemLayoutPanel does all placement in OnLayout, which its spacing and margin setters and EndInit
' start through PerformLayout. Between BeginInit and EndInit, OnLayout places nothing.
Imports System.ComponentModel

Namespace Free

    ''' <summary>
    ''' Lays its items out one under the other, ItemSpacing apart, inside BorderMargin; with
    ''' AutoSize its height follows the items.
    ''' </summary>
    Public Class ItemLayoutPanel
        Inherits Panel
        Implements ISupportInitialize

        Private _initializing As Boolean
        Private _itemSpacing As Integer = 7
        ''' <summary>
        ''' Width is the left inset of every item. Height is the gap above the first item and also
        ''' the gap below the last one.
        ''' </summary>
        Private _borderMargin As New Size(8, 4)

        Public Property BackgroundStyle As BackgroundStyle = BackgroundStyle.Flat
        Public Property PanelGradient As New GradientColor(Color.White, Color.White)

        Public Property ItemSpacing As Integer
            Get
                Return _itemSpacing
            End Get
            Set(ByVal value As Integer)
                _itemSpacing = value
                PerformLayout()
            End Set
        End Property

        Public Property BorderMargin As Size
            Get
                Return _borderMargin
            End Get
            Set(ByVal value As Size)
                _borderMargin = value
                PerformLayout()
            End Set
        End Property

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _initializing Then Return
            Dim top As Integer = Padding.Top + _borderMargin.Height
            ' Children are taken from the end of Controls, so the last control in the collection
            ' goes at the top. Example: Padding 0, BorderMargin (8, 4), spacing 7 and visible
            ' items 20 and 30 high. The items land at y 4 and y 31, and top ends at 68.
            For Each item As Control In Controls.Cast(Of Control)().Reverse()
                If item.Visible Then
                    item.Location = New Point(Padding.Left + _borderMargin.Width, top)
                    top += item.Height + _itemSpacing
                End If
            Next
            ' This removes the spacing added after the last item and adds the bottom margin,
            ' giving 68 - 7 + 4 + 0 = 65, but never less than MinimumSize.Height.
            If AutoSize Then Height = Math.Max(MinimumSize.Height, top - _itemSpacing + _borderMargin.Height + Padding.Bottom)
        End Sub

        Public Overrides Function GetPreferredSize(ByVal proposedSize As Size) As Size
            ' The height comes from the children's current Bottom values, not a fresh layout, and
            ' the width is left as it is. With no visible children, only the bottom margin and
            ' padding count, or MinimumSize.Height if that is larger.
            Dim bottom As Integer = Controls.Cast(Of Control)().Where(Function(c) c.Visible).Select(Function(c) c.Bottom).DefaultIfEmpty(0).Max()
            Return New Size(Width, Math.Max(MinimumSize.Height, bottom + _borderMargin.Height + Padding.Bottom))
        End Function

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            ' The base call paints BackColor first, so in Flat style that plain colour is all that
            ' shows.
            If BackgroundStyle = BackgroundStyle.Office2007 Then PanelGradient.Fill(e.Graphics, ClientRectangle, Drawing2D.LinearGradientMode.Vertical)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            PerformLayout()
        End Sub

    End Class

    ''' <summary>A panel with a rounded border and, when enabled, a gradient from BackColor to BackColor2.</summary>
    Public Class CurvePanel
        Inherits Panel

        Public Property BackColor2 As Color = Color.White
        Public Property BorderColor As Color = Color.Gray
        Public Property BorderWidth As Integer = 1
        Public Property Curvature As Integer = 6
        Public Property EnableGradientBackground As Boolean

        Public Sub New()
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' One pixel is taken off each size so the outline's right and bottom edges fall inside
            ' the client area.
            Dim area As New Rectangle(0, 0, Width - 1, Height - 1)
            If area.Width <= 0 OrElse area.Height <= 0 Then Return
            ' Each corner arc is twice Curvature across, capped by the shorter side and never
            ' below 1. For example, Curvature 6 on a 7-by-39 area gives a diameter of 7.
            Dim diameter As Integer = Math.Max(1, Math.Min(Curvature * 2, Math.Min(area.Width, area.Height)))
            Using outline As New Drawing2D.GraphicsPath()
                ' The arcs run clockwise from the top-left corner. AddArc joins consecutive arcs
                ' with straight lines, and CloseFigure adds the left side.
                outline.AddArc(area.Left, area.Top, diameter, diameter, 180, 90)
                outline.AddArc(area.Right - diameter, area.Top, diameter, diameter, 270, 90)
                outline.AddArc(area.Right - diameter, area.Bottom - diameter, diameter, diameter, 0, 90)
                outline.AddArc(area.Left, area.Bottom - diameter, diameter, diameter, 90, 90)
                outline.CloseFigure()
                If EnableGradientBackground Then
                    Using brush As New Drawing2D.LinearGradientBrush(area, BackColor, BackColor2, Drawing2D.LinearGradientMode.Vertical)
                        e.Graphics.FillPath(brush, outline)
                    End Using
                End If
                If BorderWidth > 0 Then
                    Using border As New Pen(BorderColor, BorderWidth)
                        e.Graphics.DrawPath(border, outline)
                    End Using
                End If
            End Using
        End Sub

    End Class

End Namespace
