' Client for the ActivityRate service, covering charge records, their rules and resolved costs.
' Records and rule lists go to the service with the shared ConnectionKey, and updates then call
' AcceptAllChanges so the client copy is marked saved. ValidateActivityRate checks required fields
' and duplicate charge rows before saving. Lookups share the cached-unless-live pattern except the
' credit-based one, which always goes to the service. Cost resolution is delegated entirely to the
' service methods.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Public Class ActivityRate
    Inherits DashboardWCFClientBase(Of IActivityRate)

    ''' <summary>
    ''' As a Structure it is copied on assignment, so editing a copy leaves the original's fields
    ''' unchanged.
    ''' </summary>
    Public Structure ChargeDetail
        Dim Cost As Double
        Dim Nett As Double
        Dim PayerRemission As Integer
        Dim PayerRemissionAmt As Double
        Dim RemissionAmt As Double
        Dim SubsidyAmt As Double
        Dim SiblingDiscountAmt As Double
        Dim MultiActivityDiscount As Double
        Dim EnrolmentFee As Double
        Dim WarningMessage As String
        Dim PayerRemissionDsc As String
        Dim InvoiceNotRequired As Boolean
        Dim GoodsValue As Double
        Dim VATValue As Double
        Dim TotalValue As Double
        Dim ChargeDsc As String
    End Structure

#Region "Constructor"

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region "Endpoints"

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return _
            New EndpointAddress(
                DashboardCloudService.getEndpointAddress("ActivityRate", "Education"), New AddressHeader() {})
    End Function

#End Region

#Region "ActivityRate"

    Sub ProcessActivityRateRules(ByVal UpdateContext As UpdateContext, ByVal BillingPeriod As Guid, ByVal lCalculationWarning As List(Of String))
        ' Service warnings are appended to the caller's list rather than returned, so the list
        ' must not be Nothing, and earlier warnings stay in it.
        lCalculationWarning.AddRange(Client.ProcessActivityRateRules(ConnectionKey, UpdateContext, BillingPeriod))
    End Sub

    Function GetActivityRate(ByVal ActivityRate As Guid) As tblActivityRate
        ' The record is returned as received; no StartTrackingAll call is made here.
        Return Client.GetActivityRate(ConnectionKey, ActivityRate)
    End Function

    Function GetActivityRateByDescription(ByVal ActivityRateDescription As String, ByVal ActivityRateType As String) As tblActivityRate
        Return Client.GetActivityRateByDescription(ConnectionKey, ActivityRateDescription, ActivityRateType)
    End Function

    Sub UpdateActivityRate(ByVal UpdateContext As UpdateContext, ByVal tblActivityRate As tblActivityRate)
        ' Only changed records are sent; AcceptAllChanges then marks them unchanged, so a repeat
        ' call sends nothing.
        If tblActivityRate.HasChanges Then
            Client.UpdateActivityRate(ConnectionKey, UpdateContext, tblActivityRate)
            tblActivityRate.AcceptAllChanges()
        End If
    End Sub

    Function ValidateActivityRate(ByVal tblActivityRate As tblActivityRate) As String
        ' Required fields are checked first and the first failure returns; a Nothing string equals
        ' "" in VB and fails too.
        If tblActivityRate.ActivityRateDsc = "" Then Return "Please enter the Charge description"
        If tblActivityRate.ChargeScheduleOrActual = "" Then Return "Please enter the Billing Method"
        If tblActivityRate.LedgerCodeID = Nothing Then Return "Please enter the Ledger Code"

        ' Look for any charges with the same priority
        Dim ValidationMessage As New List(Of String)
        ' Every ordered pair of distinct charges is compared, so n charges take n×(n−1)
        ' comparisons. Two charges clash when Funding, DDRate and EffectiveDate all match. E.g.
        ' two charges for the same funding, both DD and both effective the same day, fail; change
        ' DDRate on one and they pass.
        For Each ActivityRateCharge As tblActivityRateCharge In tblActivityRate.tblActivityRateCharges
            For Each ActivityRateInnerCharge As tblActivityRateCharge In tblActivityRate.tblActivityRateCharges
                ' This skips comparing a charge with itself, using its ActivityRateCharge key.
                If Not ActivityRateCharge.ActivityRateCharge = ActivityRateInnerCharge.ActivityRateCharge Then
                    If ActivityRateCharge.Funding = ActivityRateInnerCharge.Funding Then
                        If ActivityRateCharge.DDRate = ActivityRateInnerCharge.DDRate Then
                            If ActivityRateCharge.EffectiveDate = ActivityRateInnerCharge.EffectiveDate Then
                                Return "More than one charge with the same effective date is not allowed"
                            End If
                        End If
                    End If
                End If
            Next
        Next

        Return ""
    End Function

    Function GetActivityRateDsc(ByVal ActivityRate As Guid) As String
        Return GetActivityRate(ActivityRate).ActivityRateDsc
    End Function

#End Region

