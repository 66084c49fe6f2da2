Namespace Common
    ''' <summary>
    ''' The context a rights type rests on, by its key in the rights list; Project rights take
    ''' their members from the document's project.
    ''' </summary>
    Public Enum ContextTypes
        Project = 5
    End Enum
End Namespace
