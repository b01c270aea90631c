Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject

''' <summary>
''' Client for the resourceHireLoan service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class ResourceHireLoan
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IResourceHireLoan)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceHireLoan", "Education"))
    End Function

    Public Function GetResourceHireLoan(ByVal HireID As System.Guid) As DataObject.Models.tblResourceHireLoan
        Return Client.GetResourceHireLoan(ConnectionKey, HireID)
    End Function

    Public Function GetResourceHireLoanAssignment(ByVal ResourceHireLoanAssignment As System.Guid) As DataObject.Models.tblResourceHireLoanAssignment
        Return Client.GetResourceHireLoanAssignment(ConnectionKey, ResourceHireLoanAssignment)
    End Function

    Public Function GetTblResourceHireLoanRequirement(ByVal ResourceHireLoanRequirement As System.Guid) As DataObject.Models.tblResourceHireLoanRequirement
        Return Client.GetTblResourceHireLoanRequirement(ConnectionKey, ResourceHireLoanRequirement)
    End Function

    Public Function GetResourceHireLoanByRequirement(ByVal ResourceHireLoanRequirement As System.Guid) As DataObject.Models.tblResourceHireLoan
        Return Client.GetResourceHireLoanByRequirement(ConnectionKey, ResourceHireLoanRequirement)
    End Function

    Public Function GetResourceHireLoans(ByVal HireType As String, ByVal ContactID As Guid) As List(Of DataObject.Models.tblResourceHireLoan)
        Return Client.GetResourceHireLoans(ConnectionKey, ContactID, HireType)
    End Function

    Public Sub UpdateResourceHireLoan(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoan As DataObject.Models.tblResourceHireLoan)
        Client.UpdateResourceHireLoan(ConnectionKey, UpdateContext, tblResourceHireLoan)
    End Sub

    Public Sub UpdateResourceHireLoanAssignment(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoanAssignment As DataObject.Models.tblResourceHireLoanAssignment)
        Client.UpdateResourceHireLoanAssignment(ConnectionKey, UpdateContext, tblResourceHireLoanAssignment)
    End Sub

    Public Sub UpdateResourceHireLoanRequirement(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoanRequirement As DataObject.Models.tblResourceHireLoanRequirement)
        Client.UpdateResourceHireLoanRequirement(ConnectionKey, UpdateContext, tblResourceHireLoanRequirement)
    End Sub

    Public Function GetResourceHireLoansByResource(ByVal ResourceID As Guid) As List(Of DataObject.Models.tblResourceHireLoan)
        Return Client.GetResourceHireLoansByResource(ConnectionKey, ResourceID)
    End Function

    Public Sub UpdateResourceHireLoans(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblResourceHireLoans As List(Of DataObject.Models.tblResourceHireLoan))
        Client.UpdateResourceHireLoans(ConnectionKey, UpdateContext, tblResourceHireLoans)
    End Sub

    Public Function GetPupilResourceSummary(ByVal Debtor As Guid) As List(Of DataObject.dtoPupilResourceSummary)
        Return Client.GetPupilResourceSummary(ConnectionKey, Debtor)
    End Function

    Public Function GetResourceHireLoanAssignments(ByVal ResourceHireLoanID As Guid) As List(Of DataObject.Models.tblResourceHireLoanAssignment)
        Return Client.GetResourceHireLoanAssignments(ConnectionKey, ResourceHireLoanID)
    End Function

    Public Function GetResourceHireLoanSummaryByResource(ByVal ResourceID As Guid) As List(Of dtoResourceHireLoan)
        Return Client.GetResourceHireLoanSummaryByResource(ConnectionKey, ResourceID)
    End Function

    Public Function GetResourceHireLoanRequirementSummary(ByVal HireID As Guid) As List(Of dtoResourceHireLoanRequirement)
        Return Client.GetResourceHireLoanRequirementSummary(ConnectionKey, HireID)
    End Function

    Public Function GetResourceHireLoanSummaryByContact(ByVal ContactID As Guid, ByVal IncludeCurrentHires As Boolean, ByVal IncludeFinishedHires As Boolean) As List(Of dtoResourceHireLoan)
        Return Client.GetResourceHireLoanSummaryByContact(ConnectionKey, ContactID, IncludeCurrentHires, IncludeFinishedHires)
    End Function

    ''' <summary>
    ''' Whether the pupil holds an instrument on hire on the date: a current hire whose agreement
    ''' has not ended before it (the hires frmAllocatePupilResourceHire offers).
    ''' </summary>
    Public Function PupilHasInstrument(ByVal PupilID As Guid, ByVal AsAtDate As Date) As Boolean
        Return GetResourceHireLoanSummaryByContact(PupilID, True, False).Any(Function(O) O.IsHire AndAlso (Not O.DateHireAgreementEnds.HasValue OrElse O.DateHireAgreementEnds.Value >= AsAtDate))
    End Function

    Public Function GetResourceHireLoanRequirement(ByVal ResourceHireLoanRequirement As System.Guid) As DataObject.dtoResourceHireLoanRequirement
        Return Client.GetResourceHireLoanRequirement(ConnectionKey, ResourceHireLoanRequirement)
    End Function

    Public Function IsVATApplied(connectionKey As ConnectionContext, PupilID As Guid) As Boolean
        Return Client.IsVATApplied(connectionKey, PupilID)
    End Function

    Public Sub UpdateResourceHireLoanRequirementVAT(connectionKey As ConnectionContext, ResourceHireLoanRequirement As Guid, VATApplied As Boolean)
        Client.UpdateResourceHireLoanRequirementVAT(connectionKey, ResourceHireLoanRequirement, VATApplied)
    End Sub

    Public Sub InsertResourceHireLoanRequirementVAT(connectionKey As ConnectionContext, ResourceHireLoanRequirement As Guid, VATApplied As Boolean)
        Client.InsertResourceHireLoanRequirementVAT(connectionKey, ResourceHireLoanRequirement, VATApplied)
    End Sub

    Public Function GetResourceHireLoanRequirementVATByResourceHireLoanRequirement(connectionKey As ConnectionContext, ResourceHireLoanRequirement As Guid) As Boolean
        Return Client.GetResourceHireLoanRequirementVATByResourceHireLoanRequirement(connectionKey, ResourceHireLoanRequirement)
    End Function

End Class
