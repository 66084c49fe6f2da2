Imports System.Runtime.InteropServices

Namespace Global.BrimeDor.Office

    ''' <summary>What a web page asks of Word's add-in through its automation object: open a server document.</summary>
    <ComVisible(True), Guid("B211957E-1A41-4118-A0F0-FDFA7BCD55C3")> _
    Public Interface IAddinUtilities
        Sub LaunchMSWord(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal ID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean)
        Sub OpenDocument(ByVal documentHID As Integer, ByVal DomainURL As String, ByVal DocGUID As String, ByVal VersionNumber As String, ByVal attachmentID As String, ByVal autoCheckOut As Boolean)
    End Interface

End Namespace

''' <summary>Marks the automation object safe for scripting by the web pages that open documents.</summary>
<ComImport(), Guid("CB5BDC81-93C1-11CF-8F20-00805F2CD064"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IObjectSafety
    <PreserveSig()> Function GetInterfaceSafetyOptions(ByRef iid As Guid, ByRef pdwSupportedOptions As Integer, ByRef pdwEnabledOptions As Integer) As Integer
    <PreserveSig()> Function SetInterfaceSafetyOptions(ByRef iid As Guid, ByVal dwOptionSetMask As Integer, ByVal dwEnabledOptions As Integer) As Integer
End Interface
