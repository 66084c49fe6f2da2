' Tool strip renderer keeping system styling but drawing no outer border.
Imports System.Windows.Forms

Friend Class NoBorderToolStripRenderer : Inherits ToolStripSystemRenderer

    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        ' disable border
    End Sub

End Class
