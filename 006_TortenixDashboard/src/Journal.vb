' Handles journals through the remote journal service in the EducationFinance area. A journal is
' fetched by transaction ID with tracking started and is sent back only when it has tracked
' changes. Direct-debit journals are also listed for lookups.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject.Lib

Public Class Journal
    Inherits DashboardWCFClientBase(Of IDataAccess.IJournal)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Journal", "EducationFinance"))
    End Function

    Public Function GetJournal(ByVal TransId As Guid) As DataObject.Models.tblJournal

        Dim dto As New DataObject.Models.tblJournal
        ' The object returned by the service replaces the new instance and has
        ' tracking started here before it is returned.
        dto = Client.GetJournal(ConnectionKey, TransId)
        ' Unlike the other readers here, a Nothing result is returned without error, and
        ' StartTracking is called rather than StartTrackingAll.
        If dto IsNot Nothing Then dto.StartTracking()
        Return dto

    End Function

    Public Sub UpdateJournal(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblJournal As DataObject.Models.tblJournal)
        'Check Payload
        If tblJournal.HasChanges = False Then
            Exit Sub
        End If

        ' Changes are accepted only after the service call returns, so a failed call leaves the
        ' journal's edits pending.
        Client.UpdateJournal(ConnectionKey, UpdateContext, tblJournal)
        tblJournal.AcceptAllChanges()

    End Sub

    Public Function DirectDebitJournalLookup() As List(Of DataObject.dtoJournalLookup)
        ' The service result is copied into a new List; no cache is consulted and no tracking is
        ' started.
        Return New List(Of DataObject.dtoJournalLookup)(Client.DirectDebitJournalLookup(ConnectionKey))

    End Function

    Public Sub PostBillingTypeTransfer(FunctionLog As Integer, Debtor As Integer, CreditReason As Integer, BillingTypefrom As Integer, BillingPeriodFrom As Integer, BillingTypeTo As Integer, BillingPeriodTo As Integer, BillingPeriodYear As Integer, PostDate As Date, Narrative As String, amount As Decimal)

    End Sub

End Class
