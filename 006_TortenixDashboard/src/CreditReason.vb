' Wraps the Education credit-reason service: reads and saves tblCreditReason records, checks the
' description, and builds the credit-reason lookup. UpdateCreditReason calls the service only when
' the record reports changes, then accepts them. The lookup tries a local cache named
' "CreditReason" unless isTortenixLive is set, and otherwise or on a cache miss asks the service
' and stores the result.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Insight

Public Class CreditReason
    Inherits DashboardWCFClientBase(Of ICreditReason)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("CreditReason", "Education"))
    End Function

    Public Function GetCreditReason(ByVal CreditReason As Guid) As Tortenix.DataObject.Models.tblCreditReason
        Return Client.GetCreditReason(ConnectionKey, CreditReason)
    End Function

    Public Sub UpdateCreditReason(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCreditReason As tblCreditReason)
        If tblCreditReason.HasChanges Then
            Client.UpdateCreditReason(ConnectionKey, UpdateContext, tblCreditReason)
            tblCreditReason.AcceptAllChanges()
        End If
    End Sub

    Public Function ValidateCreditReason(ByVal tblCreditReason As tblCreditReason) As String
        ' Returns "" for a valid record. A blank or Nothing CreditReasonDsc gives the message,
        ' because Visual Basic treats Nothing as equal to "".
        If tblCreditReason.CreditReasonDsc = "" Then
            Return "Please enter the Credit Reason description"
        Else
            Return ""
        End If

    End Function

    Public Function CreditReasonLookup(ByVal IncludeArchive As Boolean) As List(Of Tortenix.DataObject.dtoCreditReasonLookup)
        Dim lkCreditReason As DataObjectLookupBase(Of dtoCreditReasonLookup) = Nothing
        Dim DAL As LookupBase(Of dtoCreditReasonLookup) = New LookupBase(Of dtoCreditReasonLookup)(ConnectionKey)

        If Connector.ConnectorSharedData.isTortenixLive = False Then lkCreditReason = DAL.GetLookupCache("CreditReason")

        ' A cache miss, or running live, leaves lkCreditReason as Nothing, which forces the
        ' service call.
        If lkCreditReason Is Nothing Then
            lkCreditReason = Client.CreditReasonLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then DAL.SaveLookupCache(lkCreditReason)
        End If

        If IncludeArchive = False Then
            ' Archived reasons are dropped unless IncludeArchive is True.
            lkCreditReason.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.isEqualTo, False)
        End If

        Return lkCreditReason.GetFilteredLookupList()

    End Function

End Class
