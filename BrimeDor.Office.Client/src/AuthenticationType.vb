''' <summary>
''' Lists the two login schemes a client can authenticate with.
''' </summary>
Public Enum AuthenticationType
  Windows
  Basic
End Enum
