' Client-side WCF proxy for the Request service contract: each operation is forwarded unchanged to
' the channel that ClientBase builds from the chosen endpoint. The constructors only decide how
' that endpoint is found: from application configuration, from a named configuration with an
' overriding address, or from a binding and address given in code. Every operation method is a
' one-line pass-through, so results and faults come straight from the service. The only state is
' the base class's channel, which is created on first use and shared by all calls on one instance.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization


Namespace Services.RequestService
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class RequestClient
        Inherits System.ServiceModel.ClientBase(Of BrimeDor.Office.Client.Services.RequestService.Request)
        Implements BrimeDor.Office.Client.Services.RequestService.Request
        
        ''' <summary>
        ''' Reads the single client endpoint configured for the Request contract; ClientBase throws
        ''' if it cannot pick exactly one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The endpoint comes from the named configuration, but the string address replaces the
        ''' configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Nothing is read from configuration here, so binding and address must be complete.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function Create(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData Implements BrimeDor.Office.Client.Services.RequestService.Request.Create
            Return MyBase.Channel.Create(data)
        End Function
        
        Public Function Retrieve(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData Implements BrimeDor.Office.Client.Services.RequestService.Request.Retrieve
            Return MyBase.Channel.Retrieve(data)
        End Function
        
        ''' <summary>
        ''' Update and Delete return nothing; a service fault reaches the caller as an exception
        ''' thrown by the channel call.
        ''' </summary>
        Public Sub Update(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) Implements BrimeDor.Office.Client.Services.RequestService.Request.Update
            MyBase.Channel.Update(data)
        End Sub
        
        Public Sub Delete(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) Implements BrimeDor.Office.Client.Services.RequestService.Request.Delete
            MyBase.Channel.Delete(data)
        End Sub
        
        Public Function OpenNew(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData Implements BrimeDor.Office.Client.Services.RequestService.Request.OpenNew
            Return MyBase.Channel.OpenNew(data)
        End Function
        
        Public Function Validate(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData Implements BrimeDor.Office.Client.Services.RequestService.Request.Validate
            Return MyBase.Channel.Validate(data)
        End Function
        
        Public Function Save(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData Implements BrimeDor.Office.Client.Services.RequestService.Request.Save
            Return MyBase.Channel.Save(data)
        End Function
        
        ''' <summary>
        ''' Unlike the other operations, this one takes RetrieveCriteria rather than RequestData and
        ''' returns the service's DataSet.
        ''' </summary>
        Public Function RetrieveSet(ByVal data As BrimeDor.Office.Client.Services.RequestService.RetrieveCriteria) As System.Data.DataSet Implements BrimeDor.Office.Client.Services.RequestService.Request.RetrieveSet
            Return MyBase.Channel.RetrieveSet(data)
        End Function
    End Class
End Namespace
