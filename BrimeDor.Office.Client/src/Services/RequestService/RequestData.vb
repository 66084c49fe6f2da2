' Holds one request record for exchange with the request service, as a single class with a private
' backing field and a public property for each value, plus change notification. Data reaches an
' instance by two paths. The data contract serializer reads and writes the properties and goes
' through each setter. The binary formatter reads and writes the private fields directly, so it
' bypasses the setters and raises no events. Every data setter follows the same steps: compare
' with the stored value, assign, then call RaisePropertyChanged with the property's own name. No
' member here derives, converts or validates another, so related values such as codes and
' descriptions, or planned and realized figures, must be kept consistent by the caller or the
' service.
Namespace Services.RequestService

#Region " Contracts "

''' <summary>
''' One request record as exchanged with the request service. The data contract serializer works
''' from the DataMember properties below, and the binary formatter, enabled by Serializable, works
''' from the private fields. Each path has its own version rules, given on the fields and
''' properties. The Name and Namespace on the next attribute are what the XML carries, so the
''' service must use the same pair. Renaming the class leaves the wire name as it is. Changing Name
''' or Namespace stops every incoming element from matching.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContractAttribute(Name:="RequestData", [Namespace]:="http://www.mimelor.com/schemas/entities/"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.SerializableAttribute()> _
Public Class RequestData : Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds the elements the data contract serializer read but could not match to any member, so a
    ''' read-then-write round trip sends them back unchanged. NonSerialized keeps this field out of
    ''' the binary formatter, so a binary round trip drops them. Only the data contract path carries
    ''' them, through ExtensionData.
    ''' </summary>
    <System.NonSerialized()> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets the binary formatter read a stream that lacks this field and leave it at
    ''' its default instead of failing. Every field has it except InvoiceTo, Priority, RequestType,
    ''' RequestTypeCategory and SecurityLevel, and those five are the members marked IsRequired. The
    ''' binary formatter matches fields by name. Renaming a field breaks reading any stream written
    ''' under the old name, even though the XML name, which comes from the property, stays the same.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountCodeField As EntityString

    ''' <summary>
    ''' Backing store for AccountContactEmail. Only that property's getter and setter touch it, plus
    ''' the binary formatter, which reads and writes it under this exact field name.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountContactEmailField As EntityString

    ''' <summary>
    ''' Holds the contact's EntityGuid. A binary read restores it straight into the field, so no
    ''' AccountContactID change event fires for a record rebuilt that way.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountContactIDField As EntityGuid

    ''' <summary>
    ''' Job title text of the contact. It changes only when its own property is set or when a whole
    ''' record is read.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountContactJobTitleField As EntityString

    ''' <summary>
    ''' Contact name text, stored apart from the contact ID. A binary stream that lacks this field
    ''' leaves it at its default, because of OptionalField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountContactNameField As EntityString

    ''' <summary>
    ''' Country text for the account. It is an EntityString like the other account descriptors, and
    ''' nothing looks it up from AccountIDField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountCountryField As EntityString

    ''' <summary>
    ''' The account's EntityGuid. The binary formatter names it AccountIDField and the data contract
    ''' serializer names it AccountID, so the two paths label the same value differently.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountIDField As EntityGuid

    ''' <summary>
    ''' Account name text behind AccountName, set independently of the account ID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountNameField As EntityString

    ''' <summary>
    ''' Reseller EntityGuid, separate from AccountIDField. The two may hold unrelated values, and
    ''' nothing compares them.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountResellerIDField As EntityGuid

    ''' <summary>
    ''' Status text behind AccountStatus. Its numeric term is kept in the next field.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountStatusField As EntityString

    ''' <summary>
    ''' Numeric term for the account status. It is typed EntityInteger, while the status text beside
    ''' it is an EntityString.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountStatusTermIDField As EntityInteger

    ''' <summary>
    ''' Account type text. Its numeric counterpart is AccountTypeTermIDField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountTypeField As EntityString

    ''' <summary>
    ''' Numeric term for the account type. It changes only through AccountTypeTermID or a
    ''' whole-record read.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AccountTypeTermIDField As EntityInteger

    ''' <summary>
    ''' Amount fields hold values in several currencies side by side. This class converts none of
    ''' them into another.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountField As EntityDouble

    ''' <summary>
    ''' The amount in company code currency, stored beside AmountField with no conversion link
    ''' between them.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountCompanyCodeCurrencyField As EntityDouble

    ''' <summary>
    ''' First of five EntityDouble free slots. Nothing in this class gives these slots a fixed
    ''' meaning or reads them.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountFreeField1Field As EntityDouble

    ''' <summary>
    ''' Second amount free slot, independent of the other four.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountFreeField2Field As EntityDouble

    ''' <summary>
    ''' Third amount free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountFreeField3Field As EntityDouble

    ''' <summary>
    ''' Fourth amount free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountFreeField4Field As EntityDouble

    ''' <summary>
    ''' Fifth and last amount free slot. The numbering runs only from 1 to 5, so ordinal and numeric
    ''' order agree here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountFreeField5Field As EntityDouble

    ''' <summary>
    ''' Price list amount, held beside the entered Amount and never computed from it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountPricelistField As EntityDouble

    ''' <summary>
    ''' Price list amount in company code currency, a separate value from AmountPricelistField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountPricelistCompanyCodeCurrencyField As EntityDouble

    ''' <summary>
    ''' Realized counterpart of AmountField, stored separately and supplied by the caller or the
    ''' service.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountRealizedField As EntityDouble

    ''' <summary>
    ''' Realized amount in company code currency.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountRealizedCompanyCodeCurrencyField As EntityDouble

    ''' <summary>
    ''' Realized price list amount.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountRealizedPricelistField As EntityDouble

    ''' <summary>
    ''' The name uses CompCode where the sibling members spell out CompanyCode. The property and the
    ''' wire element share that short form, so a search by either spelling must allow for the other.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private AmountRealizedPricelistCompCodeCurrencyField As EntityDouble

    ''' <summary>
    ''' A date, while Approver below is an integer. The two are separate fields with nothing tying
    ''' them together.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ApprovedField As EntityDateTime

    ''' <summary>
    ''' Integer for the approver. It is typed EntityInteger, as are Creator, Modifier, Processor,
    ''' Realizer and Rejecter.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ApproverField As EntityInteger

    ''' <summary>
    ''' Approver display name as text. It is not looked up from ApproverField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ApproverFullnameField As EntityString

    ''' <summary>
    ''' EntityGuid that groups this request with a batch. Nothing in this class reads it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private BatchRequestIDField As EntityGuid

    ''' <summary>
    ''' Company code text. CompanyNameField is set on its own.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CompanyCodeField As EntityString

    ''' <summary>
    ''' Company name text, independent of CompanyCodeField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CompanyNameField As EntityString

    ''' <summary>
    ''' Creation date. Nothing stamps it on construction: the class declares no constructor, no
    ''' field has an initializer, and the data contract serializer does not run constructors anyway.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CreatedDateField As EntityDateTime

    ''' <summary>
    ''' Integer for the creator, independent of the name text that follows.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CreatorField As EntityInteger

    ''' <summary>
    ''' Creator display name.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CreatorFullnameField As EntityString

    ''' <summary>
    ''' Currency code text for the entered amounts.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CurrencyCodeField As EntityString

    ''' <summary>
    ''' Currency code for the price list amounts, separate from CurrencyCodeField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CurrencyCodePricelistField As EntityString

    ''' <summary>
    ''' Currency code for the realized amounts.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CurrencyCodeRealizedField As EntityString

    ''' <summary>
    ''' Currency code for the realized price list amounts.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CurrencyCodeRealizedPricelistField As EntityString

    ''' <summary>
    ''' Description text of the currency, not derived from CurrencyCodeField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CurrencyDescriptionField As EntityString

    ''' <summary>
    ''' Description text of the realized currency.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private CurrencyDescriptionRealizedField As EntityString

    ''' <summary>
    ''' First of five EntityDateTime free slots, each with its own property and event.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DateFreeField1Field As EntityDateTime

    ''' <summary>
    ''' Second date free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DateFreeField2Field As EntityDateTime

    ''' <summary>
    ''' Third date free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DateFreeField3Field As EntityDateTime

    ''' <summary>
    ''' Fourth date free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DateFreeField4Field As EntityDateTime

    ''' <summary>
    ''' Fifth date free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DateFreeField5Field As EntityDateTime

    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DescriptionField As EntityString

    ''' <summary>
    ''' Creation date of the linked document. It is distinct from CreatedDateField, and the two are
    ''' stored and set separately.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DocumentCreationDateField As EntityDateTime

    ''' <summary>
    ''' Creator name text of the linked document.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DocumentCreatorFullnameField As EntityString

    ''' <summary>
    ''' EntityGuid of the linked document.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DocumentIDField As EntityGuid

    ''' <summary>
    ''' Subject text of the linked document.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DocumentSubjectField As EntityString

    ''' <summary>
    ''' Day and hour durations are kept in separate fields. Neither is derived from the other here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DurationInDayField As EntityDouble

    ''' <summary>
    ''' Realized duration in days, kept apart from the planned DurationInDayField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DurationInDayRealizedField As EntityDouble

    ''' <summary>
    ''' Planned duration in hours. No conversion joins it to the day figure.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DurationInHourField As EntityDouble

    ''' <summary>
    ''' Realized duration in hours.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private DurationInHourRealizedField As EntityDouble

    ''' <summary>
    ''' EntityBoolean flag behind EarlyInvoicing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private EarlyInvoicingField As EntityBoolean

    ''' <summary>
    ''' End date. It is never compared with StartDateField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private EndDateField As EntityDateTime

    ''' <summary>
    ''' Realized end date, independent of the planned EndDateField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private EndDateRealizedField As EntityDateTime

    ''' <summary>
    ''' Holds an EntityGuid even though the name lacks the ID suffix used on other GUID members. Its
    ''' text counterpart is FinancialEntryDescriptionField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private FinancialEntryField As EntityGuid

    ''' <summary>
    ''' Description text for the financial entry, set independently of the GUID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private FinancialEntryDescriptionField As EntityString

    ''' <summary>
    ''' EntityBoolean flag behind GenerateTransactions. Nothing in this class acts on it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GenerateTransactionsField As EntityBoolean

    ''' <summary>
    ''' First of ten EntityGuid free slots. In declaration order, slot 10 follows slot 1, mirroring
    ''' the wire order of the properties.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField1Field As EntityGuid

    ''' <summary>
    ''' Declared right after GuidFreeField1Field. For binary serialization the declaration order has
    ''' no effect, because fields are matched by name.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField10Field As EntityGuid

    ''' <summary>
    ''' Second GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField2Field As EntityGuid

    ''' <summary>
    ''' Third GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField3Field As EntityGuid

    ''' <summary>
    ''' Fourth GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField4Field As EntityGuid

    ''' <summary>
    ''' Fifth GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField5Field As EntityGuid

    ''' <summary>
    ''' Sixth GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField6Field As EntityGuid

    ''' <summary>
    ''' Seventh GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField7Field As EntityGuid

    ''' <summary>
    ''' Eighth GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField8Field As EntityGuid

    ''' <summary>
    ''' Ninth GUID free slot, the last one in declaration order.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private GuidFreeField9Field As EntityGuid

    ''' <summary>
    ''' No OptionalField here, so the binary formatter throws when a stream lacks this field. This
    ''' pairs with IsRequired on the InvoiceTo property, so both serialization paths demand the
    ''' value.
    ''' </summary>
    Private InvoiceToField As EntityInteger

    ''' <summary>
    ''' Backing store for IsDocumentApproval. It holds an EntityInteger, not an EntityBoolean.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private IsDocumentApprovalField As EntityInteger

    ''' <summary>
    ''' EntityBoolean flag behind IsDocumentReceived.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private IsDocumentReceivedField As EntityBoolean

    ''' <summary>
    ''' EntityBoolean flag. Nothing in this class runs a free field calculation, whatever the flag
    ''' holds.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private IsValidateFreeFieldCalculationField As EntityBoolean

    ''' <summary>
    ''' Integer for the first item assortment. The members ending in 2 form a second, parallel set.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ItemAssortmentField As EntityInteger

    ''' <summary>
    ''' Second assortment, independent of ItemAssortmentField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ItemAssortment2Field As EntityInteger

    ''' <summary>
    ''' Item code text. ItemDescriptionField is not derived from it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ItemCodeField As EntityString

    ''' <summary>
    ''' Second item code, with its own description in ItemDescription2Field.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ItemCode2Field As EntityString

    ''' <summary>
    ''' Item description text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ItemDescriptionField As EntityString

    ''' <summary>
    ''' Second item description.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ItemDescription2Field As EntityString

    ''' <summary>
    ''' EntityGuid tied to the request comments. PrepareDownloadRequestCommentsField is a separate
    ''' flag.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private MessageIDRequestCommentsField As EntityGuid

    ''' <summary>
    ''' EntityGuid tied to the workflow comments.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private MessageIDWorkflowCommentsField As EntityGuid

    ''' <summary>
    ''' Modification date. It changes only when ModifiedDate itself is set or a record is read.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ModifiedDateField As EntityDateTime

    ''' <summary>
    ''' Integer for the last modifier.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ModifierField As EntityInteger

    ''' <summary>
    ''' Display name of the last modifier.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ModifierFullnameField As EntityString

    ''' <summary>
    ''' First of five EntityInteger free slots.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NumberFreeField1Field As EntityInteger

    ''' <summary>
    ''' Second number free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NumberFreeField2Field As EntityInteger

    ''' <summary>
    ''' Third number free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NumberFreeField3Field As EntityInteger

    ''' <summary>
    ''' Fourth number free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NumberFreeField4Field As EntityInteger

    ''' <summary>
    ''' Fifth number free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private NumberFreeField5Field As EntityInteger

    ''' <summary>
    ''' Opportunity ID as an EntityInteger, unlike the GUID-typed IDs such as AccountID and
    ''' RequestID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private OpportunityIDField As EntityInteger

    ''' <summary>
    ''' Our reference text, independent of YourReferenceField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private OurReferenceField As EntityString

    ''' <summary>
    ''' Synchronization flag held as an EntityString rather than an EntityBoolean, despite "Flag" in
    ''' its name.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private OutlookSynchronizationFlagField As EntityString

    ''' <summary>
    ''' Integer for the payment type.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PaymentTypeField As EntityInteger

    ''' <summary>
    ''' EntityBoolean flag for preparing request comments for download.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PrepareDownloadRequestCommentsField As EntityBoolean

    ''' <summary>
    ''' EntityBoolean flag for preparing workflow comments for download.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PrepareDownloadWorkflowCommentsField As EntityBoolean

    ''' <summary>
    ''' No OptionalField, matching IsRequired on Priority. A binary stream without this field fails
    ''' to read.
    ''' </summary>
    Private PriorityField As EntityInteger

    ''' <summary>
    ''' The field name is PrivateField. Only the property needs brackets, because Private is a
    ''' keyword.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PrivateField As EntityBoolean

    ''' <summary>
    ''' EntityGuid of the process flow template.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ProcessFlowTemplateIDField As EntityGuid

    ''' <summary>
    ''' Processed date.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ProcessedDateField As EntityDateTime

    ''' <summary>
    ''' Integer for the processor.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ProcessorField As EntityInteger

    ''' <summary>
    ''' Processor display name.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ProcessorFullnameField As EntityString

    ''' <summary>
    ''' Project description text, not looked up from ProjectNumberField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ProjectDescriptionField As EntityString

    ''' <summary>
    ''' Project number held as an EntityString, not as a numeric type.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ProjectNumberField As EntityString

    ''' <summary>
    ''' Purchase order number as text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private PurchaseOrderNumberField As EntityString

    ''' <summary>
    ''' Quantity as an EntityDouble.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private QuantityField As EntityDouble

    ''' <summary>
    ''' Second quantity, independent of QuantityField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private Quantity2Field As EntityDouble

    ''' <summary>
    ''' Realized quantity.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private QuantityRealizedField As EntityDouble

    ''' <summary>
    ''' Second realized quantity.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private QuantityRealized2Field As EntityDouble

    ''' <summary>
    ''' Realized date.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RealizedDateField As EntityDateTime

    ''' <summary>
    ''' Integer for the realizer.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RealizerField As EntityInteger

    ''' <summary>
    ''' Rejected date.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RejectedDateField As EntityDateTime

    ''' <summary>
    ''' Integer for the rejecter.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RejecterField As EntityInteger

    ''' <summary>
    ''' EntityGuid of a related request. Nothing checks that it differs from RequestIDField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RelatedRequestIDField As EntityGuid

    ''' <summary>
    ''' EntityGuid of the first release.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ReleaseIDField As EntityGuid

    ''' <summary>
    ''' EntityGuid of the second release.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ReleaseID2Field As EntityGuid

    ''' <summary>
    ''' Release number text, not tied to ReleaseIDField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ReleaseNumberField As EntityString

    ''' <summary>
    ''' Second release number text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ReleaseNumber2Field As EntityString

    ''' <summary>
    ''' EntityGuid identifying this request. It is never generated here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RequestIDField As EntityGuid

    ''' <summary>
    ''' Request number as an EntityInteger, separate from the GUID.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private RequestNumberField As EntityInteger

    ''' <summary>
    ''' No OptionalField, matching IsRequired on RequestType.
    ''' </summary>
    Private RequestTypeField As EntityInteger

    ''' <summary>
    ''' No OptionalField, matching IsRequired on RequestTypeCategory.
    ''' </summary>
    Private RequestTypeCategoryField As EntityInteger

    ''' <summary>
    ''' Company code of the resource, independent of CompanyCodeField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ResourceCompanyCodeField As EntityString

    ''' <summary>
    ''' Resource display name.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ResourceFullnameField As EntityString

    ''' <summary>
    ''' Resource ID as an EntityInteger.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ResourceIDField As EntityInteger

    ''' <summary>
    ''' Resource job title text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private ResourceJobTitleField As EntityString

    ''' <summary>
    ''' Sales order number as text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private SalesOrderNumberField As EntityString

    ''' <summary>
    ''' No OptionalField, matching IsRequired on SecurityLevel.
    ''' </summary>
    Private SecurityLevelField As EntityInteger

    ''' <summary>
    ''' First serial number text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private SerialNumberField As EntityString

    ''' <summary>
    ''' Second serial number text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private SerialNumber2Field As EntityString

    ''' <summary>
    ''' EntityGuid for the first serial number, not derived from its text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private SerialNumberIDField As EntityGuid

    ''' <summary>
    ''' EntityGuid for the second serial number.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private SerialNumberID2Field As EntityGuid

    ''' <summary>
    ''' Stage as an EntityInteger.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private StageField As EntityInteger

    ''' <summary>
    ''' Planned start date.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private StartDateField As EntityDateTime

    ''' <summary>
    ''' Realized start date.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private StartDateRealizedField As EntityDateTime

    ''' <summary>
    ''' Status as an EntityInteger. No transition rules apply here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private StatusField As EntityInteger

    ''' <summary>
    ''' Date the status last changed. It is never updated when StatusField changes.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private StatusLastChangedField As EntityDateTime

    ''' <summary>
    ''' First of fifteen EntityString free slots. The declaration order follows the ordinal name
    ''' order, not the numeric order.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField1Field As EntityString

    ''' <summary>
    ''' Slot 10, declared after slot 1 to match the property order.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField10Field As EntityString

    ''' <summary>
    ''' Text free slot 11.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField11Field As EntityString

    ''' <summary>
    ''' Text free slot 12.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField12Field As EntityString

    ''' <summary>
    ''' Text free slot 13.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField13Field As EntityString

    ''' <summary>
    ''' Text free slot 14.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField14Field As EntityString

    ''' <summary>
    ''' Text free slot 15, the last of the two-digit slots. Slot 2 follows it.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField15Field As EntityString

    ''' <summary>
    ''' Text free slot 2.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField2Field As EntityString

    ''' <summary>
    ''' Text free slot 3.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField3Field As EntityString

    ''' <summary>
    ''' Text free slot 4.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField4Field As EntityString

    ''' <summary>
    ''' Text free slot 5.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField5Field As EntityString

    ''' <summary>
    ''' Text free slot 6.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField6Field As EntityString

    ''' <summary>
    ''' Text free slot 7.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField7Field As EntityString

    ''' <summary>
    ''' Text free slot 8.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField8Field As EntityString

    ''' <summary>
    ''' Text free slot 9, the last text slot in declaration order.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TextFreeField9Field As EntityString

    ''' <summary>
    ''' Transaction mode as an EntityInteger.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TransactionModeField As EntityInteger

    ''' <summary>
    ''' Integer term for the type description.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TypeDescriptionTermIDField As EntityInteger

    ''' <summary>
    ''' EntityBoolean copy of a type flag, as described on TypeHourEntry.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TypeHourEntryField As EntityBoolean

    ''' <summary>
    ''' Second type flag.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TypeUseInBackOfficeField As EntityBoolean

    ''' <summary>
    ''' Third type flag. Nothing here performs a duration calculation.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private TypeUseWorkscheduleDurationCalculationField As EntityBoolean

    ''' <summary>
    ''' VAT code text.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private VATCodeField As EntityString

    ''' <summary>
    ''' VAT description text, not derived from VATCodeField.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private VATDescriptionField As EntityString

    ''' <summary>
    ''' First of five EntityBoolean free slots.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private YesNoFreeField1Field As EntityBoolean

    ''' <summary>
    ''' Second yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private YesNoFreeField2Field As EntityBoolean

    ''' <summary>
    ''' Third yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private YesNoFreeField3Field As EntityBoolean

    ''' <summary>
    ''' Fourth yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private YesNoFreeField4Field As EntityBoolean

    ''' <summary>
    ''' Fifth yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private YesNoFreeField5Field As EntityBoolean

    ''' <summary>
    ''' Your reference text, the last field in declaration order, matching its place last on the
    ''' wire.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()> _
    Private YourReferenceField As EntityString

    ''' <summary>
    ''' Not a DataMember, so the data contract serializer neither writes nor restores handlers. An
    ''' instance it creates starts with no listeners, and callers must attach them after reading.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The data contract serializer fills this on read with unmatched elements and writes them out
    ''' again on write. Replacing or clearing it drops those elements from the next message. Unlike
    ''' the data properties, setting it raises no PropertyChanged.
    ''' </summary>
    Public Property ExtensionData As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            ' Hands out the stored object itself. On write, the serializer uses it to emit the
            ' unmatched elements again.
            Return Me.extensionDataField
        End Get
        Set(value As System.Runtime.Serialization.ExtensionDataObject)
            ' No guard and no event. Assigning the same object again simply stores it.
            Me.extensionDataField = value
        End Set
    End Property

    ''' <summary>
    ''' The element name on the wire is the property name. With no Order set, the serializer writes
    ''' and expects members in ordinal alphabetical order. Renaming a property changes both its
    ''' element name and its place in that order, so the service side must change in step. An
    ''' element that arrives out of order is not matched to its member: it goes to ExtensionData and
    ''' the property keeps its default.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountCode() As EntityString
        Get
            ' Returns the field as it is. If a message had no AccountCode element, the setter was
            ' never called, so this returns whatever default the field was left at.
            Return AccountCodeField
        End Get
        Set(value As EntityString)
            ' The guard uses EntityString's own Equals. If that type compares by content, an equal
            ' value in a new instance raises nothing. If it compares by reference, every new
            ' instance raises an event. Skipping equal values keeps a two-way binding from echoing
            ' a change back as a fresh one.
            If Not AccountCodeField.Equals(value) Then
                ' The field is assigned before the event is raised, so a handler reading
                ' AccountCode sees the new value. If a handler throws, the new value stays in
                ' place and the exception reaches the caller of the setter.
                AccountCodeField = value
                ' The string must match the property name exactly. Listeners compare it by name,
                ' and a misspelling means the change goes unseen without any error.
                Me.RaisePropertyChanged("AccountCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' On the wire AccountContactEmail comes before AccountContactID because E sorts before I. Both
    ''' come before AccountCountry: after the shared AccountCo, the letter n sorts before u.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountContactEmail() As EntityString
        Get
            Return AccountContactEmailField
        End Get
        Set(value As EntityString)
            ' Same compare-then-assign guard as every data setter. A value that Equals the stored
            ' one returns with no assignment and no event.
            If Not AccountContactEmailField.Equals(value) Then
                ' Stores the instance passed in. If its type allows changes to its contents, later
                ' changes made through that instance bypass this setter and raise nothing.
                AccountContactEmailField = value
                ' Runs only after the guard passed, so each event here means the stored value
                ' changed as far as Equals can tell.
                Me.RaisePropertyChanged("AccountContactEmail")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The contact ID and the contact name, email and job title are separate members. Setting the
    ''' ID does not refresh the text fields, so a caller switching contacts must set each one.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountContactID() As EntityGuid
        Get
            ' Hands back the stored EntityGuid. Reading it has no side effect and raises no event.
            Return AccountContactIDField
        End Get
        Set(value As EntityGuid)
            If Not AccountContactIDField.Equals(value) Then
                AccountContactIDField = value
                Me.RaisePropertyChanged("AccountContactID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountContactJobTitle() As EntityString
        Get
            Return AccountContactJobTitleField
        End Get
        Set(value As EntityString)
            If Not AccountContactJobTitleField.Equals(value) Then
                AccountContactJobTitleField = value
                Me.RaisePropertyChanged("AccountContactJobTitle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the contact name does not touch AccountContactID, so the name and ID can disagree
    ''' until both are set.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountContactName() As EntityString
        Get
            Return AccountContactNameField
        End Get
        Set(value As EntityString)
            If Not AccountContactNameField.Equals(value) Then
                AccountContactNameField = value
                Me.RaisePropertyChanged("AccountContactName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Comes after every AccountContact member and before AccountID in wire order. After the shared
    ''' AccountCo, u follows n, and C sorts before I.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountCountry() As EntityString
        Get
            Return AccountCountryField
        End Get
        Set(value As EntityString)
            If Not AccountCountryField.Equals(value) Then
                AccountCountryField = value
                Me.RaisePropertyChanged("AccountCountry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AccountID, AccountCode, AccountName, AccountCountry, AccountStatus and AccountType are set
    ''' one by one. Nothing here keeps them consistent with each other.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountID() As EntityGuid
        Get
            Return AccountIDField
        End Get
        Set(value As EntityGuid)
            If Not AccountIDField.Equals(value) Then
                AccountIDField = value
                Me.RaisePropertyChanged("AccountID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountName() As EntityString
        Get
            Return AccountNameField
        End Get
        Set(value As EntityString)
            If Not AccountNameField.Equals(value) Then
                AccountNameField = value
                Me.RaisePropertyChanged("AccountName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AccountResellerID comes before AccountStatus on the wire, since R sorts before S.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountResellerID() As EntityGuid
        Get
            Return AccountResellerIDField
        End Get
        Set(value As EntityGuid)
            If Not AccountResellerIDField.Equals(value) Then
                AccountResellerIDField = value
                Me.RaisePropertyChanged("AccountResellerID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AccountStatus comes before AccountStatusTermID because a name that is a prefix of a longer
    ''' name sorts first.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountStatus() As EntityString
        Get
            Return AccountStatusField
        End Get
        Set(value As EntityString)
            If Not AccountStatusField.Equals(value) Then
                AccountStatusField = value
                Me.RaisePropertyChanged("AccountStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from the AccountStatus text. Changing one leaves the other as it was.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountStatusTermID() As EntityInteger
        Get
            Return AccountStatusTermIDField
        End Get
        Set(value As EntityInteger)
            If Not AccountStatusTermIDField.Equals(value) Then
                AccountStatusTermIDField = value
                Me.RaisePropertyChanged("AccountStatusTermID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AccountType follows AccountStatusTermID: after the shared AccountS and AccountT prefixes, S
    ''' sorts before T.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountType() As EntityString
        Get
            Return AccountTypeField
        End Get
        Set(value As EntityString)
            If Not AccountTypeField.Equals(value) Then
                AccountTypeField = value
                Me.RaisePropertyChanged("AccountType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from the AccountType text. Changing one leaves the other as it was.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AccountTypeTermID() As EntityInteger
        Get
            Return AccountTypeTermIDField
        End Get
        Set(value As EntityInteger)
            If Not AccountTypeTermIDField.Equals(value) Then
                AccountTypeTermIDField = value
                Me.RaisePropertyChanged("AccountTypeTermID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount, AmountCompanyCodeCurrency, AmountPricelist and the realized variants are independent
    ''' members. Setting Amount to 100 leaves AmountCompanyCodeCurrency at its previous value,
    ''' whatever the exchange rate. The caller or the service must supply each converted figure.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Amount() As EntityDouble
        Get
            Return AmountField
        End Get
        Set(value As EntityDouble)
            If Not AmountField.Equals(value) Then
                AmountField = value
                Me.RaisePropertyChanged("Amount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountCompanyCodeCurrency follows Amount on the wire because Amount is a prefix of it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountCompanyCodeCurrency() As EntityDouble
        Get
            Return AmountCompanyCodeCurrencyField
        End Get
        Set(value As EntityDouble)
            ' Changing Amount never reaches this guard. This member moves only when it is set
            ' directly.
            If Not AmountCompanyCodeCurrencyField.Equals(value) Then
                AmountCompanyCodeCurrencyField = value
                Me.RaisePropertyChanged("AmountCompanyCodeCurrency")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The five amount free fields are independent slots. No setter here reads or changes another.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountFreeField1() As EntityDouble
        Get
            Return AmountFreeField1Field
        End Get
        Set(value As EntityDouble)
            If Not AmountFreeField1Field.Equals(value) Then
                AmountFreeField1Field = value
                Me.RaisePropertyChanged("AmountFreeField1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second amount free slot. Setting it raises only AmountFreeField2.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountFreeField2() As EntityDouble
        Get
            Return AmountFreeField2Field
        End Get
        Set(value As EntityDouble)
            If Not AmountFreeField2Field.Equals(value) Then
                AmountFreeField2Field = value
                Me.RaisePropertyChanged("AmountFreeField2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third amount free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountFreeField3() As EntityDouble
        Get
            Return AmountFreeField3Field
        End Get
        Set(value As EntityDouble)
            If Not AmountFreeField3Field.Equals(value) Then
                AmountFreeField3Field = value
                Me.RaisePropertyChanged("AmountFreeField3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fourth amount free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountFreeField4() As EntityDouble
        Get
            Return AmountFreeField4Field
        End Get
        Set(value As EntityDouble)
            If Not AmountFreeField4Field.Equals(value) Then
                AmountFreeField4Field = value
                Me.RaisePropertyChanged("AmountFreeField4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fifth amount free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountFreeField5() As EntityDouble
        Get
            Return AmountFreeField5Field
        End Get
        Set(value As EntityDouble)
            If Not AmountFreeField5Field.Equals(value) Then
                AmountFreeField5Field = value
                Me.RaisePropertyChanged("AmountFreeField5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountPricelist comes after AmountFreeField5 on the wire, since F sorts before P, and before
    ''' AmountRealized, since P sorts before R.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountPricelist() As EntityDouble
        Get
            Return AmountPricelistField
        End Get
        Set(value As EntityDouble)
            If Not AmountPricelistField.Equals(value) Then
                AmountPricelistField = value
                Me.RaisePropertyChanged("AmountPricelist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Price list amount in company code currency, set on its own with its own event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountPricelistCompanyCodeCurrency() As EntityDouble
        Get
            Return AmountPricelistCompanyCodeCurrencyField
        End Get
        Set(value As EntityDouble)
            If Not AmountPricelistCompanyCodeCurrencyField.Equals(value) Then
                AmountPricelistCompanyCodeCurrencyField = value
                Me.RaisePropertyChanged("AmountPricelistCompanyCodeCurrency")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Realized amounts are kept beside the planned ones. Setting one never touches its
    ''' counterpart.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountRealized() As EntityDouble
        Get
            Return AmountRealizedField
        End Get
        Set(value As EntityDouble)
            If Not AmountRealizedField.Equals(value) Then
                AmountRealizedField = value
                Me.RaisePropertyChanged("AmountRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountRealizedCompanyCodeCurrency follows AmountRealized on the wire by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountRealizedCompanyCodeCurrency() As EntityDouble
        Get
            Return AmountRealizedCompanyCodeCurrencyField
        End Get
        Set(value As EntityDouble)
            If Not AmountRealizedCompanyCodeCurrencyField.Equals(value) Then
                AmountRealizedCompanyCodeCurrencyField = value
                Me.RaisePropertyChanged("AmountRealizedCompanyCodeCurrency")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountRealizedPricelist comes after AmountRealizedCompanyCodeCurrency, since C sorts before
    ''' P.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountRealizedPricelist() As EntityDouble
        Get
            Return AmountRealizedPricelistField
        End Get
        Set(value As EntityDouble)
            If Not AmountRealizedPricelistField.Equals(value) Then
                AmountRealizedPricelistField = value
                Me.RaisePropertyChanged("AmountRealizedPricelist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AmountRealizedPricelistCompCodeCurrency follows AmountRealizedPricelist because the shorter
    ''' name is its prefix. It is the last of the Amount members on the wire.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property AmountRealizedPricelistCompCodeCurrency() As EntityDouble
        Get
            Return AmountRealizedPricelistCompCodeCurrencyField
        End Get
        Set(value As EntityDouble)
            If Not AmountRealizedPricelistCompCodeCurrencyField.Equals(value) Then
                AmountRealizedPricelistCompCodeCurrencyField = value
                Me.RaisePropertyChanged("AmountRealizedPricelistCompCodeCurrency")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Approved, Approver and ApproverFullname are three members set in three steps, and each step
    ''' raises its own event. A listener reacting to the first event sees the other two still
    ''' holding their old values.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Approved() As EntityDateTime
        Get
            Return ApprovedField
        End Get
        Set(value As EntityDateTime)
            If Not ApprovedField.Equals(value) Then
                ApprovedField = value
                Me.RaisePropertyChanged("Approved")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Approver follows Approved on the wire: after the shared Approve, d sorts before r.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Approver() As EntityInteger
        Get
            Return ApproverField
        End Get
        Set(value As EntityInteger)
            If Not ApproverField.Equals(value) Then
                ApproverField = value
                Me.RaisePropertyChanged("Approver")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ApproverFullname follows Approver by the prefix rule. Setting it does not change Approver.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ApproverFullname() As EntityString
        Get
            Return ApproverFullnameField
        End Get
        Set(value As EntityString)
            If Not ApproverFullnameField.Equals(value) Then
                ApproverFullnameField = value
                Me.RaisePropertyChanged("ApproverFullname")
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchRequestID is the only member starting with B, so it sits between ApproverFullname and
    ''' CompanyCode.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property BatchRequestID() As EntityGuid
        Get
            Return BatchRequestIDField
        End Get
        Set(value As EntityGuid)
            ' During a data contract read the serializer assigns through this setter too, so the
            ' guard and the event call run then as well, before any caller has attached a handler.
            If Not BatchRequestIDField.Equals(value) Then
                BatchRequestIDField = value
                Me.RaisePropertyChanged("BatchRequestID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CompanyCode and CompanyName are not kept in step. Setting the code leaves the name
    ''' untouched.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CompanyCode() As EntityString
        Get
            Return CompanyCodeField
        End Get
        Set(value As EntityString)
            If Not CompanyCodeField.Equals(value) Then
                CompanyCodeField = value
                Me.RaisePropertyChanged("CompanyCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CompanyName follows CompanyCode on the wire, since C sorts before N.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CompanyName() As EntityString
        Get
            Return CompanyNameField
        End Get
        Set(value As EntityString)
            If Not CompanyNameField.Equals(value) Then
                CompanyNameField = value
                Me.RaisePropertyChanged("CompanyName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreatedDate, Creator and CreatorFullname are plain values to this class. No setter stamps
    ''' them.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CreatedDate() As EntityDateTime
        Get
            Return CreatedDateField
        End Get
        Set(value As EntityDateTime)
            If Not CreatedDateField.Equals(value) Then
                CreatedDateField = value
                Me.RaisePropertyChanged("CreatedDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creator follows CreatedDate on the wire: after the shared Creat, e sorts before o.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Creator() As EntityInteger
        Get
            Return CreatorField
        End Get
        Set(value As EntityInteger)
            If Not CreatorField.Equals(value) Then
                CreatorField = value
                Me.RaisePropertyChanged("Creator")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreatorFullname follows Creator by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CreatorFullname() As EntityString
        Get
            Return CreatorFullnameField
        End Get
        Set(value As EntityString)
            If Not CreatorFullnameField.Equals(value) Then
                CreatorFullnameField = value
                Me.RaisePropertyChanged("CreatorFullname")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CurrencyCode goes with the amount members only by name. Nothing here checks that it matches
    ''' the currency the Amount value is in.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CurrencyCode() As EntityString
        Get
            Return CurrencyCodeField
        End Get
        Set(value As EntityString)
            If Not CurrencyCodeField.Equals(value) Then
                CurrencyCodeField = value
                Me.RaisePropertyChanged("CurrencyCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CurrencyCodePricelist comes before CurrencyCodeRealized on the wire, since P sorts before R.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CurrencyCodePricelist() As EntityString
        Get
            Return CurrencyCodePricelistField
        End Get
        Set(value As EntityString)
            If Not CurrencyCodePricelistField.Equals(value) Then
                CurrencyCodePricelistField = value
                Me.RaisePropertyChanged("CurrencyCodePricelist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The realized currency code is independent of CurrencyCode. The two may differ, and no setter
    ''' compares them.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CurrencyCodeRealized() As EntityString
        Get
            Return CurrencyCodeRealizedField
        End Get
        Set(value As EntityString)
            If Not CurrencyCodeRealizedField.Equals(value) Then
                CurrencyCodeRealizedField = value
                Me.RaisePropertyChanged("CurrencyCodeRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CurrencyCodeRealizedPricelist follows CurrencyCodeRealized by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CurrencyCodeRealizedPricelist() As EntityString
        Get
            Return CurrencyCodeRealizedPricelistField
        End Get
        Set(value As EntityString)
            If Not CurrencyCodeRealizedPricelistField.Equals(value) Then
                CurrencyCodeRealizedPricelistField = value
                Me.RaisePropertyChanged("CurrencyCodeRealizedPricelist")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CurrencyDescription follows all four currency codes, since C sorts before D after the shared
    ''' Currency.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CurrencyDescription() As EntityString
        Get
            Return CurrencyDescriptionField
        End Get
        Set(value As EntityString)
            If Not CurrencyDescriptionField.Equals(value) Then
                CurrencyDescriptionField = value
                Me.RaisePropertyChanged("CurrencyDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Realized currency description, set independently of CurrencyCodeRealized.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property CurrencyDescriptionRealized() As EntityString
        Get
            Return CurrencyDescriptionRealizedField
        End Get
        Set(value As EntityString)
            If Not CurrencyDescriptionRealizedField.Equals(value) Then
                CurrencyDescriptionRealizedField = value
                Me.RaisePropertyChanged("CurrencyDescriptionRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The five date free fields are independent slots, each with its own change event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DateFreeField1() As EntityDateTime
        Get
            Return DateFreeField1Field
        End Get
        Set(value As EntityDateTime)
            If Not DateFreeField1Field.Equals(value) Then
                DateFreeField1Field = value
                Me.RaisePropertyChanged("DateFreeField1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second date free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DateFreeField2() As EntityDateTime
        Get
            Return DateFreeField2Field
        End Get
        Set(value As EntityDateTime)
            If Not DateFreeField2Field.Equals(value) Then
                DateFreeField2Field = value
                Me.RaisePropertyChanged("DateFreeField2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third date free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DateFreeField3() As EntityDateTime
        Get
            Return DateFreeField3Field
        End Get
        Set(value As EntityDateTime)
            If Not DateFreeField3Field.Equals(value) Then
                DateFreeField3Field = value
                Me.RaisePropertyChanged("DateFreeField3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fourth date free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DateFreeField4() As EntityDateTime
        Get
            Return DateFreeField4Field
        End Get
        Set(value As EntityDateTime)
            If Not DateFreeField4Field.Equals(value) Then
                DateFreeField4Field = value
                Me.RaisePropertyChanged("DateFreeField4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fifth date free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DateFreeField5() As EntityDateTime
        Get
            Return DateFreeField5Field
        End Get
        Set(value As EntityDateTime)
            If Not DateFreeField5Field.Equals(value) Then
                DateFreeField5Field = value
                Me.RaisePropertyChanged("DateFreeField5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Description follows DateFreeField5 on the wire, since a sorts before e.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Description() As EntityString
        Get
            Return DescriptionField
        End Get
        Set(value As EntityString)
            If Not DescriptionField.Equals(value) Then
                DescriptionField = value
                Me.RaisePropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DocumentCreationDate comes before DocumentCreatorFullname: after the shared DocumentCreat, i
    ''' sorts before o.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DocumentCreationDate() As EntityDateTime
        Get
            Return DocumentCreationDateField
        End Get
        Set(value As EntityDateTime)
            If Not DocumentCreationDateField.Equals(value) Then
                DocumentCreationDateField = value
                Me.RaisePropertyChanged("DocumentCreationDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Document creator name, set apart from the document's ID and date.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DocumentCreatorFullname() As EntityString
        Get
            Return DocumentCreatorFullnameField
        End Get
        Set(value As EntityString)
            If Not DocumentCreatorFullnameField.Equals(value) Then
                DocumentCreatorFullnameField = value
                Me.RaisePropertyChanged("DocumentCreatorFullname")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DocumentID and the document subject, creator and creation date are separate members. Setting
    ''' the ID does not clear or refresh the others.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DocumentID() As EntityGuid
        Get
            Return DocumentIDField
        End Get
        Set(value As EntityGuid)
            If Not DocumentIDField.Equals(value) Then
                DocumentIDField = value
                Me.RaisePropertyChanged("DocumentID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DocumentSubject() As EntityString
        Get
            Return DocumentSubjectField
        End Get
        Set(value As EntityString)
            If Not DocumentSubjectField.Equals(value) Then
                DocumentSubjectField = value
                Me.RaisePropertyChanged("DocumentSubject")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DurationInDay and DurationInHour are stored separately. Setting DurationInHour to 8 leaves
    ''' DurationInDay unchanged, because no conversion runs here.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DurationInDay() As EntityDouble
        Get
            Return DurationInDayField
        End Get
        Set(value As EntityDouble)
            If Not DurationInDayField.Equals(value) Then
                DurationInDayField = value
                Me.RaisePropertyChanged("DurationInDay")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DurationInDayRealized follows DurationInDay by the prefix rule, and both come before
    ''' DurationInHour, since D sorts before H.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DurationInDayRealized() As EntityDouble
        Get
            Return DurationInDayRealizedField
        End Get
        Set(value As EntityDouble)
            If Not DurationInDayRealizedField.Equals(value) Then
                DurationInDayRealizedField = value
                Me.RaisePropertyChanged("DurationInDayRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Planned hours. Setting DurationInHour to 8 raises only DurationInHour.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DurationInHour() As EntityDouble
        Get
            Return DurationInHourField
        End Get
        Set(value As EntityDouble)
            If Not DurationInHourField.Equals(value) Then
                DurationInHourField = value
                Me.RaisePropertyChanged("DurationInHour")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Realized hours, independent of the planned hours and of both day figures.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property DurationInHourRealized() As EntityDouble
        Get
            Return DurationInHourRealizedField
        End Get
        Set(value As EntityDouble)
            If Not DurationInHourRealizedField.Equals(value) Then
                DurationInHourRealizedField = value
                Me.RaisePropertyChanged("DurationInHourRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' EarlyInvoicing precedes EndDate on the wire, since a sorts before n.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property EarlyInvoicing() As EntityBoolean
        Get
            Return EarlyInvoicingField
        End Get
        Set(value As EntityBoolean)
            If Not EarlyInvoicingField.Equals(value) Then
                EarlyInvoicingField = value
                Me.RaisePropertyChanged("EarlyInvoicing")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here checks that EndDate falls after StartDate. Any pair of values is accepted.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property EndDate() As EntityDateTime
        Get
            Return EndDateField
        End Get
        Set(value As EntityDateTime)
            If Not EndDateField.Equals(value) Then
                EndDateField = value
                Me.RaisePropertyChanged("EndDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' EndDateRealized follows EndDate by the prefix rule. It is not checked against
    ''' StartDateRealized.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property EndDateRealized() As EntityDateTime
        Get
            Return EndDateRealizedField
        End Get
        Set(value As EntityDateTime)
            If Not EndDateRealizedField.Equals(value) Then
                EndDateRealizedField = value
                Me.RaisePropertyChanged("EndDateRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' FinancialEntry precedes FinancialEntryDescription by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property FinancialEntry() As EntityGuid
        Get
            Return FinancialEntryField
        End Get
        Set(value As EntityGuid)
            If Not FinancialEntryField.Equals(value) Then
                FinancialEntryField = value
                Me.RaisePropertyChanged("FinancialEntry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the description leaves FinancialEntry unchanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property FinancialEntryDescription() As EntityString
        Get
            Return FinancialEntryDescriptionField
        End Get
        Set(value As EntityString)
            If Not FinancialEntryDescriptionField.Equals(value) Then
                FinancialEntryDescriptionField = value
                Me.RaisePropertyChanged("FinancialEntryDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GenerateTransactions precedes all GuidFreeField members, since e sorts before u.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GenerateTransactions() As EntityBoolean
        Get
            Return GenerateTransactionsField
        End Get
        Set(value As EntityBoolean)
            If Not GenerateTransactionsField.Equals(value) Then
                GenerateTransactionsField = value
                Me.RaisePropertyChanged("GenerateTransactions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ordinal name order puts GuidFreeField10 straight after GuidFreeField1 and before
    ''' GuidFreeField2, because the character 0 sorts before 2. The serializer writes them in that
    ''' order, and the declarations here follow it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField1() As EntityGuid
        Get
            Return GuidFreeField1Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField1Field.Equals(value) Then
                GuidFreeField1Field = value
                Me.RaisePropertyChanged("GuidFreeField1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Placed between GuidFreeField1 and GuidFreeField2 to match wire order. Moving the declaration
    ''' would not change the wire order, which comes from the name alone.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField10() As EntityGuid
        Get
            Return GuidFreeField10Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField10Field.Equals(value) Then
                GuidFreeField10Field = value
                Me.RaisePropertyChanged("GuidFreeField10")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GuidFreeField2 follows GuidFreeField10 on the wire, since 1 sorts before 2.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField2() As EntityGuid
        Get
            Return GuidFreeField2Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField2Field.Equals(value) Then
                GuidFreeField2Field = value
                Me.RaisePropertyChanged("GuidFreeField2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fourth GUID free slot in wire order.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField3() As EntityGuid
        Get
            Return GuidFreeField3Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField3Field.Equals(value) Then
                GuidFreeField3Field = value
                Me.RaisePropertyChanged("GuidFreeField3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fourth of the numbered GUID slots.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField4() As EntityGuid
        Get
            Return GuidFreeField4Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField4Field.Equals(value) Then
                GuidFreeField4Field = value
                Me.RaisePropertyChanged("GuidFreeField4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fifth GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField5() As EntityGuid
        Get
            Return GuidFreeField5Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField5Field.Equals(value) Then
                GuidFreeField5Field = value
                Me.RaisePropertyChanged("GuidFreeField5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sixth GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField6() As EntityGuid
        Get
            Return GuidFreeField6Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField6Field.Equals(value) Then
                GuidFreeField6Field = value
                Me.RaisePropertyChanged("GuidFreeField6")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Seventh GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField7() As EntityGuid
        Get
            Return GuidFreeField7Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField7Field.Equals(value) Then
                GuidFreeField7Field = value
                Me.RaisePropertyChanged("GuidFreeField7")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Eighth GUID free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField8() As EntityGuid
        Get
            Return GuidFreeField8Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField8Field.Equals(value) Then
                GuidFreeField8Field = value
                Me.RaisePropertyChanged("GuidFreeField8")
            End If
        End Set
    End Property

    ''' <summary>
    ''' GuidFreeField9 is the last GUID slot on the wire, because 9 sorts after every other leading
    ''' digit.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property GuidFreeField9() As EntityGuid
        Get
            Return GuidFreeField9Field
        End Get
        Set(value As EntityGuid)
            If Not GuidFreeField9Field.Equals(value) Then
                GuidFreeField9Field = value
                Me.RaisePropertyChanged("GuidFreeField9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsRequired makes the data contract serializer throw a SerializationException when an
    ''' incoming message lacks this element, instead of leaving the default. The rule applies only
    ''' to serialization. The setter itself accepts any value.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
    Public Property InvoiceTo() As EntityInteger
        Get
            Return InvoiceToField
        End Get
        Set(value As EntityInteger)
            ' When a data contract read meets InvoiceTo, it assigns through this setter. Only a
            ' message missing the element fails, and it does so before this code runs.
            If Not InvoiceToField.Equals(value) Then
                InvoiceToField = value
                Me.RaisePropertyChanged("InvoiceTo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed EntityInteger, unlike the Is members below, which are EntityBoolean. Comparisons and
    ''' bindings must treat it as a number.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property IsDocumentApproval() As EntityInteger
        Get
            Return IsDocumentApprovalField
        End Get
        Set(value As EntityInteger)
            If Not IsDocumentApprovalField.Equals(value) Then
                IsDocumentApprovalField = value
                Me.RaisePropertyChanged("IsDocumentApproval")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDocumentReceived follows IsDocumentApproval, since A sorts before R after the shared
    ''' IsDocument.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property IsDocumentReceived() As EntityBoolean
        Get
            Return IsDocumentReceivedField
        End Get
        Set(value As EntityBoolean)
            If Not IsDocumentReceivedField.Equals(value) Then
                IsDocumentReceivedField = value
                Me.RaisePropertyChanged("IsDocumentReceived")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsValidateFreeFieldCalculation comes after both IsDocument members, since D sorts before V.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property IsValidateFreeFieldCalculation() As EntityBoolean
        Get
            Return IsValidateFreeFieldCalculationField
        End Get
        Set(value As EntityBoolean)
            If Not IsValidateFreeFieldCalculationField.Equals(value) Then
                IsValidateFreeFieldCalculationField = value
                Me.RaisePropertyChanged("IsValidateFreeFieldCalculation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemAssortment follows IsValidateFreeFieldCalculation on the wire: after I, s sorts before
    ''' t.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ItemAssortment() As EntityInteger
        Get
            Return ItemAssortmentField
        End Get
        Set(value As EntityInteger)
            If Not ItemAssortmentField.Equals(value) Then
                ItemAssortmentField = value
                Me.RaisePropertyChanged("ItemAssortment")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemAssortment2 follows ItemAssortment by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ItemAssortment2() As EntityInteger
        Get
            Return ItemAssortment2Field
        End Get
        Set(value As EntityInteger)
            If Not ItemAssortment2Field.Equals(value) Then
                ItemAssortment2Field = value
                Me.RaisePropertyChanged("ItemAssortment2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCode follows ItemAssortment2, since A sorts before C.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ItemCode() As EntityString
        Get
            Return ItemCodeField
        End Get
        Set(value As EntityString)
            If Not ItemCodeField.Equals(value) Then
                ItemCodeField = value
                Me.RaisePropertyChanged("ItemCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCode2 follows ItemCode by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ItemCode2() As EntityString
        Get
            Return ItemCode2Field
        End Get
        Set(value As EntityString)
            If Not ItemCode2Field.Equals(value) Then
                ItemCode2Field = value
                Me.RaisePropertyChanged("ItemCode2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemDescription follows ItemCode2, since C sorts before D.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ItemDescription() As EntityString
        Get
            Return ItemDescriptionField
        End Get
        Set(value As EntityString)
            If Not ItemDescriptionField.Equals(value) Then
                ItemDescriptionField = value
                Me.RaisePropertyChanged("ItemDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second item description, independent of ItemCode2.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ItemDescription2() As EntityString
        Get
            Return ItemDescription2Field
        End Get
        Set(value As EntityString)
            If Not ItemDescription2Field.Equals(value) Then
                ItemDescription2Field = value
                Me.RaisePropertyChanged("ItemDescription2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' MessageIDRequestComments comes before MessageIDWorkflowComments, since R sorts before W.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property MessageIDRequestComments() As EntityGuid
        Get
            Return MessageIDRequestCommentsField
        End Get
        Set(value As EntityGuid)
            If Not MessageIDRequestCommentsField.Equals(value) Then
                MessageIDRequestCommentsField = value
                Me.RaisePropertyChanged("MessageIDRequestComments")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Workflow comments GUID, set independently of the request comments GUID.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property MessageIDWorkflowComments() As EntityGuid
        Get
            Return MessageIDWorkflowCommentsField
        End Get
        Set(value As EntityGuid)
            If Not MessageIDWorkflowCommentsField.Equals(value) Then
                MessageIDWorkflowCommentsField = value
                Me.RaisePropertyChanged("MessageIDWorkflowComments")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting other properties leaves ModifiedDate, Modifier and ModifierFullname as they were.
    ''' This class does not stamp changes itself.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ModifiedDate() As EntityDateTime
        Get
            Return ModifiedDateField
        End Get
        Set(value As EntityDateTime)
            If Not ModifiedDateField.Equals(value) Then
                ModifiedDateField = value
                Me.RaisePropertyChanged("ModifiedDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Modifier follows ModifiedDate: after the shared Modifie, d sorts before r.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Modifier() As EntityInteger
        Get
            Return ModifierField
        End Get
        Set(value As EntityInteger)
            If Not ModifierField.Equals(value) Then
                ModifierField = value
                Me.RaisePropertyChanged("Modifier")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifierFullname follows Modifier by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ModifierFullname() As EntityString
        Get
            Return ModifierFullnameField
        End Get
        Set(value As EntityString)
            If Not ModifierFullnameField.Equals(value) Then
                ModifierFullnameField = value
                Me.RaisePropertyChanged("ModifierFullname")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The five number free fields are independent slots with no range checks here.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property NumberFreeField1() As EntityInteger
        Get
            Return NumberFreeField1Field
        End Get
        Set(value As EntityInteger)
            If Not NumberFreeField1Field.Equals(value) Then
                NumberFreeField1Field = value
                Me.RaisePropertyChanged("NumberFreeField1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second number free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property NumberFreeField2() As EntityInteger
        Get
            Return NumberFreeField2Field
        End Get
        Set(value As EntityInteger)
            If Not NumberFreeField2Field.Equals(value) Then
                NumberFreeField2Field = value
                Me.RaisePropertyChanged("NumberFreeField2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third number free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property NumberFreeField3() As EntityInteger
        Get
            Return NumberFreeField3Field
        End Get
        Set(value As EntityInteger)
            If Not NumberFreeField3Field.Equals(value) Then
                NumberFreeField3Field = value
                Me.RaisePropertyChanged("NumberFreeField3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fourth number free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property NumberFreeField4() As EntityInteger
        Get
            Return NumberFreeField4Field
        End Get
        Set(value As EntityInteger)
            If Not NumberFreeField4Field.Equals(value) Then
                NumberFreeField4Field = value
                Me.RaisePropertyChanged("NumberFreeField4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fifth number free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property NumberFreeField5() As EntityInteger
        Get
            Return NumberFreeField5Field
        End Get
        Set(value As EntityInteger)
            If Not NumberFreeField5Field.Equals(value) Then
                NumberFreeField5Field = value
                Me.RaisePropertyChanged("NumberFreeField5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OpportunityID is an EntityInteger, so its comparison uses EntityInteger's Equals, not
    ''' EntityGuid's.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property OpportunityID() As EntityInteger
        Get
            Return OpportunityIDField
        End Get
        Set(value As EntityInteger)
            If Not OpportunityIDField.Equals(value) Then
                OpportunityIDField = value
                Me.RaisePropertyChanged("OpportunityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OurReference comes before OutlookSynchronizationFlag: after the shared Ou, r sorts before t.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property OurReference() As EntityString
        Get
            Return OurReferenceField
        End Get
        Set(value As EntityString)
            If Not OurReferenceField.Equals(value) Then
                OurReferenceField = value
                Me.RaisePropertyChanged("OurReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text flag. Assigning it has no effect beyond storing the value and raising its event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property OutlookSynchronizationFlag() As EntityString
        Get
            Return OutlookSynchronizationFlagField
        End Get
        Set(value As EntityString)
            If Not OutlookSynchronizationFlagField.Equals(value) Then
                OutlookSynchronizationFlagField = value
                Me.RaisePropertyChanged("OutlookSynchronizationFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaymentType comes before the PrepareDownload members, since a sorts before r.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property PaymentType() As EntityInteger
        Get
            Return PaymentTypeField
        End Get
        Set(value As EntityInteger)
            If Not PaymentTypeField.Equals(value) Then
                PaymentTypeField = value
                Me.RaisePropertyChanged("PaymentType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrepareDownloadRequestComments precedes Priority on the wire: after Pr, e sorts before i.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property PrepareDownloadRequestComments() As EntityBoolean
        Get
            Return PrepareDownloadRequestCommentsField
        End Get
        Set(value As EntityBoolean)
            If Not PrepareDownloadRequestCommentsField.Equals(value) Then
                PrepareDownloadRequestCommentsField = value
                Me.RaisePropertyChanged("PrepareDownloadRequestComments")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Workflow comments download flag, set apart from its request comments twin.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property PrepareDownloadWorkflowComments() As EntityBoolean
        Get
            Return PrepareDownloadWorkflowCommentsField
        End Get
        Set(value As EntityBoolean)
            If Not PrepareDownloadWorkflowCommentsField.Equals(value) Then
                PrepareDownloadWorkflowCommentsField = value
                Me.RaisePropertyChanged("PrepareDownloadWorkflowComments")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsRequired: a message without Priority fails to deserialize rather than defaulting. It pairs
    ''' with the field lacking OptionalField.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
    Public Property Priority() As EntityInteger
        Get
            Return PriorityField
        End Get
        Set(value As EntityInteger)
            If Not PriorityField.Equals(value) Then
                PriorityField = value
                Me.RaisePropertyChanged("Priority")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The square brackets only escape the Visual Basic keyword. The element name on the wire and
    ''' the name given to RaisePropertyChanged are both plain Private.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property [Private]() As EntityBoolean
        Get
            Return PrivateField
        End Get
        Set(value As EntityBoolean)
            If Not PrivateField.Equals(value) Then
                ' The field is named PrivateField, so the assignment needs no brackets even though
                ' the property does.
                PrivateField = value
                ' Must stay "Private" without brackets. A listener compares this string with the
                ' property name as reflection reports it, and that name has no brackets.
                Me.RaisePropertyChanged("Private")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProcessFlowTemplateID comes before ProcessedDate on the wire. Ordinal comparison puts
    ''' uppercase F before lowercase e, even though e comes before f alphabetically.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ProcessFlowTemplateID() As EntityGuid
        Get
            Return ProcessFlowTemplateIDField
        End Get
        Set(value As EntityGuid)
            If Not ProcessFlowTemplateIDField.Equals(value) Then
                ProcessFlowTemplateIDField = value
                Me.RaisePropertyChanged("ProcessFlowTemplateID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProcessedDate comes before Processor: after the shared Process, e sorts before o.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ProcessedDate() As EntityDateTime
        Get
            Return ProcessedDateField
        End Get
        Set(value As EntityDateTime)
            If Not ProcessedDateField.Equals(value) Then
                ProcessedDateField = value
                Me.RaisePropertyChanged("ProcessedDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer for the processor, separate from ProcessorFullname.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Processor() As EntityInteger
        Get
            Return ProcessorField
        End Get
        Set(value As EntityInteger)
            If Not ProcessorField.Equals(value) Then
                ProcessorField = value
                Me.RaisePropertyChanged("Processor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProcessorFullname follows Processor by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ProcessorFullname() As EntityString
        Get
            Return ProcessorFullnameField
        End Get
        Set(value As EntityString)
            If Not ProcessorFullnameField.Equals(value) Then
                ProcessorFullnameField = value
                Me.RaisePropertyChanged("ProcessorFullname")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProjectDescription follows ProcessorFullname, since c sorts before j after Pro.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ProjectDescription() As EntityString
        Get
            Return ProjectDescriptionField
        End Get
        Set(value As EntityString)
            If Not ProjectDescriptionField.Equals(value) Then
                ProjectDescriptionField = value
                Me.RaisePropertyChanged("ProjectDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProjectNumber follows ProjectDescription, since D sorts before N.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ProjectNumber() As EntityString
        Get
            Return ProjectNumberField
        End Get
        Set(value As EntityString)
            If Not ProjectNumberField.Equals(value) Then
                ProjectNumberField = value
                Me.RaisePropertyChanged("ProjectNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseOrderNumber is the last P member on the wire, since r sorts before u after P.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property PurchaseOrderNumber() As EntityString
        Get
            Return PurchaseOrderNumberField
        End Get
        Set(value As EntityString)
            If Not PurchaseOrderNumberField.Equals(value) Then
                PurchaseOrderNumberField = value
                Me.RaisePropertyChanged("PurchaseOrderNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantity, first of four quantity members on the wire.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Quantity() As EntityDouble
        Get
            Return QuantityField
        End Get
        Set(value As EntityDouble)
            If Not QuantityField.Equals(value) Then
                QuantityField = value
                Me.RaisePropertyChanged("Quantity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Quantity2 comes before QuantityRealized, because the digit 2 sorts before the letter R.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Quantity2() As EntityDouble
        Get
            Return Quantity2Field
        End Get
        Set(value As EntityDouble)
            If Not Quantity2Field.Equals(value) Then
                Quantity2Field = value
                Me.RaisePropertyChanged("Quantity2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' QuantityRealized follows Quantity2. Setting it does not change the planned Quantity.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property QuantityRealized() As EntityDouble
        Get
            Return QuantityRealizedField
        End Get
        Set(value As EntityDouble)
            If Not QuantityRealizedField.Equals(value) Then
                QuantityRealizedField = value
                Me.RaisePropertyChanged("QuantityRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' QuantityRealized2 follows QuantityRealized by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property QuantityRealized2() As EntityDouble
        Get
            Return QuantityRealized2Field
        End Get
        Set(value As EntityDouble)
            If Not QuantityRealized2Field.Equals(value) Then
                QuantityRealized2Field = value
                Me.RaisePropertyChanged("QuantityRealized2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RealizedDate, Realizer and the realized quantities, amounts and dates are set separately.
    ''' None of them is filled in when another one changes.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property RealizedDate() As EntityDateTime
        Get
            Return RealizedDateField
        End Get
        Set(value As EntityDateTime)
            If Not RealizedDateField.Equals(value) Then
                RealizedDateField = value
                Me.RaisePropertyChanged("RealizedDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Realizer follows RealizedDate: after the shared Realize, d sorts before r.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Realizer() As EntityInteger
        Get
            Return RealizerField
        End Get
        Set(value As EntityInteger)
            If Not RealizerField.Equals(value) Then
                RealizerField = value
                Me.RaisePropertyChanged("Realizer")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RejectedDate and Rejecter are independent of the approval members. Both sets can hold values
    ''' at once, because nothing here clears one when the other is set.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property RejectedDate() As EntityDateTime
        Get
            Return RejectedDateField
        End Get
        Set(value As EntityDateTime)
            If Not RejectedDateField.Equals(value) Then
                RejectedDateField = value
                Me.RaisePropertyChanged("RejectedDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rejecter follows RejectedDate: after the shared Rejecte, d sorts before r.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Rejecter() As EntityInteger
        Get
            Return RejecterField
        End Get
        Set(value As EntityInteger)
            If Not RejecterField.Equals(value) Then
                RejecterField = value
                Me.RaisePropertyChanged("Rejecter")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RelatedRequestID comes before ReleaseID on the wire: after Rel, a sorts before e.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property RelatedRequestID() As EntityGuid
        Get
            Return RelatedRequestIDField
        End Get
        Set(value As EntityGuid)
            If Not RelatedRequestIDField.Equals(value) Then
                RelatedRequestIDField = value
                Me.RaisePropertyChanged("RelatedRequestID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReleaseID comes before ReleaseID2 by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ReleaseID() As EntityGuid
        Get
            Return ReleaseIDField
        End Get
        Set(value As EntityGuid)
            If Not ReleaseIDField.Equals(value) Then
                ReleaseIDField = value
                Me.RaisePropertyChanged("ReleaseID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ReleaseID2() As EntityGuid
        Get
            Return ReleaseID2Field
        End Get
        Set(value As EntityGuid)
            If Not ReleaseID2Field.Equals(value) Then
                ReleaseID2Field = value
                Me.RaisePropertyChanged("ReleaseID2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Release number text, not derived from ReleaseID.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ReleaseNumber() As EntityString
        Get
            Return ReleaseNumberField
        End Get
        Set(value As EntityString)
            If Not ReleaseNumberField.Equals(value) Then
                ReleaseNumberField = value
                Me.RaisePropertyChanged("ReleaseNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReleaseNumber2 follows ReleaseNumber by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ReleaseNumber2() As EntityString
        Get
            Return ReleaseNumber2Field
        End Get
        Set(value As EntityString)
            If Not ReleaseNumber2Field.Equals(value) Then
                ReleaseNumber2Field = value
                Me.RaisePropertyChanged("ReleaseNumber2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RequestID and RequestNumber are separate members, and neither is assigned by this class. A
    ''' new instance holds only the defaults until a caller or the service sets them.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property RequestID() As EntityGuid
        Get
            Return RequestIDField
        End Get
        Set(value As EntityGuid)
            If Not RequestIDField.Equals(value) Then
                RequestIDField = value
                Me.RaisePropertyChanged("RequestID")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property RequestNumber() As EntityInteger
        Get
            Return RequestNumberField
        End Get
        Set(value As EntityInteger)
            If Not RequestNumberField.Equals(value) Then
                RequestNumberField = value
                Me.RaisePropertyChanged("RequestNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsRequired: a message without RequestType fails to deserialize rather than defaulting.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
    Public Property RequestType() As EntityInteger
        Get
            Return RequestTypeField
        End Get
        Set(value As EntityInteger)
            ' Setting RequestType leaves TypeHourEntry, TypeUseInBackOffice and the other Type
            ' flags as they were.
            If Not RequestTypeField.Equals(value) Then
                RequestTypeField = value
                Me.RaisePropertyChanged("RequestType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsRequired, as for RequestType. Nothing here checks that the category suits the type.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
    Public Property RequestTypeCategory() As EntityInteger
        Get
            Return RequestTypeCategoryField
        End Get
        Set(value As EntityInteger)
            If Not RequestTypeCategoryField.Equals(value) Then
                RequestTypeCategoryField = value
                Me.RaisePropertyChanged("RequestTypeCategory")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ResourceCompanyCode() As EntityString
        Get
            Return ResourceCompanyCodeField
        End Get
        Set(value As EntityString)
            If Not ResourceCompanyCodeField.Equals(value) Then
                ResourceCompanyCodeField = value
                Me.RaisePropertyChanged("ResourceCompanyCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resource display name, not looked up from ResourceID.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ResourceFullname() As EntityString
        Get
            Return ResourceFullnameField
        End Get
        Set(value As EntityString)
            If Not ResourceFullnameField.Equals(value) Then
                ResourceFullnameField = value
                Me.RaisePropertyChanged("ResourceFullname")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ResourceID() As EntityInteger
        Get
            Return ResourceIDField
        End Get
        Set(value As EntityInteger)
            If Not ResourceIDField.Equals(value) Then
                ResourceIDField = value
                Me.RaisePropertyChanged("ResourceID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resource job title text.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property ResourceJobTitle() As EntityString
        Get
            Return ResourceJobTitleField
        End Get
        Set(value As EntityString)
            If Not ResourceJobTitleField.Equals(value) Then
                ResourceJobTitleField = value
                Me.RaisePropertyChanged("ResourceJobTitle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesOrderNumber precedes SecurityLevel on the wire, since a sorts before e.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property SalesOrderNumber() As EntityString
        Get
            Return SalesOrderNumberField
        End Get
        Set(value As EntityString)
            If Not SalesOrderNumberField.Equals(value) Then
                SalesOrderNumberField = value
                Me.RaisePropertyChanged("SalesOrderNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsRequired: a message without SecurityLevel fails to deserialize rather than defaulting.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
    Public Property SecurityLevel() As EntityInteger
        Get
            Return SecurityLevelField
        End Get
        Set(value As EntityInteger)
            If Not SecurityLevelField.Equals(value) Then
                SecurityLevelField = value
                Me.RaisePropertyChanged("SecurityLevel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SerialNumber is first of four serial members. Its longer-named siblings follow by the prefix
    ''' rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property SerialNumber() As EntityString
        Get
            Return SerialNumberField
        End Get
        Set(value As EntityString)
            If Not SerialNumberField.Equals(value) Then
                SerialNumberField = value
                Me.RaisePropertyChanged("SerialNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SerialNumber2 comes before SerialNumberID, because the digit 2 sorts before the letter I.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property SerialNumber2() As EntityString
        Get
            Return SerialNumber2Field
        End Get
        Set(value As EntityString)
            If Not SerialNumber2Field.Equals(value) Then
                SerialNumber2Field = value
                Me.RaisePropertyChanged("SerialNumber2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SerialNumberID follows SerialNumber2 and is not derived from either serial text.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property SerialNumberID() As EntityGuid
        Get
            Return SerialNumberIDField
        End Get
        Set(value As EntityGuid)
            If Not SerialNumberIDField.Equals(value) Then
                SerialNumberIDField = value
                Me.RaisePropertyChanged("SerialNumberID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SerialNumberID2 follows SerialNumberID by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property SerialNumberID2() As EntityGuid
        Get
            Return SerialNumberID2Field
        End Get
        Set(value As EntityGuid)
            If Not SerialNumberID2Field.Equals(value) Then
                SerialNumberID2Field = value
                Me.RaisePropertyChanged("SerialNumberID2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stage and Status are independent members. Changing one neither raises an event for the other
    ''' nor alters it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Stage() As EntityInteger
        Get
            Return StageField
        End Get
        Set(value As EntityInteger)
            If Not StageField.Equals(value) Then
                StageField = value
                Me.RaisePropertyChanged("Stage")
            End If
        End Set
    End Property

    ''' <summary>
    ''' StartDate follows Stage and precedes Status: after Sta, g sorts before r and r before t.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property StartDate() As EntityDateTime
        Get
            Return StartDateField
        End Get
        Set(value As EntityDateTime)
            If Not StartDateField.Equals(value) Then
                StartDateField = value
                Me.RaisePropertyChanged("StartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' StartDateRealized follows StartDate by the prefix rule.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property StartDateRealized() As EntityDateTime
        Get
            Return StartDateRealizedField
        End Get
        Set(value As EntityDateTime)
            If Not StartDateRealizedField.Equals(value) Then
                StartDateRealizedField = value
                Me.RaisePropertyChanged("StartDateRealized")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Status does not touch StatusLastChanged. Callers that want the time kept current
    ''' must set both, and each set raises its own event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Status() As EntityInteger
        Get
            Return StatusField
        End Get
        Set(value As EntityInteger)
            ' This guard compares only StatusField. A status change never updates Stage or
            ' StatusLastChanged.
            If Not StatusField.Equals(value) Then
                StatusField = value
                Me.RaisePropertyChanged("Status")
            End If
        End Set
    End Property

    ''' <summary>
    ''' StatusLastChanged follows Status by the prefix rule. A caller must set it explicitly.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property StatusLastChanged() As EntityDateTime
        Get
            Return StatusLastChangedField
        End Get
        Set(value As EntityDateTime)
            If Not StatusLastChangedField.Equals(value) Then
                StatusLastChangedField = value
                Me.RaisePropertyChanged("StatusLastChanged")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Wire order for the text free fields is ordinal: TextFreeField1, then 10 through 15, then 2
    ''' through 9. The declarations follow that order, not numeric order.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField1() As EntityString
        Get
            Return TextFreeField1Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField1Field.Equals(value) Then
                TextFreeField1Field = value
                Me.RaisePropertyChanged("TextFreeField1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sits after TextFreeField1 because the name comparison stops at the first differing
    ''' character, and 0 sorts before 2.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField10() As EntityString
        Get
            Return TextFreeField10Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField10Field.Equals(value) Then
                TextFreeField10Field = value
                Me.RaisePropertyChanged("TextFreeField10")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 11.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField11() As EntityString
        Get
            Return TextFreeField11Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField11Field.Equals(value) Then
                TextFreeField11Field = value
                Me.RaisePropertyChanged("TextFreeField11")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 12.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField12() As EntityString
        Get
            Return TextFreeField12Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField12Field.Equals(value) Then
                TextFreeField12Field = value
                Me.RaisePropertyChanged("TextFreeField12")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 13.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField13() As EntityString
        Get
            Return TextFreeField13Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField13Field.Equals(value) Then
                TextFreeField13Field = value
                Me.RaisePropertyChanged("TextFreeField13")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 14.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField14() As EntityString
        Get
            Return TextFreeField14Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField14Field.Equals(value) Then
                TextFreeField14Field = value
                Me.RaisePropertyChanged("TextFreeField14")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 15, after which slot 2 follows on the wire.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField15() As EntityString
        Get
            Return TextFreeField15Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField15Field.Equals(value) Then
                TextFreeField15Field = value
                Me.RaisePropertyChanged("TextFreeField15")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TextFreeField2 follows TextFreeField15 because 2 sorts after 1.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField2() As EntityString
        Get
            Return TextFreeField2Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField2Field.Equals(value) Then
                TextFreeField2Field = value
                Me.RaisePropertyChanged("TextFreeField2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 3.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField3() As EntityString
        Get
            Return TextFreeField3Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField3Field.Equals(value) Then
                TextFreeField3Field = value
                Me.RaisePropertyChanged("TextFreeField3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 4.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField4() As EntityString
        Get
            Return TextFreeField4Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField4Field.Equals(value) Then
                TextFreeField4Field = value
                Me.RaisePropertyChanged("TextFreeField4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 5.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField5() As EntityString
        Get
            Return TextFreeField5Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField5Field.Equals(value) Then
                TextFreeField5Field = value
                Me.RaisePropertyChanged("TextFreeField5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 6.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField6() As EntityString
        Get
            Return TextFreeField6Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField6Field.Equals(value) Then
                TextFreeField6Field = value
                Me.RaisePropertyChanged("TextFreeField6")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 7.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField7() As EntityString
        Get
            Return TextFreeField7Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField7Field.Equals(value) Then
                TextFreeField7Field = value
                Me.RaisePropertyChanged("TextFreeField7")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 8.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField8() As EntityString
        Get
            Return TextFreeField8Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField8Field.Equals(value) Then
                TextFreeField8Field = value
                Me.RaisePropertyChanged("TextFreeField8")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text free slot 9, the last text slot on the wire.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TextFreeField9() As EntityString
        Get
            Return TextFreeField9Field
        End Get
        Set(value As EntityString)
            If Not TextFreeField9Field.Equals(value) Then
                TextFreeField9Field = value
                Me.RaisePropertyChanged("TextFreeField9")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionMode precedes all Type members, since r sorts before y.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TransactionMode() As EntityInteger
        Get
            Return TransactionModeField
        End Get
        Set(value As EntityInteger)
            If Not TransactionModeField.Equals(value) Then
                TransactionModeField = value
                Me.RaisePropertyChanged("TransactionMode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TypeDescriptionTermID comes before TypeHourEntry, since D sorts before H.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TypeDescriptionTermID() As EntityInteger
        Get
            Return TypeDescriptionTermIDField
        End Get
        Set(value As EntityInteger)
            If Not TypeDescriptionTermIDField.Equals(value) Then
                TypeDescriptionTermIDField = value
                Me.RaisePropertyChanged("TypeDescriptionTermID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Type flags sit on the request as copies. Changing one here does not change the request
    ''' type it came with.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TypeHourEntry() As EntityBoolean
        Get
            Return TypeHourEntryField
        End Get
        Set(value As EntityBoolean)
            If Not TypeHourEntryField.Equals(value) Then
                TypeHourEntryField = value
                Me.RaisePropertyChanged("TypeHourEntry")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TypeUseInBackOffice() As EntityBoolean
        Get
            Return TypeUseInBackOfficeField
        End Get
        Set(value As EntityBoolean)
            If Not TypeUseInBackOfficeField.Equals(value) Then
                TypeUseInBackOfficeField = value
                Me.RaisePropertyChanged("TypeUseInBackOffice")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copy of a type flag. Setting it runs no duration calculation.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property TypeUseWorkscheduleDurationCalculation() As EntityBoolean
        Get
            Return TypeUseWorkscheduleDurationCalculationField
        End Get
        Set(value As EntityBoolean)
            If Not TypeUseWorkscheduleDurationCalculationField.Equals(value) Then
                TypeUseWorkscheduleDurationCalculationField = value
                Me.RaisePropertyChanged("TypeUseWorkscheduleDurationCalculation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VATCode and VATDescription are not kept in step. Setting the code leaves the description as
    ''' it was.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property VATCode() As EntityString
        Get
            Return VATCodeField
        End Get
        Set(value As EntityString)
            If Not VATCodeField.Equals(value) Then
                VATCodeField = value
                Me.RaisePropertyChanged("VATCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VATDescription follows VATCode on the wire, since C sorts before D.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property VATDescription() As EntityString
        Get
            Return VATDescriptionField
        End Get
        Set(value As EntityString)
            If Not VATDescriptionField.Equals(value) Then
                VATDescriptionField = value
                Me.RaisePropertyChanged("VATDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The five yes/no free fields are independent slots, each with its own change event.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property YesNoFreeField1() As EntityBoolean
        Get
            Return YesNoFreeField1Field
        End Get
        Set(value As EntityBoolean)
            If Not YesNoFreeField1Field.Equals(value) Then
                YesNoFreeField1Field = value
                Me.RaisePropertyChanged("YesNoFreeField1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Second yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property YesNoFreeField2() As EntityBoolean
        Get
            Return YesNoFreeField2Field
        End Get
        Set(value As EntityBoolean)
            If Not YesNoFreeField2Field.Equals(value) Then
                YesNoFreeField2Field = value
                Me.RaisePropertyChanged("YesNoFreeField2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Third yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property YesNoFreeField3() As EntityBoolean
        Get
            Return YesNoFreeField3Field
        End Get
        Set(value As EntityBoolean)
            If Not YesNoFreeField3Field.Equals(value) Then
                YesNoFreeField3Field = value
                Me.RaisePropertyChanged("YesNoFreeField3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fourth yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property YesNoFreeField4() As EntityBoolean
        Get
            Return YesNoFreeField4Field
        End Get
        Set(value As EntityBoolean)
            If Not YesNoFreeField4Field.Equals(value) Then
                YesNoFreeField4Field = value
                Me.RaisePropertyChanged("YesNoFreeField4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fifth yes/no free slot.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property YesNoFreeField5() As EntityBoolean
        Get
            Return YesNoFreeField5Field
        End Get
        Set(value As EntityBoolean)
            If Not YesNoFreeField5Field.Equals(value) Then
                YesNoFreeField5Field = value
                Me.RaisePropertyChanged("YesNoFreeField5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' YourReference follows every YesNoFreeField on the wire: after Y, e sorts before o. That
    ''' makes it the last data member written.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property YourReference() As EntityString
        Get
            Return YourReferenceField
        End Get
        Set(value As EntityString)
            If Not YourReferenceField.Equals(value) Then
                YourReferenceField = value
                Me.RaisePropertyChanged("YourReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Protected so a derived class can raise the event for members it adds. RaiseEvent does
    ''' nothing when no handler is attached, so no null check is needed. Handlers run synchronously
    ''' on the setter's thread, in the order they were attached, before the setter returns.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' A new args object is built for each call, and the property name is its only payload.
        ' Listeners must read the property back to get the value. A change that affects several
        ' members raises one event per member, never a combined one.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

End Class

#End Region

End Namespace
