' Declares the contract the client uses to call a remote document management service. Records
' travel as DocumentManagementData, and queries travel as RetrieveCriteria. A proxy or channel
' built on this interface turns each call into a SOAP message, with the Action string on the
' method as its header. The service dispatches on that header, so every Action and ReplyAction
' must match the service side character for character. Each operation lists EntityFault as a typed
' fault, so a service error reaches the caller as a FaultException of EntityFault. The interface
' holds no state, and the caller chooses the order of calls.
Imports System.ServiceModel


Namespace Services.DocumentService
    
    ''' <summary>
    ''' WCF matches on these explicit values, not on the interface name. Namespace sets the XML
    ''' names used on the wire. ConfigurationName is the text an endpoint's contract setting in the
    ''' application configuration must hold for the client to find its address and binding. Renaming
    ''' the interface changes neither value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.mimelor.com/services/entities/", ConfigurationName:="Services.DocumentService.DocumentManagement")>  _
    Public Interface DocumentManagement
        
        ''' <summary>
        ''' The record is serialized on the way out, so changes the service makes are never written
        ''' back into the argument. Only the returned DocumentManagementData reflects them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/Create", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/CreateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/CreateEntityFaultFaul"& _ 
            "t", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Create(ByVal data As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData) As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData
        
        ''' <summary>
        ''' Retrieve uses the same record type for input and output. Which fields the service treats
        ''' as the lookup key is decided by the service, not by this declaration.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/Retrieve", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/RetrieveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/RetrieveEntityFaultFau"& _ 
            "lt", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Retrieve(ByVal data As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData) As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData
        
        ''' <summary>
        ''' Update has no return value but is not marked one-way. The call still waits for the
        ''' UpdateResponse reply and can still raise EntityFault; it just hands no data back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/Update", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/UpdateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/UpdateEntityFaultFaul"& _ 
            "t", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Update(ByVal data As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData)
        
        ''' <summary>
        ''' Delete is request-reply like Update, so a failed delete surfaces as an exception at the
        ''' call. The two fault Action pieces join to DeleteEntityFaultFault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/Delete", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/DeleteResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/DeleteEntityFault"& _ 
            "Fault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Delete(ByVal data As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData)
        
        ''' <summary>
        ''' OpenNew, Validate and Save each return a fresh record built from the reply message. A
        ''' caller that keeps working with the object it passed in will not see what the service set
        ''' on it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/OpenNew", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/OpenNewResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/OpenNewEntityFault"& _ 
            "Fault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function OpenNew(ByVal data As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData) As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData
        
        ''' <summary>
        ''' Validate returns a record rather than a Boolean. Whatever it reports travels inside the
        ''' returned DocumentManagementData, or as an EntityFault when the service rejects the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/Validate", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/ValidateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/ValidateEntityFault"& _ 
            "Fault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Validate(ByVal data As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData) As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData
        
        ''' <summary>
        ''' Save has its own Action, separate from Create and Update, so the service can route it to
        ''' separate handling. Its fault Action joins to SaveEntityFaultFault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/Save", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/SaveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/SaveEntityFaultFa"& _ 
            "ult", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Save(ByVal data As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData) As BrimeDor.Office.Client.Services.DocumentService.DocumentManagementData
        
        ''' <summary>
        ''' RetrieveSet is the only operation that takes RetrieveCriteria. It returns the DataSet
        ''' type declared in this service's namespace, not System.Data.DataSet, so code expecting
        ''' the framework type needs a conversion.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentManagement/RetrieveSet", ReplyAction:="http://www.mimelor.com/services/entities/DocumentManagement/RetrieveSetResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentManagement/RetrieveSetEntityFault"& _ 
            "Fault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function RetrieveSet(ByVal data As BrimeDor.Office.Client.Services.DocumentService.RetrieveCriteria) As BrimeDor.Office.Client.Services.DocumentService.DataSet
    End Interface
    
End Namespace
