' Wraps the ledger code service for the dashboard: reads a record by its own key or by an activity
' rate key, saves edits, checks the required text fields and builds a lookup list. Each call hands
' the ConnectionKey from the base class to the Client proxy for the address that GetEndPoint
' returns. UpdateLedgerCode relies on the record tracking its own changes. The lookup either reads
' a local cache or fills it, depending on the live flag, and then it can hide archived rows.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

Public Class LedgerCode
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ILedgerCode)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    ''' <summary>
    ''' Points this client at the address looked up for "LedgerCode" under "EducationFinance".
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("LedgerCode", "EducationFinance"))
    End Function
    Public Function GetLedgerCode(LedgerCode As Guid) As tblLedgerCode
        Return Client.GetLedgerCode(ConnectionKey, LedgerCode)
    End Function

    Public Function GetLedgerCodeByActivityRate(ActivityRate As Guid) As tblLedgerCode
        Return Client.GetLedgerCodeByActivityRate(ConnectionKey, ActivityRate)
    End Function

    ''' <summary>
    ''' Sends the record only when it reports changes, so an unedited record costs no service call.
    ''' AcceptAllChanges runs only after the call returns, so if the service throws, the record
    ''' keeps its pending changes and can be saved again.
    ''' </summary>
    Public Sub UpdateLedgerCode(UpdateContext As UpdateContext, tblLedgerCode As tblLedgerCode)
        If tblLedgerCode.HasChanges Then
            Client.UpdateLedgerCode(ConnectionKey, UpdateContext, tblLedgerCode)

            tblLedgerCode.AcceptAllChanges()
        End If
    End Sub

    ''' <summary>
    ''' Returns the message for the first check that fails, or an empty string when both
    ''' descriptions hold non-blank text. A description of only spaces trims to empty and fails.
    ''' </summary>
    Public Function ValidateLedgerCode(tblLedgerCode As tblLedgerCode) As String
        If tblLedgerCode.LedgerCodeDsc.Trim = "" Then Return "Please enter the Ledger Codes description"

        If tblLedgerCode.LedgerCodeShortDsc.Trim = "" Then Return "Please enter the Ledger Code short description"

        Return ""
    End Function

    Public Function LedgerCodeLookup(IncludeArchive As Boolean) As List(Of dtoLedgerCodeLookup)

        Dim lk As DataObjectLookupBase(Of dtoLedgerCodeLookup) = Nothing

        Dim LcLookupCache As New LookupBase(Of dtoLedgerCodeLookup)(ConnectionKey)
        ' The local cache is read only when isTortenixLive is False. On a cache miss the list
        ' comes from the service and is saved for next time. When live, it is always fetched
        ' and never cached.
        If Not Connector.ConnectorSharedData.isTortenixLive Then
            lk = LcLookupCache.GetLookupCache("LedgerCode")
        End If
        If lk Is Nothing Then
            lk = Me.Client.LedgerCodeLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then LcLookupCache.SaveLookupCache(lk)
        End If
        ' The Archive filter is added after SaveLookupCache has run, so the save happens before
        ' any archive filter is set on the list.
        If Not IncludeArchive Then
            lk.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.UserDefined, False)
        End If
        Return lk.GetFilteredLookupList
    End Function

End Class
