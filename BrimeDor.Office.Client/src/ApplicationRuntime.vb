' Works out process-wide paths and names once, in the shared constructor, and then serves them
' through read-only shared properties. Initialization derives the application name, the
' application and base directories, the per-user data directory and the temp path, then checks
' write access to the data directory and creates the shared Cache. The class also holds the single
' current ApplicationContext, which CreateCurrentContext replaces and ApplicationContext.Current
' reads.
Imports System.IO
Imports BrimeDor.Office.Client.Utils

Public Class ApplicationRuntime
    Private Shared _instance As ApplicationRuntime
    Private Shared _initialized As Boolean
    Private Shared _processName As String
    Private Shared _baseDirectory As String

    Private Shared _applicationName As String
    Private Shared _applicationDirectory As String
    Private Shared _applicationDataDirectory As String
    Private Shared _applicationTempDirectory As String
    Private Shared _currentContext As ApplicationContext
    Private Shared _cache As Client.Caching.Cache

    ''' <summary>
    ''' The shared constructor runs once, before any shared member is first used, so every property
    ''' below already reflects StaticInit.
    ''' </summary>
    Shared Sub New()
        If Not _initialized Then
            StaticInit()
            _instance = New ApplicationRuntime()
            _initialized = True
        End If
    End Sub

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property ProcessName() As String
        Get
            Return _processName
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationName() As String
        Get
            Return _applicationName
        End Get
    End Property

    Public Shared ReadOnly Property BaseDirectory() As String
        Get
            Return _baseDirectory
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationDirectory() As String
        Get
            Return _applicationDirectory
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationDataDirectory() As String
        Get
            Return _applicationDataDirectory
        End Get
    End Property

    Public Shared ReadOnly Property SharedApplicationDataDirectory() As String
        Get
            Dim commonDataDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            Return System.IO.Path.Combine(commonDataDirectory, "Calvetro Synergy Enterprise\Client")
        End Get
    End Property

    Public Shared ReadOnly Property ApplicationTempDirectory() As String
        Get
            Return _applicationTempDirectory
        End Get
    End Property

    Public Shared ReadOnly Property Cache() As Client.Caching.Cache
        Get
            Return _cache
        End Get
    End Property

    Private Shared Sub StaticInit()
        Dim domain As AppDomain = AppDomain.CurrentDomain
        Dim currentProcess As Process = Process.GetCurrentProcess()

        Dim friendlyName As String = domain.FriendlyName
        ' For a domain name such as "/LM/W3SVC/1/ROOT/App-1-2", the first Substring keeps
        ' "/App-1-2" and the second cuts at the first dash, giving "/App" with its leading slash.
        If friendlyName IsNot Nothing AndAlso friendlyName.StartsWith("/LM") Then
            friendlyName = friendlyName.Substring(friendlyName.LastIndexOf("/"c))
            friendlyName = friendlyName.Substring(0, friendlyName.IndexOf("-"c))
        End If
        _applicationName = friendlyName

        _processName = currentProcess.ProcessName
        Dim baseDir As String = domain.BaseDirectory
        Dim separator As String = Path.DirectorySeparatorChar.ToString()
        ' The trailing separator lets the "bin" check below match, and ApplicationDirectory always
        ' ends with a separator.
        If Not baseDir.EndsWith(separator) Then
            baseDir += separator
        End If
        _applicationDirectory = baseDir
        ' Removes 4 characters, "bin" plus the separator: "C:\App\bin\" becomes the base directory
        ' "C:\App\", while ApplicationDirectory keeps "C:\App\bin\".
        If baseDir.EndsWith("bin" & separator, StringComparison.OrdinalIgnoreCase) Then
            baseDir = baseDir.Substring(0, baseDir.Length - 4)
        End If
        _baseDirectory = baseDir
        Dim dataDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        ' Falls back to an AppData folder under the base directory when the per-user local data
        ' folder cannot be resolved.
        If Not String.IsNullOrEmpty(dataDir) Then
            _applicationDataDirectory = Path.Combine(dataDir, "Calvetro Synergy Enterprise\Client")
        Else
            _applicationDataDirectory = Path.Combine(_baseDirectory, "AppData")
        End If
        _applicationTempDirectory = System.IO.Path.GetTempPath()
        ' Write access is checked before the cache is created, so a failure here stops
        ' initialization before _cache is set.
        FileUtil.CheckWriteAccess(_applicationDataDirectory)
        _cache = New Client.Caching.Cache()
    End Sub

    Public Shared Function CreateCurrentContext(Of T As ApplicationContext)() As T
        ' Passing Nothing as the argument array makes Activator use the public parameterless
        ' constructor of T.
        Return CreateCurrentContext(Of T)(Nothing)
    End Function

    Public Shared Function CreateCurrentContext(Of T As ApplicationContext)(ParamArray args As Object()) As T
        Dim contextType As Type = GetType(T)
        ' Replaces any previous context without disposing it.
        _currentContext = DirectCast(CType(Activator.CreateInstance(contextType, args), T), ApplicationContext)
        Return (DirectCast((_currentContext), T))
    End Function

    Friend Shared Sub DestroyCurrentContext()
        If _currentContext IsNot Nothing Then
            ' The field keeps the disposed instance, so Current still returns it afterwards.
            _currentContext.Dispose()
        End If
    End Sub

    Friend Shared Function GetCurrentApplicationContextInternal() As ApplicationContext
        Return _currentContext
    End Function
End Class