#Region "Lookup"

    Function ActivityRateLookup(ByVal IncludeArchive As Boolean, Optional ByVal IncludeUnspecified As Boolean = False) As List(Of dtoActivityRateLookup)
        ' An empty ActivityRateType means the type filter is skipped in the full overload.
        Return ActivityRateLookup(IncludeArchive, "", IncludeUnspecified)
    End Function

    Function ActivityRateLookup(ByVal IncludeArchive As Boolean, ByVal ActivityRateType As String, Optional ByVal IncludeUnspecified As Boolean = False) As List(Of dtoActivityRateLookup)
        Dim ActivtyLookup As DataObjectLookupBase(Of dtoActivityRateLookup) = Nothing
        Dim Cache As New LookupBase(Of dtoActivityRateLookup)(ConnectionKey)
        ' The cache is read and written under "ActivityRate" only when not live; a miss loads the
        ' list from the service.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            ActivtyLookup = Cache.GetLookupCache("ActivityRate")
        End If
        If ActivtyLookup Is Nothing Then
            ActivtyLookup = Client.ActivityRateLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                Cache.SaveLookupCache(ActivtyLookup)
            End If
        End If

        'Filter out archive if required
        If IncludeArchive = False Then
            ActivtyLookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If

        If Not ActivityRateType = "" Then
            ' LikeMultiple is used for the type, as in ActivityLookup, rather than an exact match.
            ActivtyLookup.AddFilter("ActivityRateType", DataObjectLookupRowBase.FilterOperator.LikeMultiple, ActivityRateType)
        End If

        Return ActivtyLookup.GetFilteredLookupList
    End Function

    Function ActivityRateLookupCreditBased(ByVal IncludeArchive As Boolean) As List(Of dtoActivityRateLookup)
        Dim ActivtyLookup As New DataObjectLookupBase(Of dtoActivityRateLookup)
        Dim Cache As New LookupBase(Of dtoActivityRateLookup)(ConnectionKey)

        ' Always loads from the service, whatever the live setting, and never touches the cache.
        ActivtyLookup = Client.ActivityRateLK(ConnectionKey)

        ' Filter out archive if required
        If IncludeArchive = False Then
            ActivtyLookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If

        ' CreditBased=True is always applied, so this only ever returns credit-based rates.
        ActivtyLookup.AddFilter("CreditBased", DataObjectLookupRowBase.FilterOperator.Equal, True)
        Return ActivtyLookup.GetFilteredLookupList
    End Function

#End Region
    '-------------------------------------------------------------------------------
    ' Cost By Activity Rate Resolved Final Cost
    '
    ' This function returns the resolved cost for provision type less than 5
    Function GetActivityRateResoledCost(ByVal ActivityRate As Guid, ByVal Funding As Guid, ByVal AsAtDate As Date, ByVal PaidByDD As Boolean, ByVal ApplyStdRemission As Boolean, ByVal ChargeAlternateDDRate As Boolean) As dtoActivityRateResolvedCharge
        ' All arguments are forwarded unchanged after ConnectionKey, and the service computes the
        ' result.
        Return Client.GetActivityRateResoledCost(ConnectionKey, ActivityRate, Funding, AsAtDate, PaidByDD, ApplyStdRemission, ChargeAlternateDDRate)
    End Function
    '-------------------------------------------------------------------------------
    ' Cost By Activity Rate Discounted Cost
    '
    ' This function returns the resolved cost for provision type of 5 or higher
    Function GetActivityRateDiscountedCost(ByVal ActivityRate As Guid, ByVal Funding As Guid, ByVal AsAtDate As Date, ByVal PaidByDD As Boolean, ByVal ProvisionType As Guid) As dtoActivityRateResolvedCharge
        Return Client.GetActivityRateDiscountedCost(ConnectionKey, ActivityRate, Funding, AsAtDate, PaidByDD, ProvisionType)
    End Function
    '-------------------------------------------------------------------------------
    ' Get Activity Rate Rule List
    '
    ' This function gets the list of Activity Rate Rules linked to the activity rate
    Function GetActivityRateRuleList(ByVal ActivityRateRule As Guid) As List(Of tblActivityRateRule)
        ' The service result is copied into a new List so the caller gets a modifiable list.
        Return New List(Of tblActivityRateRule)(Client.GetActivityRateRuleList(ConnectionKey, ActivityRateRule))
    End Function
    '-------------------------------------------------------------------------------
    ' Update a list of activity rate rules
    '
    ' This function will update an activity rate rule list and set all objects 
    ' to update unchaged
    Sub UpdateActivityRateRuleList(ByVal UpdateContext As UpdateContext, ByVal tblActivityRateRule As List(Of tblActivityRateRule))
        ' Unlike the single-record updates, there is no HasChanges check here: the whole list is
        ' always sent, then AcceptAllChanges is called on it.
        Client.UpdateActivityRateRuleList(ConnectionKey, UpdateContext, tblActivityRateRule)
        tblActivityRateRule.AcceptAllChanges()
    End Sub
End Class
