' Declares the contract for a metadata service. Retrieve looks up one entity by a string name, and
' DefinedEntities lists the entities the service knows about. Neither operation declares a typed
' fault, so service errors arrive as untyped faults rather than FaultException of EntityFault.
Imports System.ServiceModel


Namespace Services.MetadataService
    
    ''' <summary>
    ''' This contract's namespace differs from the entity services' namespace, so its XML names and
    ''' the configuration entry named by ConfigurationName are separate from theirs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.mimelor.com/services/metadata/", ConfigurationName:="Services.MetadataService.entities")>  _
    Public Interface entities
        
        ''' <summary>
        ''' The entity name is sent as a plain string, and matching it against known entities
        ''' happens on the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/metadata/entities/Retrieve", ReplyAction:="http://www.mimelor.com/services/metadata/entities/RetrieveRespons"& _ 
            "e")>  _
        Function Retrieve(ByVal entity As String) As BrimeDor.Office.Client.Services.MetadataService.MetadataEntity
        
        ''' <summary>
        ''' DefinedEntities takes no input and returns an array, which is deserialized fresh on each
        ''' call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://www.mimelor.com/services/metadata/entities/DefinedEntities", ReplyAction:="http://www.mimelor.com/services/metadata/entities/DefinedEntit"& _ 
            "iesResponse")>  _
        Function DefinedEntities() As BrimeDor.Office.Client.Services.MetadataService.DefinedEntity()
    End Interface
    
End Namespace
