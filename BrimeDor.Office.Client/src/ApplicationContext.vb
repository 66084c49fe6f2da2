' Keeps the signed-in user and the selected server profile for the process, and exposes the active
' instance through Current, which ApplicationRuntime supplies. Both public AuthenticateUser
' overloads go through one private routine. It checks the network, loads the profile manager on
' first use, signs in either with the profile's stored user or with the given credentials, and
' then records the user on the profile. SwitchUser and ClearSession change the same two fields
' without contacting the server. The profile manager is loaded lazily and shared by all of these
' calls.
Imports BrimeDor.Office.Client.Security
Imports BrimeDor.Office.Client.Utils

''' <summary>
''' ApplicationRuntime.CreateCurrentContext builds instances through Activator, so a subclass needs
''' a public constructor that matches the arguments passed; OfficeApplicationContext relies on its
''' implicit parameterless one.
''' </summary>
Public MustInherit Class ApplicationContext
    Implements IDisposable
    Private _user As User
    Private _serverProfileSetting As ServerProfileSetting
    ''' <summary>
    ''' Stays Nothing until the first AuthenticateUser or SwitchUser call loads it, and is put back
    ''' to Nothing if loading fails.
    ''' </summary>
    Private _serverProfileManager As ServerProfileManager

    Private _disposed As Boolean
    Private _authenticationMode As AuthenticationType = AuthenticationType.Windows

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Returns Nothing until ApplicationRuntime.CreateCurrentContext has run, and otherwise the
    ''' most recently created context.
    ''' </summary>
    Public Shared ReadOnly Property Current() As ApplicationContext
        Get
            Return ApplicationRuntime.GetCurrentApplicationContextInternal()
        End Get
    End Property

    Public Overridable ReadOnly Property User() As User
        Get
            Return _user
        End Get
    End Property
    ''' <summary>
    ''' Returns the profile Name, which AuthenticateUser sets to the url it was given; returns an
    ''' empty string when no profile is selected.
    ''' </summary>
    Public ReadOnly Property ServerUrl() As String
        Get
            If _serverProfileSetting Is Nothing Then
                Return String.Empty
            End If
            Return _serverProfileSetting.Name
        End Get
    End Property

    Friend Property AuthenticationMode() As AuthenticationType
        Get
            Return Me._authenticationMode
        End Get
        Set(ByVal value As AuthenticationType)
            Me._authenticationMode = value
        End Set
    End Property


    Public Function AuthenticateUser(url As String, userName As String, password As String, isPersist As Boolean) As Boolean
        Return AuthenticateUser(url, userName, password, isPersist, False)
    End Function

    Public Function AuthenticateUser(url As String, userName As String, isSilent As Boolean) As Boolean
        ' The silent path passes an empty password and isPersist True, but that flag is never
        ' stored: known profiles skip the IsPersist assignment when silent, and unknown urls
        ' return False.
        Return AuthenticateUser(url, userName, "", True, isSilent)
    End Function

    Private Function AuthenticateUser(url As String, userName As String, password As String, isPersist As Boolean, isSilent As Boolean) As Boolean
        ' Runs before the empty-url check, so even an empty url throws when the network is down,
        ' unless the url points to the local host.
        If Not WebUtil.IsNetworkAvailable() AndAlso Not WebUtil.IsConnectToLocalHost(url) Then
            Throw New Exception("The login attempt failed because network connection does not exist." & vbCrLf & "Please verify the connection and network settings.")
        End If

        ' Len also returns 0 for Nothing, so a missing url returns False before any profile is
        ' loaded.
        If Len(url) = 0 Then
            Return False
        End If

        InitializeServerProfileManager()

        If _serverProfileManager.ServerProfiles.Contains(url) Then
            _serverProfileSetting = _serverProfileManager.ServerProfiles(url)
            ' Silent sign-in trusts the user saved in the profile and asks UserManager to
            ' authenticate again only when that user reports it is not authenticated.
            If isSilent Then
                _user = _serverProfileSetting.User
                ' A profile stored without a user has nobody to sign in.
                If _user Is Nothing Then Return False
                If Not _user.IsAuthenticated Then
                    If Not UserManager.AuthenticateUser(url, _user) Then
                        Return False
                    End If
                End If
            Else
                If Not UserManager.AuthenticateUser(url, userName, password) Then
                    Return False
                End If

                _user = UserManager.GetUser(userName)
            End If

            ' On success, the user is stored back on the selected profile so that a later silent
            ' sign-in or SwitchUser finds it.
            If _user IsNot Nothing Then
                _serverProfileSetting.User = _user
                If Not isSilent Then
                    _serverProfileSetting.IsPersist = isPersist
                End If
                _serverProfileManager.ServerProfiles(url).User = _user
            End If
        ElseIf isSilent Then
            Return False
        Else
            If Not UserManager.AuthenticateUser(url, userName, password) Then
                Return False
            End If

            _user = UserManager.GetUser(userName)
            _serverProfileSetting = New ServerProfileSetting() With {
                .Name = url,
                .User = _user,
                .IsPersist = isPersist
            }
            _serverProfileManager.ServerProfiles.Add(_serverProfileSetting)
        End If

        ' Only interactive sign-ins write the profiles back; silent ones leave their changes in
        ' memory.
        If Not isSilent Then
            _serverProfileManager.Save()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Does no authentication: it adopts whatever user the stored profile holds, or clears both the
    ''' user and the profile when the url is unknown.
    ''' </summary>
    Public Sub SwitchUser(url As String)
        InitializeServerProfileManager()
        If _serverProfileManager.ServerProfiles.Contains(url) Then
            _serverProfileSetting = _serverProfileManager.ServerProfiles(url)
            _user = _serverProfileSetting.User
        Else
            _user = Nothing
            _serverProfileSetting = Nothing
        End If
    End Sub

    Public Sub ClearSession()
        If _user IsNot Nothing Then
            ' Resets the user only in UserManager; the stored profile still references it.
            UserManager.ResetUser(_user.UserName)
        End If

        _user = Nothing
        _serverProfileSetting = Nothing
    End Sub

    Private Sub InitializeServerProfileManager()
        If _serverProfileManager Is Nothing Then
            _serverProfileManager = New ServerProfileManager()
            Try
                _serverProfileManager.Load()
            Catch ex As Exception
                ' Clearing the field lets the next call retry Load; only the message of the
                ' original exception is carried into the new one.
                _serverProfileManager = Nothing
                Throw New Exception(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Releases all resources used by this instance.
    ''' </summary>
    ''' <seealso cref="IDisposable"/>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose only sets the flag; SuppressFinalize stops Finalize from running afterwards.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If
        _disposed = True
    End Sub

    ''' <summary>
    ''' Destructor.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Dispose(False)
    End Sub
End Class

Public Class OfficeApplicationContext
    Inherits ApplicationContext
End Class
