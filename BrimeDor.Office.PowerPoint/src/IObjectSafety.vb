' Declares the COM IObjectSafety interface and an enum of safety option flags that its methods
' exchange as Integer bit masks.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

<Serializable(), ComVisible(True)> _
Public Enum ObjectSafetyOptions
    ''' <summary>
    ''' Each value is a distinct power of two, so the values can be combined with Or into one mask.
    ''' </summary>
    INTERFACESAFE_FOR_UNTRUSTED_CALLER = &H1
    INTERFACESAFE_FOR_UNTRUSTED_DATA = &H2
    INTERFACE_USES_DISPEX = &H4
    INTERFACE_USES_SECURITY_MANAGER = &H8
End Enum

<ComImport(), Guid("CB5BDC81-93C1-11CF-8F20-00805F2CD064"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IObjectSafety
    ''' <summary>
    ''' PreserveSig makes the HRESULT come back as the Integer return value rather than being raised
    ''' as an exception.
    ''' </summary>
    <PreserveSig()> _
    Function GetInterfaceSafetyOptions(ByRef iid As Guid, ByRef pdwSupportedOptions As Integer, ByRef pdwEnabledOptions As Integer) As Integer
    <PreserveSig()> _
    Function SetInterfaceSafetyOptions(ByRef iid As Guid, ByVal dwOptionSetMask As Integer, ByVal dwEnabledOptions As Integer) As Integer
End Interface
