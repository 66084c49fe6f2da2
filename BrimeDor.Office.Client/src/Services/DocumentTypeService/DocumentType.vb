' Declares the contract the client uses to call a remote document type service. Its operation set
' matches the document management contract, but it exchanges DocumentTypeData and this namespace's
' own RetrieveCriteria, DataSet and EntityFault types. Each method's Action string is the SOAP
' header the service dispatches on, and its ReplyAction is the header expected on the answer. A
' mismatch on either side means the call fails instead of reaching the intended operation. The
' interface is stateless and imposes no order of calls.
Imports System.ServiceModel


Namespace Services.DocumentTypeService
    
    ''' <summary>
    ''' ConfigurationName is the value an endpoint's contract setting must carry. Changing it
    ''' without changing the configuration leaves the client with no endpoint for this contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.mimelor.com/services/entities/", ConfigurationName:="Services.DocumentTypeService.DocumentType")>  _
    Public Interface DocumentType
        
        ''' <summary>
        ''' The EntityFault type here is the one in the DocumentTypeService namespace. It is
        ''' distinct from the same-named type in the other service namespaces, so a catch for
        ''' FaultException of one does not catch the others.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/Create", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/CreateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/CreateEntityFaultFau"& _ 
            "lt", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Create(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData
        
        ''' <summary>
        ''' Retrieve sends a whole DocumentTypeData record and gets back a newly deserialized
        ''' record. The argument object is not updated by the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/Retrieve", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/RetrieveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/RetrieveEntityFaultF"& _ 
            "ault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Retrieve(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData
        
        ''' <summary>
        ''' Update and Delete are Subs but still request-reply. The caller blocks until the reply
        ''' arrives, and service errors surface as EntityFault exceptions.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/Update", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/UpdateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/UpdateEntityFaultFa"& _ 
            "ult", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Update(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData)
        
        ''' <summary>
        ''' The Delete fault Action pieces join to DeleteEntityFaultFault, matching the
        ''' operation-plus-EntityFaultFault pattern used by every operation in this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/Delete", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/DeleteResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/DeleteEntityFaultFa"& _ 
            "ult", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Delete(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData)
        
        ''' <summary>
        ''' OpenNew takes a record and returns one. The returned instance carries the service's
        ''' result, so callers should use it rather than their input.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/OpenNew", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/OpenNewResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/OpenNewEntityFault"& _ 
            "Fault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function OpenNew(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData
        
        ''' <summary>
        ''' Validate reports through its returned DocumentTypeData or through EntityFault. There is
        ''' no separate success flag in the signature.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/Validate", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/ValidateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/ValidateEntityFault"& _ 
            "Fault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Validate(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData
        
        ''' <summary>
        ''' Save is distinct from Create and Update on the wire because each has its own Action.
        ''' Swapping the strings would send a call to a different service operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/Save", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/SaveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/SaveEntityFaultFa"& _ 
            "ult", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Save(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData) As BrimeDor.Office.Client.Services.DocumentTypeService.DocumentTypeData
        
        ''' <summary>
        ''' The result is this namespace's DataSet type, not the framework's System.Data.DataSet.
        ''' Its shape is whatever that type defines.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/DocumentType/RetrieveSet", ReplyAction:="http://www.mimelor.com/services/entities/DocumentType/RetrieveSetResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.DocumentTypeService.EntityFault), Action:="http://www.mimelor.com/services/entities/DocumentType/RetrieveSetEntityFault"& _ 
            "Fault", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function RetrieveSet(ByVal data As BrimeDor.Office.Client.Services.DocumentTypeService.RetrieveCriteria) As BrimeDor.Office.Client.Services.DocumentTypeService.DataSet
    End Interface
    
End Namespace
