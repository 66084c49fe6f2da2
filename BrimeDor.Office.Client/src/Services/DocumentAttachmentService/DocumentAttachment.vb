' Declares the request-reply operations of the document attachment service, which
' DocumentAttachmentClient implements by handing each call to a channel of this interface, so an
' operation added or changed here must be matched in the client. All of them but RetrieveSet send
' a DocumentAttachmentData record, and those that return a value send back a record of the same
' type. RetrieveSet instead takes a RetrieveCriteria and answers with a DataSet of matching
' records. Each operation declares EntityFault, so a fault of that type reaches the caller as
' FaultException(Of EntityFault), while other failures arrive as plain faults or communication
' exceptions.
Option Strict On
Option Explicit On


Namespace Services.DocumentAttachmentService
    
    ''' <summary>
    ''' This contract has the same operations as the Binary contract, under the DocumentAttachment
    ''' path. Its ConfigurationName ties it to its own endpoint entry in config, separate from
    ''' Binary's.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.erpvendor.example/services/entities/", ConfigurationName:="Services.DocumentAttachmentService.DocumentAttachment")>  _
    Public Interface DocumentAttachment
        
        ''' <summary>
        ''' Each Action is the service namespace followed by DocumentAttachment/ and the operation
        ''' name. ReplyAction adds Response, and the fault action adds EntityFaultFault; for
        ''' example: Save, SaveResponse, SaveEntityFaultFault. The server must use the same strings,
        ''' or the call fails.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/Create", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/CreateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/CreateEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Create(ByVal data As DocumentAttachmentData) As DocumentAttachmentData
        
        ''' <summary>
        ''' The record to look up goes out as a whole DocumentAttachmentData, and what the service
        ''' finds comes back as a separate instance of the same type rather than being written into
        ''' the argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/Retrieve", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/RetrieveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/RetrieveEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Retrieve(ByVal data As DocumentAttachmentData) As DocumentAttachmentData
        
        ''' <summary>
        ''' Update declares no return value but is not marked IsOneWay, so the caller still blocks
        ''' until the service replies, and a declared EntityFault still reaches the calling code.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/Update", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/UpdateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/UpdateEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Sub Update(ByVal data As DocumentAttachmentData)
        
        ''' <summary>
        ''' Delete has the same shape as Update: no result, a full reply, and its fault action keeps
        ''' the operation name in the middle, as in DeleteEntityFaultFault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/Delete", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/DeleteResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/DeleteEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Sub Delete(ByVal data As DocumentAttachmentData)
        
        ''' <summary>
        ''' OpenNew sends and returns a record like Create; the contract fixes only the message
        ''' shapes, and the values the service fills in on the returned record are not set here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/OpenNew", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/OpenNewResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/OpenNewEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function OpenNew(ByVal data As DocumentAttachmentData) As DocumentAttachmentData
        
        ''' <summary>
        ''' Validate returns a record, so any values the service sets or changes come back in the
        ''' result; the argument the caller passed is serialized out and is never updated by the
        ''' call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/Validate", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/ValidateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/ValidateEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Validate(ByVal data As DocumentAttachmentData) As DocumentAttachmentData
        
        ''' <summary>
        ''' Save returns the record as the service holds it after saving, and callers should use
        ''' that result, because the instance they sent is left as it was.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/Save", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/SaveResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/SaveEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function Save(ByVal data As DocumentAttachmentData) As DocumentAttachmentData
        
        ''' <summary>
        ''' RetrieveSet is the only operation whose argument and result are not
        ''' DocumentAttachmentData. Its DataSet is the contract class declared in this same
        ''' namespace, which takes precedence over any imported type of that name, and its Entities
        ''' array holds the matched records.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/RetrieveSet", ReplyAction:="http://www.erpvendor.example/services/entities/DocumentAttachment/RetrieveSetResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(EntityFault), Action:="http://www.erpvendor.example/services/entities/DocumentAttachment/RetrieveSetEntityFaultFault", Name:="EntityFault", [Namespace]:="http://www.erpvendor.example/schemas/faults/")>  _
        Function RetrieveSet(ByVal data As RetrieveCriteria) As DataSet
    End Interface
    
End Namespace
