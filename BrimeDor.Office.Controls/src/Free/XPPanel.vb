' Provides a collapsible panel with a caption bar and a container that stacks such panels. XPPanel
' collapses or expands when its caption is clicked or PanelState is set, and it does this by
' changing its own Height. XPPanelGroup listens to each child's SizeChanged and VisibleChanged
' events, so that height change restacks the panels below it. Both classes paint with
' GradientColor.Fill, and PanelColors and PanelImages group caption settings into expandable
' property-grid entries.
Imports System.ComponentModel

Namespace Free

    ''' <summary>
    ''' What a panel is asked to do or reports. Reading PanelState gives Collapsed or Expanded;
    ''' Expand and Open expand, Header collapses to the caption, Visible shows the panel.
    ''' </summary>
    Public Enum XPPanelState
        Collapsed
        Expanded
        Expand
        Header
        Visible
        Open
    End Enum

    ''' <summary>Text colours of a panel's caption.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class PanelColors
        Public Property Foreground As Color = SystemColors.ControlText
    End Class

    ''' <summary>The caption's images; the panel draws none when ImageSet is Nothing.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class PanelImages
        Public Property ImageSet As ImageList
    End Class

    ''' <summary>
    ''' A panel with a caption bar that collapses to the caption and expands back to its height
    ''' when the caption is clicked or PanelState is set.
    ''' </summary>
    Public Class XPPanel
        Inherits Panel

        Public Event Collapsed As EventHandler
        Public Event Expanded As EventHandler
        Public Event PanelStateChange As EventHandler

        Private ReadOnly _animationTime As Integer
        Private _caption As String = String.Empty
        Private _isCollapsed As Boolean
        ''' <summary>
        ''' This is the height saved at the moment of collapsing and restored on expanding. It is
        ''' read only after a collapse has stored it, because the panel starts expanded and
        ''' SetCollapsed ignores a request for the state it already has.
        ''' </summary>
        Private _expandedHeight As Integer

        Public Property CaptionGradient As New GradientColor(Color.White, Color.FromArgb(199, 212, 247))
        Public Property PanelGradient As New GradientColor(Color.White, Color.White)
        Public Property PanelGradientMode As Drawing2D.LinearGradientMode = Drawing2D.LinearGradientMode.Vertical
        Public Property CaptionUnderline As Color = Color.White
        Public Property CurveRadius As Integer = 6
        Public ReadOnly Property ImageItems As New PanelImages()
        Public ReadOnly Property TextColors As New PanelColors()
        Public ReadOnly Property TextHighlightColors As New PanelColors()

        ''' <param name="animationTime">Kept for the designer; collapsing is immediate.</param>
        Public Sub New(ByVal animationTime As Integer)
            _animationTime = animationTime
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
            ' The top padding keeps docked children below the caption bar.
            Padding = New Padding(0, CaptionHeight, 0, 0)
        End Sub

        Public ReadOnly Property CaptionHeight As Integer
            Get
                ' This adds ten pixels of room around one line of the caption font, so a font 13
                ' pixels high gives a 23-pixel caption.
                Return Font.Height + 10
            End Get
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                Invalidate()
            End Set
        End Property

        Public Property PanelState As XPPanelState
            Get
                Return If(_isCollapsed, XPPanelState.Collapsed, XPPanelState.Expanded)
            End Get
            Set(ByVal value As XPPanelState)
                ' Visible only shows the panel; the collapsed state stays as it was.
                Select Case value
                    Case XPPanelState.Collapsed, XPPanelState.Header
                        SetCollapsed(True)
                    Case XPPanelState.Expanded, XPPanelState.Expand, XPPanelState.Open
                        SetCollapsed(False)
                    Case XPPanelState.Visible
                        Visible = True
                End Select
            End Set
        End Property

        Private Sub SetCollapsed(ByVal collapse As Boolean)
            If collapse = _isCollapsed Then Return
            If collapse Then
                ' Height is saved before it is reduced, so expanding returns the panel to whatever
                ' size it had, including one set by the user or by layout.
                _expandedHeight = Height
                _isCollapsed = True
                ' Children are hidden as well as cut off, so they cannot take focus while
                ' collapsed. Expanding later makes every child visible, whatever its state was
                ' before.
                For Each child As Control In Controls
                    child.Visible = False
                Next
                ' When Height changes, SizeChanged is raised, and that is what makes a containing
                ' XPPanelGroup restack the panels below.
                Height = CaptionHeight
                RaiseEvent Collapsed(Me, EventArgs.Empty)
            Else
                _isCollapsed = False
                ' The panel is never made shorter than its caption, even if it was below caption
                ' height when it collapsed.
                Height = Math.Max(_expandedHeight, CaptionHeight)
                For Each child As Control In Controls
                    child.Visible = True
                Next
                RaiseEvent Expanded(Me, EventArgs.Empty)
            End If
            ' In both directions, PanelStateChange follows the Collapsed or Expanded event, after
            ' Height has already been updated.
            RaiseEvent PanelStateChange(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            ' Only a click in the caption strip toggles the panel.
            If e.Y < CaptionHeight Then SetCollapsed(Not _isCollapsed)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim captionArea As New Rectangle(0, 0, Width, CaptionHeight)
            ' The body is painted before the caption. While the panel is collapsed the body
            ' rectangle has zero height, so Fill draws nothing.
            PanelGradient.Fill(e.Graphics, New Rectangle(0, CaptionHeight, Width, Height - CaptionHeight), PanelGradientMode)
            CaptionGradient.Fill(e.Graphics, captionArea, Drawing2D.LinearGradientMode.Horizontal)
            Using underline As New Pen(CaptionUnderline)
                e.Graphics.DrawLine(underline, 0, CaptionHeight - 1, Width, CaptionHeight - 1)
            End Using
            Dim marker As String = If(_isCollapsed, "+", "-")
            ' The caption text starts 8 pixels in and stops 30 pixels short of the right edge,
            ' which leaves the 16-pixel box at Width - 22 free for the + or - marker.
            TextRenderer.DrawText(e.Graphics, _caption, Font, New Rectangle(8, 0, Width - 30, CaptionHeight), TextColors.Foreground, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            TextRenderer.DrawText(e.Graphics, marker, Font, New Rectangle(Width - 22, 0, 16, CaptionHeight), TextColors.Foreground, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
            ' The base call comes last so Paint event handlers draw over the caption and body.
            MyBase.OnPaint(e)
        End Sub

    End Class

    ''' <summary>Stacks its XPPanels from the top, PanelSpacing apart, and restacks them when one changes height.</summary>
    Public Class XPPanelGroup
        Inherits Panel
        Implements ISupportInitialize

        Private _initializing As Boolean

        Public Property PanelSpacing As Integer = 8
        Public Property PanelGradient As New GradientColor(Color.White, Color.White)

        Public Sub New()
            AutoScroll = True
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' Both events are hooked, so collapsing, expanding, hiding or resizing any child
            ' restacks the group.
            AddHandler e.Control.SizeChanged, AddressOf PanelResized
            AddHandler e.Control.VisibleChanged, AddressOf PanelResized
            Restack()
        End Sub

        Private Sub PanelResized(ByVal sender As Object, ByVal e As EventArgs)
            Restack()
        End Sub

        ''' <summary>Places the visible panels one under the other, in the order they were added.</summary>
        Public Sub Restack()
            If _initializing Then Return
            Dim top As Integer = Padding.Top + PanelSpacing
            ' Panels are taken from the end of Controls, as in ItemLayoutPanel.
            ' AutoScrollPosition.Y is zero or negative, so with spacing 8 and no padding the first
            ' panel sits at 8, or at -42 when scrolled down 50. A 100-high first panel puts the
            ' next one at 116 before scrolling.
            For Each panel As Control In Controls.Cast(Of Control)().Reverse()
                If panel.Visible Then
                    panel.Top = top + AutoScrollPosition.Y
                    top += panel.Height + PanelSpacing
                End If
            Next
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            ' The gradient covers the whole client area; with the default white-to-white it paints
            ' flat white.
            PanelGradient.Fill(e.Graphics, ClientRectangle, Drawing2D.LinearGradientMode.Vertical)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            ' This one restack replaces all the restacks skipped while children were being added.
            Restack()
        End Sub

    End Class

End Namespace
