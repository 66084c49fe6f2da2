' Declares the contract the client uses to call a remote request service. It offers the same eight
' operations as the other entity contracts, with RequestData records and a RetrieveCriteria query.
' Each call is sent with its Action header and completes only when a message with the matching
' ReplyAction comes back. Service errors come back as FaultException of this namespace's
' EntityFault. RetrieveSet here returns the framework System.Data.DataSet rather than a
' service-specific DataSet type. The interface carries no state.
Imports System.ServiceModel


Namespace Services.RequestService
    
    ''' <summary>
    ''' The endpoint configuration must name this contract by the ConfigurationName value. The
    ''' namespace determines the XML names the service expects on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.mimelor.com/services/entities/", ConfigurationName:="Services.RequestService.Request")>  _
    Public Interface Request
        
        ''' <summary>
        ''' Create's fault Action is complete in the first string, with an empty second piece, so
        ''' the joined text is CreateEntityFaultFault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/Create", ReplyAction:="http://www.mimelor.com/services/entities/Request/CreateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/CreateEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Create(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData
        
        ''' <summary>
        ''' Retrieve sends a RequestData record and returns a separate deserialized record. The
        ''' argument is not updated in place.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/Retrieve", ReplyAction:="http://www.mimelor.com/services/entities/Request/RetrieveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/RetrieveEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Retrieve(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData
        
        ''' <summary>
        ''' Update returns nothing but is still request-reply. The caller waits for the reply, and
        ''' errors surface as EntityFault exceptions.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/Update", ReplyAction:="http://www.mimelor.com/services/entities/Request/UpdateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/UpdateEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Update(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData)
        
        ''' <summary>
        ''' Delete behaves like Update, so callers that must tolerate a missing record have to
        ''' handle the fault themselves.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/Delete", ReplyAction:="http://www.mimelor.com/services/entities/Request/DeleteResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/DeleteEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Delete(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData)
        
        ''' <summary>
        ''' OpenNew returns RequestData. Callers should continue with the returned instance, since
        ''' it is the one that holds the service's values.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/OpenNew", ReplyAction:="http://www.mimelor.com/services/entities/Request/OpenNewResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/OpenNewEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function OpenNew(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData
        
        ''' <summary>
        ''' Validate reports through the returned record or through EntityFault. The signature has
        ''' no separate result flag.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/Validate", ReplyAction:="http://www.mimelor.com/services/entities/Request/ValidateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/ValidateEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Validate(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData
        
        ''' <summary>
        ''' Save, Create and Update are told apart on the wire only by their Action strings, so
        ''' these must stay exactly as the service defines them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/Save", ReplyAction:="http://www.mimelor.com/services/entities/Request/SaveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/SaveEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Save(ByVal data As BrimeDor.Office.Client.Services.RequestService.RequestData) As BrimeDor.Office.Client.Services.RequestService.RequestData
        
        ''' <summary>
        ''' RetrieveSet returns System.Data.DataSet, unlike the other contracts. Callers can use
        ''' framework DataSet members on the result directly, with no conversion from a
        ''' service-specific type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Request/RetrieveSet", ReplyAction:="http://www.mimelor.com/services/entities/Request/RetrieveSetResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.RequestService.EntityFault), Action:="http://www.mimelor.com/services/entities/Request/RetrieveSetEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function RetrieveSet(ByVal data As BrimeDor.Office.Client.Services.RequestService.RetrieveCriteria) As System.Data.DataSet
    End Interface
    
End Namespace
