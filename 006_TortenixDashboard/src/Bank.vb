' Client-side wrapper over a bank data service that fetches, validates, merges and saves bank
' records and builds a bank lookup list. GetBank starts change tracking on the records it returns.
' That tracking lets UpdateBank call the service only for edited records and then reset them.
' BankLookup reuses a locally cached lookup unless isTortenixLive is set, and fetches from the
' service when no cached copy is found.
Imports Tortenix.DataObject.Models

Public Class Bank
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IBank)
    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("Bank", "EducationFinance"))
    End Function

    Public Function GetBank(ByVal Bank As System.Guid) As DataObject.Models.tblBank
        Dim tblBank As DataObject.Models.tblBank
        tblBank = Client.GetBank(ConnectionKey, Bank)
        ' Tracking has to start before the caller edits the record; otherwise HasChanges in
        ' UpdateBank stays false and the edits are never sent.
        tblBank.StartTrackingAll()
        Return tblBank
    End Function

    Public Sub UpdateBank(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblBank As DataObject.Models.tblBank)
        ' An edit to the linked contact alone is enough to trigger a save of the whole bank
        ' record.
        If tblBank.HasChanges OrElse tblBank.tblContact.HasChanges Then
            Client.UpdateBank(ConnectionKey, UpdateContext, tblBank)
            ' Clearing the tracked changes after the service call means a repeated UpdateBank with
            ' no new edits does not call the service again.
            tblBank.AcceptAllChanges()

        End If
    End Sub
    ''' <summary>
    ''' Validate the Bank's fields
    ''' </summary>
    Public Function ValidateBank(ByVal tblBank As DataObject.Models.tblBank) As String
        ' Only the first failing check is returned, and an empty string means the record passed;
        ' the sort code is not checked here.
        If tblBank.BankAccName = "" Then
            Return "Please enter the Bank Account Name"
        ElseIf tblBank.BankAcc = "" Then
            Return "Please enter the Bank Account Number"
        End If
        Return ""
    End Function
    Public Function GetBankSort(ByVal Bank As Guid) As String
        ' Each of these helpers makes a full GetBank round trip to read a single field.
        Return GetBank(Bank).BankSort
    End Function
    Public Function GetBankAcc(ByVal Bank As Guid) As String
        Return GetBank(Bank).BankAcc
    End Function
    Public Function BankLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoBankLookup)
        'Try to get cached lookup
        Dim lkl As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoBankLookup) = Nothing
        Dim LkUp As New CoreV4.LookupBase(Of DataObject.dtoBankLookup)(ConnectionKey)
        ' When isTortenixLive is set, the cache is neither read nor written, so every call goes to
        ' the service.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            lkl = LkUp.GetLookupCache("Bank")
        End If
        If lkl Is Nothing Then
            lkl = Client.BankLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                LkUp.SaveLookupCache(lkl)
            End If
        End If

        ' Without this filter, archived banks are returned as well.
        If IncludeArchive = False Then
            lkl.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If
        Return lkl.GetFilteredLookupList
    End Function
    Public Function CheckBank(ByVal Bank As Guid) As DataObject.Models.tblBank
        Return Client.CheckBank(ConnectionKey, Bank)
    End Function
    Public Function MergeBank(ByVal tblBankExisting As DataObject.Models.tblBank, ByVal tblBankNew As DataObject.Models.tblBank)
        ' A field that is blank on the new record is filled from the existing one, and a non-blank
        ' new value is kept. For example, an existing BankSort with a new BankSort of "" leaves
        ' the new record holding the existing sort code. tblBankNew itself is changed and then
        ' returned.
        If tblBankExisting.BankAcc <> "" AndAlso tblBankNew.BankAcc = "" Then
            tblBankNew.BankAcc = tblBankExisting.BankAcc
        End If
        If tblBankExisting.BankAccName <> "" AndAlso tblBankNew.BankAccName = "" Then
            tblBankNew.BankAccName = tblBankExisting.BankAccName
        End If
        If tblBankExisting.BankSort <> "" AndAlso tblBankNew.BankSort = "" Then
            tblBankNew.BankSort = tblBankExisting.BankSort
        End If
        Return tblBankNew
    End Function
End Class
