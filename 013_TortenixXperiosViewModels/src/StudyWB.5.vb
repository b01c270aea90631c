' Commits one imported study charge in two sequential server saves: first a study member item
' record, then a ledger invoice line that refers to it through the item's new ID. The invoice line
' is only built after the first save succeeds. Either failure is passed to the caller's
' ErrorAction, and the method returns False. The parent import view model supplies shared ledger
' settings and a keyed list of linked entries that persists across records, which is used here to
' number lines within each invoice.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class StudyWB
    Inherits ImportModelBase

    Public Overrides Async Function CommitAsync(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

        Dim blnSuccess As ServerReplyContext

        Dim svrItem As ServerReplyContext

        Dim transID As Guid = Guid.NewGuid
        ' The net charge is cost less both bursaries and the discount, e.g. 500 − (100 + 50 + 25)
        ' = 325; all three amounts are subtracted even when the matching bursary IDs are empty.
        Dim goodsValue As Decimal = Decimal.Subtract(Cost, Decimal.Add(Decimal.Add(Bursary1Amt, Bursary2Amt), DiscountAmt))

        Dim StudyMemberItem As New StudyMemberItemModel With
        {
                      .StudyMemberItem = transID,
                      .StudyMember = StudyMemberID,
                      .StudyItem = StudyItemID,
                      .Narrative = "",
                      .Cost = Cost,
                      .Bursary1Amt = Bursary1Amt,
                      .Bursary2Amt = Bursary2Amt,
                      .DiscountDsc = DiscountDsc,
                      .Discount = DiscountAmt,
                      .ActivityPlan = ActivityPlan
                     }

        svrItem = Await (New StudyMemberItemProxy).UpdateStudyMemberItemModelAsync(StudyMemberItem)

        If Not svrItem.Success Then
            ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedStudyMemberItem_Label", "Commit failed at Study Member Item") & " " & svrItem.ErrorContext.Message)
            Return False
        End If

        Dim dlInvoiceLine = New DLInvoiceLineModel With
                    {
                        .TransLineID = Guid.NewGuid
                    }

        'sets values from ledger transaction model
        dlInvoiceLine.TransID = InvoiceTransID
        dlInvoiceLine.Status = "A"
        ' Created on first use so that later records in the same import append to one shared list.
        If Not Parent.LinkModels.ContainsKey("InvoiceLine") Then Parent.LinkModels.Add("InvoiceLine", New List(Of IImportLinkedList))
        Parent.LinkModels("InvoiceLine").Add(New ImportInvoice With {.TransID = InvoiceTransID})
        ' Counts entries for this invoice including the one just added, so the first line is 1 and
        ' the next is 2; moving this above the Add would start numbering at 0.
        dlInvoiceLine.TransLineNo = Parent.LinkModels("InvoiceLine").Where(Function(x) CType(x, ImportInvoice).TransID = InvoiceTransID).Count
        dlInvoiceLine.TransType = 110
        dlInvoiceLine.VATCode = Parent.VatCode
        dlInvoiceLine.VATRate = Decimal.Zero
        dlInvoiceLine.Cost = Cost
        dlInvoiceLine.GoodsValue = goodsValue
        dlInvoiceLine.VATValue = Decimal.Zero
        dlInvoiceLine.Narrative = StudyItemDsc
        dlInvoiceLine.LedgerCode = Parent.LedgerCode
        ' Links the invoice line back to the study member item saved above.
        dlInvoiceLine.SourceID = transID
        dlInvoiceLine.SourceType = 13
        dlInvoiceLine.ServiceType = Parent.StudyServiceType
        dlInvoiceLine.PupilID = PupilID

        If Bursary1ID <> Guid.Empty Then
            dlInvoiceLine.Bursary1 = Bursary1ID
            dlInvoiceLine.Bursary1Amt = Bursary1Amt
        End If

        If Bursary2ID <> Guid.Empty Then
            dlInvoiceLine.Bursary2 = Bursary2ID
            dlInvoiceLine.Bursary2Amt = Bursary2Amt
        End If

        If DiscountDsc <> "" Then
            dlInvoiceLine.DiscountCodeAmt = DiscountAmt
            dlInvoiceLine.DiscountDsc = DiscountDsc
        End If

        ' The proxy is disposed even when the failure branch returns early.
        Using DLLines As New DLInvoiceLineProxy

            blnSuccess = Await DLLines.UpdateDLInvoiceLineModelAsync(dlInvoiceLine)

            If Not blnSuccess.Success Then
                ErrorAction(XperiosLanguage.GetLanguageString("CommitFailedInvoiceLine_Label", "Commit failed creating Invoice Line") & " " & blnSuccess.ErrorContext.Message)
                Return False
            End If

        End Using

        Return True

    End Function

End Class
