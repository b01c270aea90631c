' Manages leave reasons through the remote service in the Education area. A reason is fetched by
' ID, checked locally for a description, and sent back only when it has tracked changes. The
' lookup uses a local cache when not live, hides archived reasons unless asked to include them,
' and can append an "(Unspecified)" row.
Imports System.ServiceModel
Imports Tortenix.CoreV4

Public Class LeaveReason
    Inherits DashboardWCFClientBase(Of IDataAccess.ILeaveReason)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("LeaveReason", "Education"))
    End Function

    Public Function GetLeaveReason(ByVal LeaveReason As Guid) As DataObject.Models.tblLeaveReason

        ' No tracking is started on this record, unlike most readers in these wrappers;
        ' UpdateLeaveReason still returns early unless HasChanges is true.
        Dim dto As DataObject.Models.tblLeaveReason = Client.GetLeaveReason(ConnectionKey, LeaveReason)


        Return dto
    End Function

    Public Sub UpdateLeaveReason(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblLeaveReason As DataObject.Models.tblLeaveReason)
        'Check Payload
        If tblLeaveReason.HasChanges = False Then
            Exit Sub
        End If

        Client.UpdateLeaveReason(ConnectionKey, UpdateContext, tblLeaveReason)
        tblLeaveReason.AcceptAllChanges()

    End Sub
    Public Function ValidateLeaveReason(ByVal tblLeaveReason As DataObject.Models.tblLeaveReason) As String
        ' The description is trimmed first, so a value of only spaces fails the check.
        If tblLeaveReason.LeaveReasonDsc.Trim() = "" Then
            Return "Please enter the Leave Reason"
        Else
            Return ""
        End If
    End Function

    Public Function LeaveReasonLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoLeaveReasonLookup)
        ' This one-argument overload never adds the "(Unspecified)" row.
        Return LeaveReasonLookup(IncludeArchive, False)
    End Function

    Public Function LeaveReasonLookup(ByVal IncludeArchive As Boolean, IncludeUnspecified As Boolean) As List(Of DataObject.dtoLeaveReasonLookup)

        Dim LookupListObj As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoLeaveReasonLookup) = Nothing
        Dim LookupConverter As New Tortenix.CoreV4.LookupBase(Of DataObject.dtoLeaveReasonLookup)(ConnectionKey)
        ' When not live, the cache is tried first and refilled from the service on a miss; when
        ' live, the service is called each time.
        If Tortenix.Connector.ConnectorSharedData.isTortenixLive = False Then LookupListObj = LookupConverter.GetLookupCache("LeaveReason")
        If LookupListObj Is Nothing Then
            LookupListObj = Client.LeaveReasonLK(ConnectionKey)
            If Tortenix.Connector.ConnectorSharedData.isTortenixLive = False Then LookupConverter.SaveLookupCache(LookupListObj)
        End If

        If IncludeArchive = False Then LookupListObj.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        Dim retVal As List(Of DataObject.dtoLeaveReasonLookup) = LookupListObj.GetFilteredLookupList()
        ' The extra row is appended after filtering, so the archive filter never removes it and it
        ' always comes last; for example, two non-archived reasons with IncludeUnspecified give
        ' three rows.
        If IncludeUnspecified Then
            Dim LeaveReasonLine As New DataObject.dtoLeaveReasonLookup
            LeaveReasonLine.ID = Guid.Empty
            LeaveReasonLine.LeaveReasonDsc = "(Unspecified)"
            retVal.Add(LeaveReasonLine)
        End If

        Return retVal
    End Function

End Class
