''' <summary>
''' The start of the Outlook add-in: the host's life cycle, the application and its windows, the
''' task pane and the ribbons. The pieces CalvetroAddIn.vb and .2 to .6 render and handle the
''' controls.
''' </summary>
Partial Public NotInheritable Class CalvetroAddIn

    ''' <summary>How the tool bar and ribbon controls are drawn: as set, again, or back to their defaults.</summary>
    Friend Enum RenderMode
        Normal
        ReRender
        Reset
    End Enum

End Class
