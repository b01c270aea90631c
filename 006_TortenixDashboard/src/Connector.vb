' Wraps dashboard service calls in one small client class per record area: committees, bad debt,
' opportunities, job roles, business types, areas, assessments, assets and audit entries. Each
' class inherits DashboardWCFClientBase with its own service contract, overrides GetEndPoint to
' give a service name and group, and passes ConnectionKey as the first argument of every Client
' call. Most single-record Get methods call StartTrackingAll on the returned entity before handing
' it back. The matching Update methods send an entity only when its HasChanges is true, so the
' usual order is Get, edit, then Update. Lookup methods combine the service with a local lookup
' cache, and several Update methods clear that cache after saving.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4


''' <summary>
''' Committee WCF Client
''' </summary>
Public Class Committee
  Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.ICommittee)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)

    MyBase.New(ConnectionKey)
  End Sub

''' <summary>
''' Builds the address from the pair "Committee" and "Education" through
''' DashboardCloudService.getEndpointAddress; each class in this file differs here only in that
''' pair, and a wrong pair would point its calls at another service.
''' </summary>
Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Committee", "Education"))
End Function

''' <summary>
''' Tracking starts only after the service returns the record, so HasChanges reflects edits made by
''' the caller afterwards rather than the loaded state.
''' </summary>
Function GetCommittee(ByVal Committee As Guid) As Tortenix.DataObject.Models.tblCommittee
    Dim oRet = Client.GetCommittee(ConnectionKey, Committee)
    oRet.StartTrackingAll()
    Return oRet
  End Function

  ''' <summary>
  ''' The sequence is: send, then AcceptAllChanges, then clear the "Committee" cache. Because of
  ''' this order, a second call with no new edits sends nothing, and the next CommitteeLookup
  ''' fetches fresh rows. If the service call throws, the two later steps are skipped, so the edits
  ''' stay pending for a retry.
  ''' </summary>
  Sub UpdateCommittee(ByVal UpdateContext As UpdateContext, ByVal tblCommittee As tblCommittee)
    If tblCommittee.HasChanges Then
      Client.UpdateCommittee(ConnectionKey, UpdateContext, tblCommittee)
      tblCommittee.AcceptAllChanges()
      CacheList.InvalidateCache("Committee")
    End If
  End Sub
  ''' <summary>
  ''' When isTortenixLive is false, the list is read from the local lookup cache under the key
  ''' "Committee" and fetched from the service only on a miss, then saved. When live, the local
  ''' cache is neither read nor written, so every call goes to the service. The other lookup
  ''' methods in this file follow the same pattern with their own key.
  ''' </summary>
  Function CommitteeLookup(ByVal IncludeArchive As Boolean) As List(Of dtoCommitteeLookup)
    Dim oCache As DataObjectLookupBase(Of dtoCommitteeLookup) = Nothing
    Dim oCacheLk As New Tortenix.CoreV4.LookupBase(Of dtoCommitteeLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
      oCache = oCacheLk.GetLookupCache("Committee")
    End If
    If oCache Is Nothing Then
      oCache = Client.CommitteeLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
        oCacheLk.SaveLookupCache(oCache)
      End If
    End If
    ' The Archive filter is added only when IncludeArchive is False, and GetFilteredLookupList
    ' applies it. For example, with rows A (Archive False) and B (Archive True), False returns
    ' only A, while True returns both.
    If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
    Return oCache.GetFilteredLookupList

  End Function



  ''' <summary>
  ''' The member list is returned as the service gives it, with no StartTrackingAll call, unlike
  ''' GetCommittee.
  ''' </summary>
  Function GetCommitteeMembers(ByVal Committee As Guid) As List(Of tblCommitteeMember)
    Return Client.GetCommitteeMembers(ConnectionKey, Committee)
  End Function

  Function GetCommitteesByContact(ByVal ContactID As System.Guid) As List(Of tblCommitteeMember)
    Return Client.GetCommitteesByContact(ConnectionKey, ContactID)
  End Function


  ''' <summary>
  ''' Same load-then-track pattern as GetCommittee, for member types.
  ''' </summary>
  Function GetCommitteeMemberType(ByVal CommitteeMemberType As Guid) As Tortenix.DataObject.Models.tblCommitteeMemberType
    Dim oRet = Client.GetCommitteeMemberType(ConnectionKey, CommitteeMemberType)
    oRet.StartTrackingAll()
    Return oRet
  End Function

  ''' <summary>
  ''' After a successful save this clears the "CommitteeMemberType" cache key, which is the key
  ''' CommitteeMemberTypeLookup reads.
  ''' </summary>
  Sub UpdateCommitteeMemberType(ByVal UpdateContext As UpdateContext, ByVal tblCommitteeMemberType As tblCommitteeMemberType)
    If tblCommitteeMemberType.HasChanges Then
      Client.UpdateCommitteeMemberType(ConnectionKey, UpdateContext, tblCommitteeMemberType)
      tblCommitteeMemberType.AcceptAllChanges()
      CacheList.InvalidateCache("CommitteeMemberType")
    End If
  End Sub
  ''' <summary>
  ''' Uses its own cache key "CommitteeMemberType" and fetches from CommitteeMemberTypeLK on a miss.
  ''' </summary>
  Function CommitteeMemberTypeLookup(ByVal IncludeArchive As Boolean) As List(Of dtoCommitteeMemberTypeLookup)
    Dim oCache As DataObjectLookupBase(Of dtoCommitteeMemberTypeLookup) = Nothing
    Dim oCacheLk As New Tortenix.CoreV4.LookupBase(Of dtoCommitteeMemberTypeLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
      oCache = oCacheLk.GetLookupCache("CommitteeMemberType")
    End If
    If oCache Is Nothing Then
      oCache = Client.CommitteeMemberTypeLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
        oCacheLk.SaveLookupCache(oCache)
      End If
    End If
    If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
    Return oCache.GetFilteredLookupList

  End Function

  ''' <summary>
  ''' Both meeting queries pass through to the service: one keyed by committee, the other by
  ''' contact.
  ''' </summary>
  Function GetMeetingsByCommittee(ByVal Committee As Guid) As List(Of tblCommitteeMeeting)
    Return Client.GetMeetingsByCommittee(ConnectionKey, Committee)
  End Function

  Function GetMeetingsByMember(ByVal ContactID As Guid) As List(Of tblCommitteeMeeting)
    Return Client.GetMeetingsByMember(ConnectionKey, ContactID)
  End Function

  ''' <summary>
  ''' The whole list is sent on every call, with no HasChanges check and no AcceptAllChanges or
  ''' cache step afterwards.
  ''' </summary>
  Sub UpdateMeetingList(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCommitteeMeetingList As List(Of tblCommitteeMeeting))
    Client.UpdateMeetingList(ConnectionKey, UpdateContext, tblCommitteeMeetingList)
  End Sub

End Class

''' <summary>
''' Bad Debt WCF Client
''' </summary>
Public Class BadDebt
Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IBadDebt)

Public Sub New(ConnectionKey As Tortenix.DataObject.ConnectionContext)
	MyBase.New(ConnectionKey)
End Sub

Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("BadDebt", "EducationFinance"))
End Function

''' <summary>
''' No return type is declared, so the function returns Object and callers must cast whatever the
''' service gives back.
''' </summary>
Function getExternalBadDebtTrxNos()
	Return Client.getExternalBadDebtTrxNos(ConnectionKey)
End Function

''' <summary>
''' The three bad-debt list methods forward the list unchanged and do no change-tracking or cache
''' work of their own.
''' </summary>
Sub AmendBadDebtList(ByVal UpdateContext As UpdateContext, ByVal listExternalBadDebtAmend As List(Of tblExternalBadDebt))
	Client.AmendBadDebtList(ConnectionKey, UpdateContext, listExternalBadDebtAmend)
End Sub

Sub InsertBadDebtList(ByVal UpdateContext As UpdateContext, ByVal listExternalBadDebtInsert As List(Of tblExternalBadDebt))
	Client.InsertBadDebtList(ConnectionKey, UpdateContext, listExternalBadDebtInsert)
End Sub

''' <summary>
''' Takes the same list type as the insert call and forwards it to SetDebtorDate.
''' </summary>
Sub SetDebtorDate(ByVal UpdateContext As UpdateContext, ByVal listExternalBadDebtInsert As List(Of tblExternalBadDebt))
	Client.SetDebtorDate(ConnectionKey, UpdateContext, listExternalBadDebtInsert)
End Sub
End Class

''' <summary>
''' Opportunity WCF Client
''' </summary>
Public Class Opportunity
  Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IOpportunity)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)

    MyBase.New(ConnectionKey)
  End Sub

Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Opportunity", "Education"))
End Function

Function GetOpportunity(ByVal Opportunity As Guid) As Tortenix.DataObject.Models.tblOpportunity
    Dim oRet = Client.GetOpportunity(ConnectionKey, Opportunity)
    oRet.StartTrackingAll()
    Return oRet
  End Function

  ''' <summary>
  ''' Passes the extract parameters through and returns the service result as is.
  ''' </summary>
  Function GetOpportunityExtract(dtoExtractOpportunityParameters As dtoExtractOpportunityParameters) As Tortenix.DataObject.dtoExtactResult
    Return Client.GetOpportunityExtract(ConnectionKey, dtoExtractOpportunityParameters)
  End Function

  Sub UpdateOpportunity(ByVal UpdateContext As UpdateContext, ByVal tblOpportunity As tblOpportunity)
    ' The save also triggers when the opportunity itself is unchanged but a linked contact is
    ' present and changed. For example, editing only tblContactByContactID still sends the update,
    ' while a missing (Nothing) contact is skipped rather than checked.
    If tblOpportunity.HasChanges OrElse (tblOpportunity.tblContactByAccountID IsNot Nothing AndAlso tblOpportunity.tblContactByAccountID.HasChanges) OrElse (tblOpportunity.tblContactByContactID IsNot Nothing AndAlso tblOpportunity.tblContactByContactID.HasChanges) Then
      Client.UpdateOpportunity(ConnectionKey, UpdateContext, tblOpportunity)
      ' AcceptAllChanges is called on the opportunity only after the service call returns, and
      ' then the "Opportunity" lookup cache is cleared.
      tblOpportunity.AcceptAllChanges()
      CacheList.InvalidateCache("Opportunity")
    End If
  End Sub
  ''' <summary>
  ''' Fills from OpportunityLK on a cache miss under the key "Opportunity".
  ''' </summary>
  Function OpportunityLookup(ByVal IncludeArchive As Boolean) As List(Of dtoOpportunityLookup)
    Dim oCache As DataObjectLookupBase(Of dtoOpportunityLookup) = Nothing
    Dim oCacheLk As New Tortenix.CoreV4.LookupBase(Of dtoOpportunityLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
      oCache = oCacheLk.GetLookupCache("Opportunity")
    End If
    If oCache Is Nothing Then
      oCache = Client.OpportunityLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
        oCacheLk.SaveLookupCache(oCache)
      End If
    End If
    If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
    Return oCache.GetFilteredLookupList

  End Function

End Class

''' <summary>
''' JobRole WCF Client
''' </summary>
Public Class JobRole
  Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IJobRole)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)

    MyBase.New(ConnectionKey)
  End Sub

Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("JobRole", "Education"))
End Function

