' Calls the server's WCF services through proxies built in code, with a new proxy for every call.
' Each per-service class below fixes a service path and hands a lambda to ServiceUtil.Invoke.
' Invoke joins that path to the current server address, creates the proxy with CreateBinding and
' clears the thread's synchronization context. It adds a Basic authorization header when that mode
' is active, runs the lambda, and then closes the proxy, or aborts it on failure.
' ProfileServiceUtil also keeps RetrieveSet results in a shared cache, which Update and Delete
' clear before calling the server.
Option Explicit On
Option Strict On

Imports System.ServiceModel
Imports BrimeDor.Office.Client.Services

Namespace Utils

  ''' <summary>
  ''' Makes the WCF proxies in code: there is no configuration file. Each service lives under the
  ''' signed-in server's address (ApplicationContext.Current.ServerUrl) at its own path, and
  ''' each call carries the signed-in user's credential.
  ''' </summary>
  Public NotInheritable Class ServiceUtil

    Private Sub New()
    End Sub

    ''' <summary>The binding that the server's endpoints use: plain HTTP, room for 100 KB chunks.</summary>
    Public Shared Function CreateBinding() As BasicHttpBinding
      ' Both size limits are raised to the maximum so large replies are not rejected; with
      ' buffered transfer the binding requires MaxBufferSize to equal MaxReceivedMessageSize,
      ' which setting both to the same value keeps.
      Dim binding As New BasicHttpBinding() With {
        .MaxReceivedMessageSize = Integer.MaxValue,
        .MaxBufferSize = Integer.MaxValue}
      ' Reader quotas cap array and string lengths inside a message separately from the message
      ' size, so byte arrays and long strings need them raised too.
      binding.ReaderQuotas.MaxArrayLength = Integer.MaxValue
      binding.ReaderQuotas.MaxStringContentLength = Integer.MaxValue
      Return binding
    End Function

    ''' <summary>Calls one operation on a new proxy for the service at servicePath, then closes it.</summary>
    Friend Shared Function Invoke(Of TClient As {ICommunicationObject}, TResult)(ByVal servicePath As String, ByVal operation As Func(Of TClient, TResult)) As TResult
      Dim serverUrl As String = ApplicationContext.Current.ServerUrl
      ' A slash is added only when the server address lacks one: a server address ending in "/app"
      ' or in "/app/" both give ".../app/services/Binary.svc".
      Dim address As New EndpointAddress(serverUrl & If(serverUrl.EndsWith("/"), "", "/") & servicePath)
      ' The proxy is built by reflection with (binding, address), so TClient needs a public
      ' constructor taking those two arguments, as generated ClientBase proxies have; this happens
      ' before the Try, so a failure here has no proxy to abort.
      Dim client As TClient = DirectCast(Activator.CreateInstance(GetType(TClient), CreateBinding(), address), TClient)
      ' Mono's WCF client completes its request through the caller's synchronization context: on
      ' a WinForms thread, which is waiting for the reply, that never comes, so the call runs
      ' without one.
      Dim callerContext As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
      ' Cleared before the proxy is used and restored in Finally, so the caller's context is back
      ' in place whether the call returns or throws.
      Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
      Try
        Dim result As TResult
        ' The ICommunicationObject constraint does not expose the channel, so InnerChannel is read
        ' by reflection; the scope below needs it.
        Dim channel As IContextChannel = DirectCast(client.GetType().GetProperty("InnerChannel").GetValue(client, Nothing), IContextChannel)
        ' Inside this scope OperationContext.Current belongs to this channel, so the property set
        ' below travels with the call made by operation, which must therefore run before the scope
        ' ends.
        Using New OperationContextScope(channel)
          Dim user As Security.User = ApplicationContext.Current.User
          ' With no signed-in user or another authentication mode, no header is added and the
          ' request goes out without one.
          If user IsNot Nothing AndAlso ApplicationContext.Current.AuthenticationMode = AuthenticationType.Basic Then
            Dim signIn As New Channels.HttpRequestMessageProperty()
            signIn.Headers(Net.HttpRequestHeader.Authorization) = WebUtil.BasicAuthorization(user)
            OperationContext.Current.OutgoingMessageProperties(Channels.HttpRequestMessageProperty.Name) = signIn
          End If
          result = operation(client)
        End Using
        ' Closed only after the scope is disposed; if Close itself throws, the Catch below aborts
        ' the proxy.
        client.Close()
        Return result
      Catch
        ' Failures from reading the channel, the operation or Close land here; Abort tears the
        ' proxy down without the graceful close a faulted channel would refuse, and the original
        ' exception is rethrown.
        client.Abort()
        Throw
      Finally
        Threading.SynchronizationContext.SetSynchronizationContext(callerContext)
      End Try
    End Function

    ''' <summary>Calls one operation that returns nothing on a new proxy for the service at servicePath.</summary>
    Friend Shared Sub Invoke(Of TClient As {ICommunicationObject})(ByVal servicePath As String, ByVal operation As Action(Of TClient))
      ' Wraps the action in a function returning True so operations without a result share the
      ' same proxy, header and cleanup handling.
      Invoke(Of TClient, Boolean)(servicePath, Function(c)
                                                 operation(c)
                                                 Return True
                                               End Function)
    End Sub
  End Class

  Public NotInheritable Class DocumentServiceUtil
    Public Const ServicePath As String = "services/DocumentManagement.svc"

    Private Sub New()
    End Sub

    Public Shared Function Retrieve(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData
      ' Each call opens and closes its own proxy, so no connection or session is kept between
      ' calls.
      Return ServiceUtil.Invoke(Of DocumentService.DocumentManagementClient, DocumentService.DocumentManagementData)(ServicePath, Function(c) c.Retrieve(data))
    End Function

    Public Shared Function OpenNew(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData
      Return ServiceUtil.Invoke(Of DocumentService.DocumentManagementClient, DocumentService.DocumentManagementData)(ServicePath, Function(c) c.OpenNew(data))
    End Function

    Public Shared Function Save(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData
      Return ServiceUtil.Invoke(Of DocumentService.DocumentManagementClient, DocumentService.DocumentManagementData)(ServicePath, Function(c) c.Save(data))
    End Function

    Public Shared Function Validate(ByVal data As DocumentService.DocumentManagementData) As DocumentService.DocumentManagementData
      Return ServiceUtil.Invoke(Of DocumentService.DocumentManagementClient, DocumentService.DocumentManagementData)(ServicePath, Function(c) c.Validate(data))
    End Function

    ''' <summary>True once the server has deleted the document; a refusal throws its fault.</summary>
    Public Shared Function Delete(ByVal data As DocumentService.DocumentManagementData) As Boolean
      ServiceUtil.Invoke(Of DocumentService.DocumentManagementClient)(ServicePath, Sub(c) c.Delete(data))
      ' Reached only when Invoke returned; any fault or communication error propagates instead, so
      ' False is never returned.
      Return True
    End Function
  End Class

  Public NotInheritable Class BinaryServiceUtil
    Public Const ServicePath As String = "services/Binary.svc"

    Private Sub New()
    End Sub

    Public Shared Function Create(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData
      Return ServiceUtil.Invoke(Of BinaryService.BinaryClient, BinaryService.BinaryData)(ServicePath, Function(c) c.Create(data))
    End Function

    Public Shared Function Retrieve(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData
      Return ServiceUtil.Invoke(Of BinaryService.BinaryClient, BinaryService.BinaryData)(ServicePath, Function(c) c.Retrieve(data))
    End Function

    Public Shared Function Save(ByVal data As BinaryService.BinaryData) As BinaryService.BinaryData
      Return ServiceUtil.Invoke(Of BinaryService.BinaryClient, BinaryService.BinaryData)(ServicePath, Function(c) c.Save(data))
    End Function

    Public Shared Sub Delete(ByVal data As BinaryService.BinaryData)
      ServiceUtil.Invoke(Of BinaryService.BinaryClient)(ServicePath, Sub(c) c.Delete(data))
    End Sub
  End Class

  Public NotInheritable Class DocumentAttachmentServiceUtil
    Public Const ServicePath As String = "services/DocumentAttachment.svc"

    Private Sub New()
    End Sub

    Public Shared Function Retrieve(ByVal data As DocumentAttachmentService.DocumentAttachmentData) As DocumentAttachmentService.DocumentAttachmentData
      Return ServiceUtil.Invoke(Of DocumentAttachmentService.DocumentAttachmentClient, DocumentAttachmentService.DocumentAttachmentData)(ServicePath, Function(c) c.Retrieve(data))
    End Function

    Public Shared Function Save(ByVal data As DocumentAttachmentService.DocumentAttachmentData) As DocumentAttachmentService.DocumentAttachmentData
      Return ServiceUtil.Invoke(Of DocumentAttachmentService.DocumentAttachmentClient, DocumentAttachmentService.DocumentAttachmentData)(ServicePath, Function(c) c.Save(data))
    End Function

    Public Shared Function RetrieveSet(ByVal criteria As DocumentAttachmentService.RetrieveCriteria) As DocumentAttachmentService.DataSet
      Return ServiceUtil.Invoke(Of DocumentAttachmentService.DocumentAttachmentClient, DocumentAttachmentService.DataSet)(ServicePath, Function(c) c.RetrieveSet(criteria))
    End Function
  End Class

  Public NotInheritable Class DocumentTypeServiceUtil
    Public Const ServicePath As String = "services/DocumentType.svc"

    Private Sub New()
    End Sub

    Public Shared Function Retrieve(ByVal data As DocumentTypeService.DocumentTypeData) As DocumentTypeService.DocumentTypeData
      Return ServiceUtil.Invoke(Of DocumentTypeService.DocumentTypeClient, DocumentTypeService.DocumentTypeData)(ServicePath, Function(c) c.Retrieve(data))
    End Function
  End Class

  Public NotInheritable Class MetadataServiceUtil
    Public Const ServicePath As String = "services/entities.svc"

    Private Sub New()
    End Sub

    Public Shared Function Retrieve(ByVal entity As String) As MetadataService.MetadataEntity
      Return ServiceUtil.Invoke(Of MetadataService.entitiesClient, MetadataService.MetadataEntity)(ServicePath, Function(c) c.Retrieve(entity))
    End Function
  End Class

  Public NotInheritable Class RequestServiceUtil
    Public Const ServicePath As String = "services/Request.svc"

    Private Sub New()
    End Sub

    Public Shared Function Retrieve(ByVal data As RequestService.RequestData) As RequestService.RequestData
      Return ServiceUtil.Invoke(Of RequestService.RequestClient, RequestService.RequestData)(ServicePath, Function(c) c.Retrieve(data))
    End Function
  End Class

  ''' <summary>
  ''' The user's profile settings. A group's settings are read from the server once and kept
  ''' until one of them changes or Reset is called.
  ''' </summary>
  Public NotInheritable Class ProfileServiceUtil
    Public Const ServicePath As String = "services/Profile.svc"
    ''' <summary>
    ''' Results shared by all callers in the process, keyed as built in Retrieve; every read and
    ''' write holds a lock on this dictionary.
    ''' </summary>
    Private Shared ReadOnly _retrieved As New Dictionary(Of String, ProfileService.DataSet)

    Private Sub New()
    End Sub

    Public Shared Function Retrieve(ByVal criteria As ProfileService.RetrieveCriteria) As ProfileService.DataSet
      ' The key covers the server, the entity and each condition in order, e.g. server S, entity
      ' "E" and one condition "Group", "=", 3 give "S|E|Group=3"; the same conditions in another
      ' order make a separate key and a separate request.
      Dim key As String = ApplicationContext.Current.ServerUrl & "|" & criteria.EntityName
      If criteria.FilterQuery IsNot Nothing AndAlso criteria.FilterQuery.Properties IsNot Nothing Then
        For Each condition As ProfileService.QueryProperty In criteria.FilterQuery.Properties
          key &= "|" & condition.PropertyName & condition.Operation & Convert.ToString(condition.PropertyValue)
        Next
      End If
      ' The lock is held across the server call, so concurrent Retrieve calls wait for each other;
      ' if Invoke throws, nothing is stored and the next call asks the server again.
      SyncLock _retrieved
        If Not _retrieved.ContainsKey(key) Then
          _retrieved(key) = ServiceUtil.Invoke(Of ProfileService.ProfileClient, ProfileService.DataSet)(ServicePath, Function(c) c.RetrieveSet(criteria))
        End If
        Return _retrieved(key)
      End SyncLock
    End Function

    Public Shared Function Update(ByVal data As ProfileService.ProfileData) As Boolean
      ' The cache is cleared before the call, so it is empty afterwards even when Update throws.
      Reset()
      ServiceUtil.Invoke(Of ProfileService.ProfileClient)(ServicePath, Sub(c) c.Update(data))
      Return True
    End Function

    Public Shared Function Delete(ByVal data As ProfileService.ProfileData) As Boolean
      Reset()
      ServiceUtil.Invoke(Of ProfileService.ProfileClient)(ServicePath, Sub(c) c.Delete(data))
      Return True
    End Function

    ''' <summary>Forgets the settings read so far, so the next Retrieve asks the server.</summary>
    Public Shared Sub Reset()
      ' Drops the entries for every server and group, not only the current one.
      SyncLock _retrieved
        _retrieved.Clear()
      End SyncLock
    End Sub
  End Class

End Namespace
