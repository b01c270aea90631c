' Part of the data server stand-in (DataServer.vb), which stands in for the program's REST data
' server: the ledger's mail routes that 039's ContactActivityProxy.SendCreditMemoToUser and
' SendDueInvoiceEmailToUser call. The server queues the credit memo or the due invoice's link as an
' e-mail to the debtor: a contact activity with one item to the debtor's contact address, linked to
' the ledger (LinkType the credit's or the invoice's TransType). And the standard mail route that
' ContactActivityProxy.CreateEmailAsync posts a contact activity to (the ledger's refund-issued
' e-mail): the server queues the activity and its items as they come.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Models

Partial Public Class DataServer

    Private Function SendCreditMemo(Db As SqliteConnection, Query As Specialized.NameValueCollection) As ServerReplyContext
        Return QueueLedgerMail(Db, Query, "Send Credit Memo", "Credit Note", XperiosEnums.TransTypeEnum.DebtorLedgerCredit)
    End Function

    Private Function SendDueInvoice(Db As SqliteConnection, Query As Specialized.NameValueCollection) As ServerReplyContext
        Return QueueLedgerMail(Db, Query, "Send Due Invoice", "Invoice", XperiosEnums.TransTypeEnum.DebtorLedgerInvoice)
    End Function

    Private Function QueueLedgerMail(Db As SqliteConnection, Query As Specialized.NameValueCollection, Title As String, Subject As String, LinkType As Integer) As ServerReplyContext
        Dim Debtor = Guid.Parse(Query("Debtor"))
        Dim Ledger = Guid.Parse(Query("Ledger"))
        Dim ContactTable = GetModelTable("Contact")
        EnsureTable(Db, ContactTable)
        Dim Contact = CType(ReadModels(Db, ContactTable, New Specialized.NameValueCollection From {{"ContactID", Debtor.ToString}}, "").FirstOrDefault, ContactModel)
        Dim Reply As New ServerReplyContext
        If Contact Is Nothing Then
            Reply.SetError(Title, "The debtor stands in no contact")
            Return Reply
        End If
        Dim Activity = ContactActivityModel.CreateContactActivityModel(Guid.Empty, "", Contact.Email, Debtor, Nothing, Subject, MessageContentTemplateModel.MessageContentTypeEnum.InvoiceLink,
                                                                       "", "", Contact.ContactName, LinkType, Ledger)
        Return QueueActivity(Db, Activity)
    End Function

    Private Function SendStandardMail(Db As SqliteConnection, Body As String) As ServerReplyContext
        Return QueueActivity(Db, JsonConvert.DeserializeObject(Of ContactActivityModel)(Body))
    End Function

    Private Function QueueActivity(Db As SqliteConnection, Activity As ContactActivityModel) As ServerReplyContext
        Dim ActivityTable = GetModelTable("ContactActivity")
        EnsureTable(Db, ActivityTable)
        ' Its items are its dependants, stored with it.
        Return UpdateModels(Db, ActivityTable, {Activity})
    End Function

End Class
