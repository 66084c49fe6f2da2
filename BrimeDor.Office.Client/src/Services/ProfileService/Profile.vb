' Declares the contract the client uses to call a remote profile service through WCF. Records
' travel as ProfileData, and queries travel as RetrieveCriteria. Every operation sends a SOAP
' message tagged with its Action string and waits for the matching ReplyAction, including the
' Subs. Each one declares this namespace's EntityFault as a typed fault, so service errors arrive
' as FaultException of EntityFault. The interface keeps no state between calls.
Imports System.ServiceModel


Namespace Services.ProfileService
    
    ''' <summary>
    ''' ConfigurationName must equal the contract value on the endpoint in the application
    ''' configuration, or the client cannot locate an address and binding for this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.mimelor.com/services/entities/", ConfigurationName:="Services.ProfileService.Profile")>  _
    Public Interface Profile
        
        ''' <summary>
        ''' Here the fault Action is complete in the first string and the second piece is empty, so
        ''' the joined value is CreateEntityFaultFault. Adding text to either piece changes the
        ''' header the client expects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/Create", ReplyAction:="http://www.mimelor.com/services/entities/Profile/CreateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/CreateEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Create(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData
        
        ''' <summary>
        ''' Retrieve returns a new ProfileData deserialized from the reply. Changes made on the
        ''' service are not reflected in the object the caller passed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/Retrieve", ReplyAction:="http://www.mimelor.com/services/entities/Profile/RetrieveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/RetrieveEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Retrieve(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData
        
        ''' <summary>
        ''' Update is not one-way, so the call waits for UpdateResponse and a rejected update throws
        ''' rather than failing silently.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/Update", ReplyAction:="http://www.mimelor.com/services/entities/Profile/UpdateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/UpdateEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Update(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData)
        
        ''' <summary>
        ''' Delete follows the same request-reply rule as Update, and its fault Action is complete
        ''' in the first string as well.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/Delete", ReplyAction:="http://www.mimelor.com/services/entities/Profile/DeleteResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/DeleteEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Sub Delete(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData)
        
        ''' <summary>
        ''' Unlike its neighbours, OpenNew splits its fault Action mid-word. The joined text,
        ''' OpenNewEntityFaultFault, still follows the same pattern.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/OpenNew", ReplyAction:="http://www.mimelor.com/services/entities/Profile/OpenNewResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/OpenNewEntityFaultFa"& _ 
            "ult", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function OpenNew(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData
        
        ''' <summary>
        ''' Validate returns ProfileData, so any outcome besides an EntityFault has to be read from
        ''' the returned record.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/Validate", ReplyAction:="http://www.mimelor.com/services/entities/Profile/ValidateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/ValidateEntityFaultFa"& _ 
            "ult", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Validate(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData
        
        ''' <summary>
        ''' Save has its own Action, so the service can treat it apart from Create and Update. Keep
        ''' this string unchanged to reach the same service operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/Save", ReplyAction:="http://www.mimelor.com/services/entities/Profile/SaveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/SaveEntityFaultFault"& _ 
            "", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function Save(ByVal data As BrimeDor.Office.Client.Services.ProfileService.ProfileData) As BrimeDor.Office.Client.Services.ProfileService.ProfileData
        
        ''' <summary>
        ''' RetrieveSet returns this namespace's DataSet type, not System.Data.DataSet. Its fault
        ''' Action pieces join to RetrieveSetEntityFaultFault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/entities/Profile/RetrieveSet", ReplyAction:="http://www.mimelor.com/services/entities/Profile/RetrieveSetResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(BrimeDor.Office.Client.Services.ProfileService.EntityFault), Action:="http://www.mimelor.com/services/entities/Profile/RetrieveSetEntityFaultFa"& _ 
            "ult", Name:="EntityFault", Namespace:="http://www.mimelor.com/schemas/faults/")>  _
        Function RetrieveSet(ByVal data As BrimeDor.Office.Client.Services.ProfileService.RetrieveCriteria) As BrimeDor.Office.Client.Services.ProfileService.DataSet
    End Interface
    
End Namespace
