Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports System.ServiceModel

''' <summary>
''' Client for the resource service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class Resource
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IResource)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Resource", "Education"))
    End Function

    Public Sub UpdateResource(ByVal UpdateContext As UpdateContext, ByVal tblResource As tblResource)
        Client.UpdateResource(ConnectionKey, UpdateContext, tblResource)
    End Sub

    Public Function GetResource(ByVal Resource As System.Guid) As tblResource
        Return Client.GetResource(ConnectionKey, Resource)
    End Function

    Public Function GetResourceByRefID_SerialNo(ByVal SerialNo As String, ByVal RefID As String) As tblResource
        Return Client.GetResourceByRefID_SerialNo(ConnectionKey, SerialNo, RefID)
    End Function

    Public Function GetResourceExtract(ByVal dtoExtractResourceParameters As dtoExtractResourceParameters) As dtoExtactResult
        Return Client.GetResourceExtract(ConnectionKey, dtoExtractResourceParameters)
    End Function

    Public Function ResourceLookup(ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoResourceLookup)
        Return Client.ResourceLookup(ConnectionKey, IncludeArchive, CompareColumnName, CompareValue)
    End Function

    ''' <summary>
    ''' Returns an empty string when valid, otherwise the message to show. A resource is found by
    ''' its Ref ID or its Serial No (as the imports and the hire screens do), so one of them is needed.
    ''' </summary>
    Public Function ValidateResource(tblResource As tblResource) As String
        If Trim(tblResource.RefID) = "" AndAlso Trim(tblResource.SerialNo) = "" Then Return "Please enter the Resource's Ref ID or Serial No"
        Return ""
    End Function

    ''' <summary>
    ''' Brings a hire's billing up to date before it is saved. Each requirement whose resource has
    ''' been provided is billed for each period of the billing type that the hire runs in, as the
    ''' hire import bills them: a period is billed when the resource was provided inside it or
    ''' before it starts, and, once every resource is returned, when it starts no later than the
    ''' last return. A missing period is added (status "R", to be calculated, with the first
    ''' funding); each period not yet invoiced takes the remission given (Nothing for none).
    ''' </summary>
    Public Sub CheckHireDetail(ByVal tblResourceHireLoan As tblResourceHireLoan, ByVal BillingType As Guid, ByVal Remission As Object)
        Dim RemissionID As Guid? = If(Remission Is Nothing OrElse TypeOf Remission Is DBNull, CType(Nothing, Guid?), CType(Remission, Guid))

        Dim tblBillingType As tblBillingType
        Using DALBillingType As New BillingType(ConnectionKey)
            tblBillingType = DALBillingType.GetBillingType(BillingType)
        End Using
        Dim FundingID As Guid? = Nothing

        For Each tblRequirement In tblResourceHireLoan.tblResourceHireLoanRequirements.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted)
            Dim Assignments = tblRequirement.tblResourceHireLoanAssignments.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.DateProvided.HasValue).ToList
            If Assignments.Count = 0 Then Continue For

            Dim DateProvided As Date = Assignments.Min(Function(O) O.DateProvided.Value)
            Dim DateReturned As Date? = Nothing
            If Assignments.All(Function(O) O.DateReturned.HasValue) Then DateReturned = Assignments.Max(Function(O) O.DateReturned.Value)

            For Each tblBillingPeriod In tblBillingType.tblBillingPeriods.OrderBy(Function(O) O.FromDate)
                If Not ((tblBillingPeriod.FromDate < DateProvided AndAlso tblBillingPeriod.ToDate > DateProvided) OrElse tblBillingPeriod.FromDate > DateProvided) Then Continue For
                If DateReturned.HasValue AndAlso tblBillingPeriod.FromDate > DateReturned.Value Then Continue For
                Dim PeriodID As Guid = tblBillingPeriod.BillingPeriod
                If tblRequirement.tblResourceHireLoanBillingPeriods.Any(Function(O) O.BillingPeriod = PeriodID AndAlso O.ChangeTracker.State <> ObjectState.Deleted) Then Continue For

                If Not FundingID.HasValue Then
                    Using DALFunding As New Funding(ConnectionKey)
                        FundingID = DALFunding.FundingLookup(False)(0).ID.Value
                    End Using
                End If
                Dim tblHireBillingPeriod As New tblResourceHireLoanBillingPeriod
                tblHireBillingPeriod.BillingPeriod = PeriodID
                tblHireBillingPeriod.Funding = FundingID.Value
                tblHireBillingPeriod.Status = "R"
                tblRequirement.tblResourceHireLoanBillingPeriods.Add(tblHireBillingPeriod)
            Next

            For Each tblHireBillingPeriod In tblRequirement.tblResourceHireLoanBillingPeriods.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.Status = "R")
                tblHireBillingPeriod.Remission = RemissionID
            Next
        Next
    End Sub

End Class
