' Declares a COM-visible interface with a fixed GUID. Both of its methods take the same six
' arguments: document number, domain URL, ID, version, attachment ID and an auto check-out flag.
Imports System.Runtime.InteropServices

<ComVisible(True), Guid("B113847E-1A41-2318-A0F0-FDFA4BCD66C5")> _
Public Interface IaddinExcelUtilities
    Sub LaunchMSExcel(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean)
    Sub OpenDocument(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean)
End Interface
