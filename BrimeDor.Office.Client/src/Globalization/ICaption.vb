' Contract for items carrying caption text, a suffix, and their numeric identifiers.
Namespace Globalization
Public Interface ICaption

  Property Caption() As String
  Property CaptionId() As Integer
  Property CaptionSuffix() As String
  Property CaptionSuffixId() As Integer

End Interface
End Namespace
