' Contract for collection items that expose a readable and writable string name.
Namespace Collections
Public Interface INamedItem

  Property Name() As String

End Interface
End Namespace
