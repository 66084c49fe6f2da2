' Declares the client-side WCF contract for a remote entity service that handles BinaryData
' records. A generated client or channel factory turns it into SOAP calls. Create, Retrieve,
' OpenNew, Validate and Save each send one BinaryData and get a BinaryData back, Update and Delete
' send one and return nothing, and RetrieveSet sends query criteria and returns a DataSet. Every
' operation declares the same EntityFault fault type, so callers can handle server errors in one
' way. The interface holds no state and imposes no call order on the client.
Option Strict On
Option Explicit On


Namespace Services.BinaryService
    
    ''' <summary>
    ''' The proxy is tool-generated, so hand edits are lost when the service reference is
    ''' regenerated. ConfigurationName must match the contract name of an endpoint in the
    ''' application config, or the client cannot find its endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.erpvendor.example/services/entities/", ConfigurationName:="Services.BinaryService.Binary")>  _
    Public Interface Binary
        
        ''' <summary>
        ''' WCF dispatches on the Action and ReplyAction URIs, so they must match the server
        ''' exactly. Editing one breaks that call. An EntityFault sent by the server surfaces as
        ''' FaultException(Of EntityFault), and other faults arrive as plain FaultException.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/Create", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/CreateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/CreateEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Create(ByVal data As BinaryData) As BinaryData
        
        ''' <summary>
        ''' Retrieve sends a whole BinaryData rather than a bare key. WCF serializes arguments by
        ''' value, so the record comes back as a new object in the return value and the argument
        ''' passed in is not filled in.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/Retrieve", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/RetrieveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/RetrieveEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Retrieve(ByVal data As BinaryData) As BinaryData
        
        ''' <summary>
        ''' Update is a Sub but is not marked one-way, so it still has a ReplyAction. The caller
        ''' waits for the server's empty reply, and an EntityFault raised during the update reaches
        ''' the caller as an exception.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/Update", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/UpdateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/UpdateEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Sub Update(ByVal data As BinaryData)
        
        ''' <summary>
        ''' Delete follows the same request-reply pattern as Update, so a failed delete surfaces as
        ''' a fault on this call. Its Action URIs differ from Update's only in the operation
        ''' segment.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/Delete", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/DeleteResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/DeleteEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Sub Delete(ByVal data As BinaryData)
        
        ''' <summary>
        ''' OpenNew has the same client-side signature as Create. Only the server, reached through
        ''' the distinct Action URI, tells the two operations apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/OpenNew", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/OpenNewResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/OpenNewEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function OpenNew(ByVal data As BinaryData) As BinaryData
        
        ''' <summary>
        ''' Validate returns a BinaryData instead of a Boolean, so the outcome arrives inside that
        ''' object or as an EntityFault. The caller must read the returned instance, not the one it
        ''' sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/Validate", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/ValidateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/ValidateEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Validate(ByVal data As BinaryData) As BinaryData
        
        ''' <summary>
        ''' Save also shares Create's signature. The returned BinaryData is the only place where
        ''' server-side changes appear, because they never flow back into the argument object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/Save", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/SaveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/SaveEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Save(ByVal data As BinaryData) As BinaryData
        
        ''' <summary>
        ''' RetrieveSet takes RetrieveCriteria instead of BinaryData and returns an untyped DataSet,
        ''' not BinaryData objects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/Binary/RetrieveSet", ReplyAction:="http://www.erpvendor.example/services/entities/Binary/RetrieveSetResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/Binary/RetrieveSetEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function RetrieveSet(ByVal data As RetrieveCriteria) As System.Data.DataSet
    End Interface
    
End Namespace
