''' <summary>
''' One item of a DropDownFieldControl: its Key, the Description shown in the list, and the
''' field values that choosing it fills in (Values(0) is the text shown in the value field). A
''' value type, so a control's selection is never Nothing.
''' </summary>
Public Structure DropDownFieldDataBoundValues
    Implements ICloneable

    Public Property Key As Object
    Public Property Description As String
    Public Property Values As List(Of Object)

    ''' <summary>A copy with its own Values list, so changing the selection's values leaves the item alone.</summary>
    Public Function Clone() As DropDownFieldDataBoundValues
        Return New DropDownFieldDataBoundValues With {.Key = Key, .Description = Description,
            .Values = If(Values Is Nothing, Nothing, New List(Of Object)(Values))}
    End Function

    Private Function CloneObject() As Object Implements ICloneable.Clone
        Return Clone()
    End Function

    Public Overrides Function ToString() As String
        Return Description
    End Function

End Structure
