' A COM-visible object the browser can query as a service provider. When asked for IAuthenticate
' it hands back its own COM interface, and Authenticate then fills in the user name and password
' from the current application user's network credential.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports BrimeDor.Office.Client
Imports BrimeDor.Office.Client.Security

<ComVisible(True)> _
Public Class BrowserRemotingProxy
    Inherits MarshalByRefObject
    Implements IAuthenticate
    Implements IServiceProvider

    Private IID_IProfferService As Guid
    Private SID_SProfferService As Guid
    Private IID_IAuthenticate As Guid

    Private _browserControl As WebBrowser
    Private _IE As Object

    ''' <summary>
    ''' Answers the browser's requests for credentials with the signed-in user's, so pages of the
    ''' server open without a sign-in prompt.
    ''' </summary>
    Public Sub New(ByVal browserControl As WebBrowser)
        _browserControl = browserControl
        IID_IAuthenticate = GetType(IAuthenticate).GUID
        IID_IProfferService = GetType(IProfferService).GUID
        ' The service ID is set equal to the interface ID, so both fields hold the same GUID.
        SID_SProfferService = IID_IProfferService
    End Sub

    Private Sub IServiceProvider_QueryService(ByRef guidService As Guid, ByRef riid As Guid, ByRef ppvObject As IntPtr) Implements IServiceProvider.QueryService
        ' Both the service and the interface GUID must match IAuthenticate; any other request gets
        ' a null pointer and so no object.
        If guidService.Equals(IID_IAuthenticate) AndAlso riid.Equals(IID_IAuthenticate) Then
            ppvObject = Runtime.InteropServices.Marshal.GetComInterfaceForObject(Me, GetType(IAuthenticate))
        Else
            ' Pass the buck. 
            ppvObject = IntPtr.Zero
        End If

    End Sub

    Private Sub IAuthenticate_Authenticate(ByRef phwnd As IntPtr, ByRef pszUsername As String, ByRef pszPassword As String) Implements IAuthenticate.Authenticate
        ' No owner window is returned.
        phwnd = IntPtr.Zero

        ' Credential is a non-public instance property, so it is read through reflection rather
        ' than called directly.
        Dim prop As System.Reflection.PropertyInfo = GetType(BrimeDor.Office.Client.Security.User).GetProperty("Credential", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim credentialsObj = prop.GetValue(ApplicationContext.Current.User, _
                                        Nothing)

        ' If the value is missing or not a NetworkCredential, the ByRef name and password are left
        ' as they came in.
        If credentialsObj IsNot Nothing AndAlso TypeOf credentialsObj Is Net.NetworkCredential Then
            Dim userNames As Net.NetworkCredential = DirectCast(credentialsObj, Net.NetworkCredential)
            pszUsername = IIf(userNames.Domain.Length = 0, "", userNames.Domain & "\") & userNames.UserName
            pszPassword = userNames.Password
        End If

    End Sub
End Class
