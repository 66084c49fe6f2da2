' Option flags, each a distinct power of two, so they can be combined with Or into one Integer
' mask.
Imports System.Runtime.InteropServices

<Serializable(), ComVisible(True)> _
Public Enum ObjectSafetyOptions As Integer
    INTERFACESAFE_FOR_UNTRUSTED_CALLER = 1
    INTERFACESAFE_FOR_UNTRUSTED_DATA = 2
    INTERFACE_USES_DISPEX = 4
    INTERFACE_USES_SECURITY_MANAGER = 8
End Enum
