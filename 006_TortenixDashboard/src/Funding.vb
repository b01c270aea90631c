' Wraps a WCF service client for funding records: it reads one record, checks its description,
' sends edits back, builds a lookup list and turns a venue contact ID into a funding ID.
' GetFunding starts change tracking on the record it returns. UpdateFunding uses HasChanges to
' decide whether to call the service, so edits should be made to an instance obtained through
' GetFunding.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Core

Public Class Funding
    Inherits DashboardWCFClientBase(Of IFunding)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' The address comes from DashboardCloudService.getEndpointAddress called with "Funding" and
    ''' "Education".
    ''' </summary>
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Funding", "Education"))
    End Function

#Region "Read/Update"

    Public Function GetFunding(Funding As Guid) As tblFunding

        Dim _instance As tblFunding

        _instance = Me.Client.GetFunding(ConnectionKey, Funding)
        ' Tracking starts right after the fetch so that edits made by the caller count as changes.
        _instance.StartTrackingAll
        Return _instance

    End Function

    Public Sub UpdateFunding(UpdateContext As UpdateContext, tblFunding As tblFunding)

        ' An unchanged record makes no service call. AcceptAllChanges runs only after the service
        ' call returns, so the same edits are not sent twice; if the call throws, the edits stay
        ' pending.
        If tblFunding.HasChanges Then

            Me.Client.UpdateFunding(ConnectionKey, UpdateContext, tblFunding)
            tblFunding.AcceptAllChanges

        End If

    End Sub

    Public Function ValidateFunding(tblFunding As tblFunding) As String
        ' An empty string means the record is valid. Any description that is blank after trimming
        ' returns the message.
        If tblFunding.FundingDsc.Trim = "" Then
            Return "Please enter the charge category description"
        End If
        Return ""
    End Function
#End Region

#Region "Lookups"

    Public Function FundingLookup(IncludeArchive As Boolean) As List(Of dtoFundingLookup)

        Dim LK As Manager.DataObject.DataObjectLookupBase(Of dtoFundingLookup) = Nothing
        Dim LC As LookupBase(Of dtoFundingLookup) = New LookupBase(Of dtoFundingLookup)(ConnectionKey)

        ' Outside live mode, the cached list named "Funding" is tried first and any freshly
        ' fetched list is saved. In live mode every call goes to the service. Archived rows are
        ' filtered out afterwards unless IncludeArchive is True.
        If Connector.ConnectorSharedData.isTortenixLive = False Then LK = LC.GetLookupCache("Funding")
        If LK Is Nothing Then
            LK = Client.FundingLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then LC.SaveLookupCache(LK)
        End If
        If Not IncludeArchive Then LK.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)

        Return LK.GetFilteredLookupList

    End Function

    Public Function GetFundingByVenueContactID(VenueID as guid) As Guid
        Dim output As Guid
        output = Client.GetFundingByVenueContactID(ConnectionKey, VenueID)
        Return output
    End Function


#End Region

End Class