''' <summary>
''' The job role is returned with tracking started, ready for UpdateJobRole.
''' </summary>
Function GetJobRole(ByVal JobRole As Guid) As Tortenix.DataObject.Models.tblJobRole
    Dim oRet = Client.GetJobRole(ConnectionKey, JobRole)
    oRet.StartTrackingAll()
    Return oRet
  End Function

  ''' <summary>
  ''' This only saves when HasChanges is true, then clears the "JobRole" key that JobRoleLookup
  ''' reads.
  ''' </summary>
  Sub UpdateJobRole(ByVal UpdateContext As UpdateContext, ByVal tblJobRole As tblJobRole)
    If tblJobRole.HasChanges Then
      Client.UpdateJobRole(ConnectionKey, UpdateContext, tblJobRole)
      tblJobRole.AcceptAllChanges()
      CacheList.InvalidateCache("JobRole")
    End If
  End Sub
  ''' <summary>
  ''' Follows the CommitteeLookup flow with the key "JobRole" and the JobRoleLK fetch.
  ''' </summary>
  Function JobRoleLookup(ByVal IncludeArchive As Boolean) As List(Of dtoJobRoleLookup)
    Dim oCache As DataObjectLookupBase(Of dtoJobRoleLookup) = Nothing
    Dim oCacheLk As New Tortenix.CoreV4.LookupBase(Of dtoJobRoleLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
      oCache = oCacheLk.GetLookupCache("JobRole")
    End If
    If oCache Is Nothing Then
      oCache = Client.JobRoleLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
        oCacheLk.SaveLookupCache(oCache)
      End If
    End If
    If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
    Return oCache.GetFilteredLookupList

  End Function

End Class

''' <summary>
''' BusinessType WCF Client
''' </summary>
Public Class BusinessType
  Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IBusinessType)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)

    MyBase.New(ConnectionKey)
  End Sub

Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("BusinessType", "Education"))
End Function

''' <summary>
''' Loads the business type and starts tracking before returning it.
''' </summary>
Function GetBusinessType(ByVal BusinessType As Guid) As Tortenix.DataObject.Models.tblBusinessType
    Dim oRet = Client.GetBusinessType(ConnectionKey, BusinessType)
    oRet.StartTrackingAll()
    Return oRet
  End Function

  ''' <summary>
  ''' Clears the "BusinessType" cache only after a save that actually ran.
  ''' </summary>
  Sub UpdateBusinessType(ByVal UpdateContext As UpdateContext, ByVal tblBusinessType As tblBusinessType)
    If tblBusinessType.HasChanges Then
      Client.UpdateBusinessType(ConnectionKey, UpdateContext, tblBusinessType)
      tblBusinessType.AcceptAllChanges()
      CacheList.InvalidateCache("BusinessType")
	End If
End Sub
''' <summary>
''' The cache key and the service fetch (BusinessTypeLK) are the only differences from
''' CommitteeLookup.
''' </summary>
Function BusinessTypeLookup(ByVal IncludeArchive As Boolean) As List(Of dtoBusinessTypeLookup)
	Dim oCache As DataObjectLookupBase(Of dtoBusinessTypeLookup) = Nothing
	Dim oCacheLk As New Tortenix.CoreV4.LookupBase(Of dtoBusinessTypeLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
		oCache = oCacheLk.GetLookupCache("BusinessType")
	End If
	If oCache Is Nothing Then
		oCache = Client.BusinessTypeLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
			oCacheLk.SaveLookupCache(oCache)
		End If
	End If
	If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
	Return oCache.GetFilteredLookupList

End Function

End Class

''' <summary>
''' Area WCF Client
''' </summary>
Public Class Area
  Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IArea)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)

    MyBase.New(ConnectionKey)
