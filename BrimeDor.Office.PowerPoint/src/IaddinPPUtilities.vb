Imports System.Runtime.InteropServices
Imports System.Security.Permissions


''' <summary>
''' Interface has following methods for Launching and Opening PowerPoint document
''' </summary>
<ComVisible(True), Guid("B468957E-1A41-4118-A0F0-FDFA7BCD77C5")> _
Public Interface IaddinPPUtilities
    ''' <summary>
    ''' Launch PowerPoint Method
    ''' </summary>
    ''' <param name="documentHID">Document HID </param>
    ''' <param name="DomainURL">Domain URL for requesting the Server </param>
    ''' <param name="ID">Document ID</param>
    ''' <param name="VersionNumber">Document Version Number</param>
    ''' <param name="attachmentID">Document Attachment ID</param>
    ''' <param name="autoCheckOut">Tells the Checkout Behaviour</param>
    Sub LaunchPowerPoint(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean)
    ''' <summary>
    ''' Open PowerPoint Method
    ''' </summary>
    ''' <param name="documentHID">Document HID </param>
    ''' <param name="DomainURL">Domain URL for requesting the Server </param>
    ''' <param name="ID">Document ID</param>
    ''' <param name="VersionNumber">Document Version Number</param>
    ''' <param name="attachmentID">Document Attachment ID</param>
    ''' <param name="autoCheckOut">Tells the Checkout Behaviour</param>
    Sub OpenPowerPoint(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean)
End Interface
