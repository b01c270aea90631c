' Declares the WCF service contract for resource hire loans and the assignment and requirement
' records tied to them. The ServiceContract and OperationContract attributes from
' System.ServiceModel expose every member as a remote operation, and each operation also carries
' OperationAttribute and SvcErrorHandlerBehaviourAttribute. Every operation takes a connection
' context first. The subs that write table models also take an update context before the entity or
' list they write. Reads return either table models or dto summary types, and the last four
' operations read and write a VAT flag.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IResourceHireLoan
    ''' <summary>
    ''' Returns one loan model by its hire id; UpdateResourceHireLoan below writes the same model
    ''' type back.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoan(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal HireID As System.Guid) As DataObject.Models.tblResourceHireLoan

    ''' <summary>
    ''' Fetches a single assignment by its own id, whereas GetResourceHireLoanAssignments further
    ''' down returns all assignments for one loan id.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanAssignment(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceHireLoanAssignment As System.Guid) As DataObject.Models.tblResourceHireLoanAssignment

    ''' <summary>
    ''' Returns the requirement as a table model; GetResourceHireLoanRequirement near the end takes
    ''' the same kind of id but returns a dtoResourceHireLoanRequirement, so callers choose by the
    ''' shape they need.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetTblResourceHireLoanRequirement(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceHireLoanRequirement As System.Guid) As DataObject.Models.tblResourceHireLoanRequirement

    ''' <summary>
    ''' Takes a requirement id but returns a loan model, not a requirement.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanByRequirement(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceHireLoanRequirement As System.Guid) As DataObject.Models.tblResourceHireLoan

    ''' <summary>
    ''' Narrows the loans for one contact by a hire type given as a plain string, which the contract
    ''' itself does not restrict to any set of values.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoans(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ContactID As Guid, ByVal HireType As String) As List(Of DataObject.Models.tblResourceHireLoan)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceHireLoan(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoan As DataObject.Models.tblResourceHireLoan)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceHireLoanAssignment(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoanAssignment As DataObject.Models.tblResourceHireLoanAssignment)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceHireLoanRequirement(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoanRequirement As DataObject.Models.tblResourceHireLoanRequirement)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoansByResource(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceID As Guid) As List(Of DataObject.Models.tblResourceHireLoan)

    ''' <summary>
    ''' List form of UpdateResourceHireLoan, sending many loan models under one update context in a
    ''' single call.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceHireLoans(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoans As List(Of DataObject.Models.tblResourceHireLoan))

    ''' <summary>
    ''' Keyed by a debtor id, yet it returns dtoPupilResourceSummary rows.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetPupilResourceSummary(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal Debtor As Guid) As List(Of DataObject.dtoPupilResourceSummary)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanAssignments(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceHireLoanID As Guid) As List(Of DataObject.Models.tblResourceHireLoanAssignment)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanSummaryByResource(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceID As Guid) As List(Of dtoResourceHireLoan)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanRequirementSummary(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal HireID As Guid) As List(Of dtoResourceHireLoanRequirement)

    ''' <summary>
    ''' The two Boolean flags pick whether current hires, finished hires or both appear in the
    ''' summary list for the contact.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanSummaryByContact(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ContactID As Guid, ByVal IncludeCurrentHires As Boolean, ByVal IncludeFinishedHires As Boolean) As List(Of dtoResourceHireLoan)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanRequirement(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal ResourceHireLoanRequirement As System.Guid) As DataObject.dtoResourceHireLoanRequirement

    ''' <summary>
    ''' Keyed by a pupil id, unlike the three VAT operations below, which are all keyed by a
    ''' requirement id.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function IsVATApplied(connectionKey As ConnectionContext, PupilID As Guid) As Boolean

    ''' <summary>
    ''' Takes exactly the same arguments as InsertResourceHireLoanRequirementVAT, so the caller has
    ''' to choose between the update and the insert call.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateResourceHireLoanRequirementVAT(connectionKey As ConnectionContext, ResourceHireLoanRequirement As Guid, VATApplied As Boolean)

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub InsertResourceHireLoanRequirementVAT(connectionKey As ConnectionContext, ResourceHireLoanRequirement As Guid, VATApplied As Boolean)

    ''' <summary>
    ''' Reads back the VAT flag that the two subs above write for a requirement, returned as a plain
    ''' Boolean.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetResourceHireLoanRequirementVATByResourceHireLoanRequirement(connectionKey As ConnectionContext, ResourceHireLoanRequirement As Guid) As Boolean

End Interface
