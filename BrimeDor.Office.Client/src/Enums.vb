''' <summary>The state of a document record: a draft, or final once it is checked in.</summary>
Public Enum StatusRecord
  Draft = 10
  Final = 20
End Enum

''' <summary>Who may see a document, by the field its rights rest on.</summary>
Public Enum SecurityLevel
  User = 1
  Organization = 10
  Resource = 100
  Project = 101
End Enum
