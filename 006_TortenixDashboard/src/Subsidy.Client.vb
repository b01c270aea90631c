' Wraps the remote Subsidy service for the dashboard. Each method forwards to the service channel
' supplied by the base class and passes the stored ConnectionKey, adding a little client-side work
' on top. A save sends the record only when it has changes, and validation is done locally. The
' lookup list comes from a local cache outside live sessions and is then filtered by archive
' state.
Option Strict On
Option Explicit On

Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Connector

Public Class Subsidy
    Inherits DashboardWCFClientBase(Of ISubsidy)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        ' The endpoint address is resolved from the service name and area, with no extra address
        ' headers.
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Subsidy", "Education"), New System.ServiceModel.Channels.AddressHeader() {})
    End Function

    Public Function GetSubsidy(ByVal Subsidy As Guid) As tblSubsidy
        Dim ReturnValue As tblSubsidy
        ReturnValue = Me.Client.GetSubsidy(Me.ConnectionKey, Subsidy)
        Return ReturnValue
    End Function

    Public Sub UpdateSubsidy(ByVal UpdateContext As UpdateContext, ByVal tblSubsidy As tblSubsidy)
        ' An unchanged record makes no service call. AcceptAllChanges below runs in both cases, so
        ' the record always ends with no pending changes.
        If tblSubsidy.HasChanges Then
            Me.Client.UpdateSubsidy(Me.ConnectionKey, UpdateContext, tblSubsidy)
        End If
        tblSubsidy.AcceptAllChanges()
    End Sub

    Public Function ValidateSubsidy(ByVal tblSubsidy As tblSubsidy) As String
        ' Under VB string comparison a Nothing description also equals "", so it fails the same
        ' way. An empty return string means the record is valid.
        If tblSubsidy.SubsidyDsc = "" Then
            Return "Please enter the Subsidy description"
        Else
            Return ""
        End If
    End Function

    Public Function SubsidyLookup(ByVal IncludeArchive As Boolean) As List(Of dtoSubsidyLookup)
        Return SubsidyLookup(IncludeArchive, False)
    End Function

    Public Function SubsidyLookup(ByVal IncludeArchive As Boolean, ByVal IncludeNone As Boolean) As List(Of dtoSubsidyLookup)
        Dim oLookupData As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoSubsidyLookup) = Nothing
        Dim oLookupClass As New LookupBase(Of dtoSubsidyLookup)(Me.ConnectionKey)
        ' The local lookup cache is used only when isTortenixLive is False. Live sessions always
        ' fetch from the service and never save to the cache.
        If isTortenixLive = False Then
            oLookupData = oLookupClass.GetLookupCache("Subsidy")
        End If
        If oLookupData Is Nothing Then
            oLookupData = Me.Client.SubsidyLK(Me.ConnectionKey)
            If Not isTortenixLive Then
                oLookupClass.SaveLookupCache(oLookupData)
            End If
        End If

        ' When archived rows are excluded, only rows whose Archive field equals False reach the
        ' returned list.
        If Not IncludeArchive Then
            oLookupData.AddFilter("Archive", Tortenix.Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return oLookupData.GetFilteredLookupList

    End Function

End Class
