Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanProxy
    Inherits TortenixBaseProxy

#Region " Lookup Proxies "

    ''' <summary>
    ''' Shared database lookup proxy, returns a list of LKActivityPlanModel objects.
    ''' </summary>
    ''' <param name="GroupID">Activity type GroupID.</param>
    Public Async Function ActivityPlanLookupByGroupIDAsync(GroupID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))
        ' The master or normal table follows UseMasterDatabase, as in each lookup below.
        Dim TableName As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")
        ' The Guid is written in its hyphenated form inside single quotes. The column is qualified
        ' with the table name chosen above.
        Return Await Me.ActivityPlanLookupAsync($"{TableName}.GroupID = '{GroupID}'")
    End Function

    ''' <summary>
    ''' Returns a list of ActivityPlan_SelectByVenueActivityServiceTypeDateModel objects.
    ''' </summary>
    Public Async Function SelectByVenueActivityServiceTypeDateAsync(VenueID As Guid, ServiceType As Guid, Activity As Guid, TuitionStartDate As Date) As Task(Of ServerModelListReplyContext(Of ActivityPlan_SelectByVenueActivityServiceTypeDateModel))
        ' ToUniversalTime treats a date of Unspecified kind as local, so a 09:00 local start at
        ' UTC+1 is sent as 08:00:00.000Z. The quoted separators stay fixed whatever the current
        ' culture is.
        Dim Query As String = String.Format("VenueID={0}&ServiceType={1}&Activity={2}&TuitionStartDate={3}", VenueID, ServiceType, Activity, TuitionStartDate.ToUniversalTime().ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        ' Guids need no escaping here because their text holds only hex digits and hyphens.
        Return Await Me.GetModelListAsync(Of ActivityPlan_SelectByVenueActivityServiceTypeDateModel)("ActivityPlan/SelectByVenueActivityServiceTypeDate", Query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Shared database lookup proxy, returns a list of LKActivityPlanModel objects.
    ''' </summary>
    ''' <param name="LedgerCode">Ledger Code</param>
    Public Async Function ActivityPlanLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))
        Dim TableName As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")
        Return Await Me.ActivityPlanLookupAsync($"{TableName}.LedgerCode = '{LedgerCode}'")
    End Function

    ''' <summary>
    ''' Shared database lookup proxy, returns a list of LKActivityPlanModel objects.
    ''' </summary>
    ''' <param name="ServiceType">Service Type</param>
    Public Async Function ActivityPlanLookupByServiceTypeAsync(ServiceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))
        Dim TableName As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")
        Return Await Me.ActivityPlanLookupAsync($"{TableName}.ServiceType = '{ServiceType}'")
    End Function

    ''' <summary>
    ''' Shared database lookup proxy, returns a list of LKActivityPlanModel objects.
    ''' </summary>
    ''' <param name="VATCode">VAT Code</param>
    Public Async Function ActivityPlanLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))
        Dim TableName As String = If(UseMasterDatabase, "tblActivityPlanMaster", "tblActivityPlan")
        Return Await Me.ActivityPlanLookupAsync($"{TableName}.VATCode = '{VATCode}'")
    End Function

#End Region

#Region " Custom functions"

    Public Async Function ProcessPupilProgressionAsync(InTestMode As Boolean) As Task(Of ServerReplyContext)
        ' Boolean interpolation yields "True" or "False", capitalised.
        Dim Query As String = $"InTestMode={InTestMode}"
        Return Await Me.PostAsync("ActivityPlan/ProcessPupilProgression", Query).ConfigureAwait(False)
    End Function

#End Region

End Class