End Sub

Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Area", "Education"))
End Function

''' <summary>
''' Gets the description through GetArea, so each call makes a full service fetch and starts
''' tracking on an entity that is then discarded.
''' </summary>
Function GetAreaDsc(ByVal Area As Guid) As String
    Return GetArea(Area).AreaDsc
  End Function
  Function GetArea(ByVal Area As Guid) As Tortenix.DataObject.Models.tblArea
    Dim oRet = Client.GetArea(ConnectionKey, Area)
    oRet.StartTrackingAll()
    Return oRet
  End Function
  ''' <summary>
  ''' Returns the message text when AreaDsc is empty and an empty string otherwise. VB string
  ''' equality treats Nothing as equal to "", so a Nothing description also yields the message.
  ''' </summary>
  Function ValidateArea(ByVal tblArea As Tortenix.DataObject.Models.tblArea) As String
    If tblArea.AreaDsc = "" Then
      Return "Please enter the area description"
    End If
    Return ""
End Function

  ''' <summary>
  ''' This saves only changed areas, then clears the "Area" key so AreaLookup reloads.
  ''' </summary>
  Sub UpdateArea(ByVal UpdateContext As UpdateContext, ByVal tblArea As tblArea)
    If tblArea.HasChanges Then
      Client.UpdateArea(ConnectionKey, UpdateContext, tblArea)
      tblArea.AcceptAllChanges()
      CacheList.InvalidateCache("Area")
    End If
  End Sub
''' <summary>
''' Reads the "Area" key and falls back to AreaLK, with the same Archive filter rule.
''' </summary>
Function AreaLookup(ByVal IncludeArchive As Boolean) As List(Of dtoAreaLookup)
	Dim oCache As DataObjectLookupBase(Of dtoAreaLookup) = Nothing
	Dim oCacheLk As New Tortenix.CoreV4.LookupBase(Of dtoAreaLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
		oCache = oCacheLk.GetLookupCache("Area")
	End If
	If oCache Is Nothing Then
		oCache = Client.AreaLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
			oCacheLk.SaveLookupCache(oCache)
		End If
	End If
	If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
	Return oCache.GetFilteredLookupList

End Function
End Class

''' <summary>
''' Assessment WCF Client
''' </summary>
Public Class Assessment
  Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IAssessment)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)

    MyBase.New(ConnectionKey)
End Sub

''' <summary>
''' This endpoint pairs "Assessment" with "Education", while Asset and BadDebt use
''' "EducationFinance".
''' </summary>
Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Assessment", "Education"))
End Function

Function GetAssessment(ByVal Assessment As Guid) As Tortenix.DataObject.Models.tblAssessment
    Dim oRet = Client.GetAssessment(ConnectionKey, Assessment)
    oRet.StartTrackingAll()
    Return oRet
  End Function
  ''' <summary>
  ''' Only the change tracking is reset after saving; no cache key is cleared here.
  ''' </summary>
  Sub UpdateAssessment(ByVal UpdateContext As UpdateContext, ByVal tblAssessment As tblAssessment)
    If tblAssessment.HasChanges Then
      Client.UpdateAssessment(ConnectionKey, UpdateContext, tblAssessment)
      tblAssessment.AcceptAllChanges()
    End If
  End Sub

  ''' <summary>
  ''' No return type is declared, so the result is Object; it holds the message when AssessmentCode
  ''' is empty or Nothing, and an empty string otherwise.
  ''' </summary>
  Function ValidateAssessment(ByVal tblAssessment As tblAssessment)
    If tblAssessment.AssessmentCode = "" Then Return "Please enter the assessment code"

    Return ""
  End Function
  ''' <summary>
  ''' Delegates to the two-argument overload with IncludeUnspecified set to False.
  ''' </summary>
  Function AssessmentLookup(ByVal IncludeArchive As Boolean) As List(Of dtoAssessmentLookup)
    Return AssessmentLookup(IncludeArchive, False)
  End Function
  ''' <summary>
  ''' Cache key "Assessment", with AssessmentLK as the fetch on a miss.
  ''' </summary>
  Function AssessmentLookup(ByVal IncludeArchive As Boolean, ByVal IncludeUnspecified As Boolean) As List(Of dtoAssessmentLookup)
	Dim oCache As DataObjectLookupBase(Of dtoAssessmentLookup) = Nothing
	Dim oCacheLk As New CoreV4.LookupBase(Of dtoAssessmentLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
		oCache = oCacheLk.GetLookupCache("Assessment")
	End If
	If oCache Is Nothing Then
		oCache = Client.AssessmentLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
			oCacheLk.SaveLookupCache(oCache)
		End If
	End If
	If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
    Return oCache.GetFilteredLookupList

End Function

End Class

''' <summary>
''' Asset WCF Client
''' </summary>
Public Class Asset
  Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IAsset)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)

    MyBase.New(ConnectionKey)
  End Sub

Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Asset", "EducationFinance"))
End Function

''' <summary>
''' Loads an asset from the "EducationFinance" endpoint and starts tracking before returning it.
''' </summary>
Function GetAsset(ByVal Asset As Guid) As Tortenix.DataObject.Models.tblAsset
    Dim oRet = Client.GetAsset(ConnectionKey, Asset)
    oRet.StartTrackingAll()
    Return oRet
  End Function
  ''' <summary>
  ''' Asset saves reset tracking but clear no cache key.
  ''' </summary>
  Sub UpdateAsset(ByVal UpdateContext As UpdateContext, ByVal tblAsset As tblAsset)
    If tblAsset.HasChanges Then
      Client.UpdateAsset(ConnectionKey, UpdateContext, tblAsset)
      tblAsset.AcceptAllChanges()
    End If
  End Sub

  ''' <summary>
  ''' The same empty-or-Nothing rule as ValidateArea, applied to AssetDsc.
  ''' </summary>
  Function ValidateAsset(ByVal tblAsset As tblAsset) As String
    If tblAsset.AssetDsc = "" Then Return "Please enter the Asset description"
    Return ""
  End Function
  ''' <summary>
  ''' Each call costs a full GetAsset fetch just to read one field.
  ''' </summary>
  Function GetAssetDsc(ByVal Asset As Guid) As String
    Return GetAsset(Asset).AssetDsc
  End Function
  ''' <summary>
  ''' Cache key "Asset", with AssetLK as the fetch on a miss.
  ''' </summary>
  Function AssetLookup(ByVal IncludeArchive As Boolean) As List(Of dtoAssetLookup)
	Dim oCache As DataObjectLookupBase(Of dtoAssetLookup) = Nothing
	Dim oCacheLk As New CoreV4.LookupBase(Of dtoAssetLookup)(ConnectionKey)
    If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
		oCache = oCacheLk.GetLookupCache("Asset")
	End If
	If oCache Is Nothing Then
		oCache = Client.AssetLK(ConnectionKey)
      If Not Tortenix.Connector.ConnectorSharedData.isTortenixLive Then
			oCacheLk.SaveLookupCache(oCache)
		End If
	End If
	If IncludeArchive = False Then oCache.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
    Return oCache.GetFilteredLookupList

End Function
End Class

''' <summary>
''' Records and queries audit entries through the "AuditEntry" service in the "Dashboard" group.
''' </summary>
Public Class AuditEntry
  Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IAuditEntry)

  Public Sub New(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext)
    MyBase.new(ConnectionKey)
End Sub

Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
	Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("AuditEntry", "Dashboard"))
End Function

  ''' <summary>
  ''' Nothing is written unless both a current user and a current connection exist; otherwise the
  ''' call returns silently. The asserts run only in debug builds, and the entry is sent at once
  ''' through UpdateAuditEntry with the current user's ID.
  ''' </summary>
  Sub CreateOpenExistingRecordCardAuditEntry(ByVal RecordKey As String, ByVal RecordDsc As String, ByVal RecordID As Guid)
    If CoreV4.Common.CurrenttblUser IsNot Nothing AndAlso Tortenix.Connector.ConnectorSharedData.curConnection IsNot Nothing Then
      Diagnostics.Debug.Assert(RecordKey IsNot Nothing AndAlso RecordKey.Length > 0, "Record Card Key must be set for correct auditing.")
      Diagnostics.Debug.Assert(RecordDsc.Length > 0, "Record Card RecordDsc must be set for correct auditing.")
      Dim UserId = CoreV4.Common.CurrenttblUser.UserID
      Dim tblAuditEntry = New tblAuditEntry(UserId, RecordKey)

      ' The entry type value is kept as the literal "V" and is stored with the description and
      ' record ID.
      tblAuditEntry.EntryType = "V"
      tblAuditEntry.RecordDsc = RecordDsc
      tblAuditEntry.RecordID = RecordID
      tblAuditEntry.RecordKey = RecordKey

      UpdateAuditEntry(tblAuditEntry)
    End If
  End Sub

  ''' <summary>
  ''' Copies the service result into a new List, so the caller owns a list it can change without
  ''' touching what the client returned.
  ''' </summary>
  Function GetAuditEntries(ByVal UserID As Nullable(Of Guid), ByVal RecordKey As String, ByVal RecordID As Nullable(Of Guid), ByVal FromDate As DateTime, ByVal ToDate As DateTime) As List(Of dtoAuditEntry)
    Return New List(Of dtoAuditEntry)(Client.GetAuditEntries(ConnectionKey, UserID, RecordKey, RecordID, FromDate, ToDate))
  End Function

  ''' <summary>
  ''' This sends the entry directly, with no HasChanges check or AcceptAllChanges, unlike the entity
  ''' Update methods above.
  ''' </summary>
  Sub UpdateAuditEntry(ByVal tblAuditEntry As tblAuditEntry)
    Client.UpdateAuditEntry(ConnectionKey, tblAuditEntry)
  End Sub
End Class
