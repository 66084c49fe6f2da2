' Holds one Friend cookie string; the class has no behaviour.
Namespace Utils
Friend Class SessionStates

    Friend Cookie As String

    Public Sub New()

    End Sub


End Class
End Namespace
