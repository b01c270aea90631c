' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: the ledger's mail route that 039's ContactActivityProxy.SendCreditMemoToUser calls. The
' server queues the credit memo as an e-mail to the debtor: a contact activity with one item to the
' debtor's contact address, linked to the ledger (LinkType 120, the credit's TransType).
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Models

Partial Public Class DataServer

    Private Function SendCreditMemo(Db As SqliteConnection, Query As Specialized.NameValueCollection) As ServerReplyContext
        Dim Debtor = Guid.Parse(Query("Debtor"))
        Dim Ledger = Guid.Parse(Query("Ledger"))
        Dim ContactTable = GetModelTable("Contact")
        EnsureTable(Db, ContactTable)
        Dim Contact = CType(ReadModels(Db, ContactTable, New Specialized.NameValueCollection From {{"ContactID", Debtor.ToString}}, "").FirstOrDefault, ContactModel)
        Dim Reply As New ServerReplyContext
        If Contact Is Nothing Then
            Reply.SetError("Send Credit Memo", "The debtor stands in no contact")
            Return Reply
        End If
        Dim Activity = ContactActivityModel.CreateContactActivityModel(Guid.Empty, "", Contact.Email, Debtor, Nothing, "Credit Note", MessageContentTemplateModel.MessageContentTypeEnum.InvoiceLink,
                                                                       "", "", Contact.ContactName, XperiosEnums.TransTypeEnum.DebtorLedgerCredit, Ledger)
        Dim ActivityTable = GetModelTable("ContactActivity")
        EnsureTable(Db, ActivityTable)
        Reply = UpdateModels(Db, ActivityTable, {Activity})
        If Not Reply.Success Then Return Reply
        Dim ItemTable = GetModelTable("ContactActivityItem")
        EnsureTable(Db, ItemTable)
        Return UpdateModels(Db, ItemTable, Activity.ContactActivityItemModels)
    End Function

End Class
