' Holds the SQL text and row mapping for debtor money queries against a SQLite database, plus this
' class's constructors. The summary query returns one row of balance, pending card-schedule
' amounts and latest activity dates for a debtor bound as @Debtor. The two ledger queries read the
' same debtors ledger view columns plus two joined contact names, and ReadDebtorsLedgerItem
' expects a reader positioned on a row of either one. The ledger queries differ only in their
' filter: by parent invoice, or by debtor.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns a single row. DebtorBalance and ScheduledPayments are sums wrapped in ifnull, so
    ''' they give 0 when nothing matches. ScheduledPayments counts lines not in status 'S' on
    ''' schedules in status 'A' or 'H'. LastCardPaymentStatus is the status of the latest-due line
    ''' not in status 'P', or '' if there is none. LastPayment (TransType 520 or 560) and
    ''' LastInvoice (TransType 110) have no ifnull, so they come back NULL for a debtor without such
    ''' rows. The vbTab pieces keep the joined fragments apart; without them "tblCardScheduleLine"
    ''' and "inner join" would run together.
    ''' </summary>
    Private Const sql_Debtor_SelectFinancialSummary As String = "Select" & vbTab &
    "ifnull((Select SUM(transValue) from vw_DebtorsLedger where vw_DebtorsLedger.Debtor=@Debtor),0) As DebtorBalance," & vbTab & vbTab &
    "ifnull((Select SUM(Amount) from tblCardScheduleLine" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "inner join tblCardSchedule On tblCardSchedule.CardSchedule=tblCardScheduleLine.CardSchedule" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "where tblCardSchedule.Debtor=@Debtor" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "And tblCardScheduleLine.Status<>'S'" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "And tblCardSchedule.Status in ('A','H')),0) as ScheduledPayments," & vbTab & vbTab &
    "ifnull((Select tblCardScheduleLine.Status from tblCardScheduleLine" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "inner join tblCardSchedule On tblCardSchedule.CardSchedule=tblCardScheduleLine.CardSchedule" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "where tblCardSchedule.Debtor=@Debtor" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "And tblCardScheduleLine.Status<>'P'" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                            "order by DueDate Desc Limit 1) ,'') as LastCardPaymentStatus, " & vbTab & vbTab &
    "(Select TransDate from vw_DebtorsLedger where vw_DebtorsLedger.Debtor=@Debtor And TransType in (520,560) order by TransDate desc Limit 1) as LastPayment, " & vbTab & vbTab &
    "(Select TransDate from vw_DebtorsLedger where vw_DebtorsLedger.Debtor=@Debtor And TransType = 110 order by TransDate desc Limit 1) as LastInvoice"

    ''' <summary>
    ''' Matching on TransID as well as ParentInvoiceTransID returns the invoice's own rows together
    ''' with every row linked to it. The left joins keep rows whose CreatedBy or AuthorisedBy has no
    ''' contact row.
    ''' </summary>
    Private Const sql_DebtorsLedgerByParentInvoiceTransID As String = "Select  vw_DebtorsLedger.*," &
       "    UC.FirstName || ' ' || UC.LastName as CreatedByName," &
       "   AC.FirstName || ' ' || AC.LastName as AuthorisedByName" &
       "   from vw_DebtorsLedger" &
       "    left Join tblContact UC on UC.ContactID=CreatedBy" &
       "    left Join tblContact AC on AC.ContactID=AuthorisedBy" &
       "    where ParentInvoiceTransID=@ParentInvoiceTransID or TransID=@ParentInvoiceTransID  " & vbTab &
       "order by TransDate,TransType,TransNo"

    ''' <summary>
    ''' Uses the same column list and ordering as the parent-invoice query, so both can be read by
    ''' ReadDebtorsLedgerItem. Sorting by TransType and then TransNo gives a fixed order for rows
    ''' that share a TransDate.
    ''' </summary>
    Private Const sql_DebtorsLedgerByDebtor As String = "Select  vw_DebtorsLedger.*," &
       "    UC.FirstName || ' ' || UC.LastName as CreatedByName," &
       "   AC.FirstName || ' ' || AC.LastName as AuthorisedByName" &
       "   from vw_DebtorsLedger" &
       "    left Join tblContact UC on UC.ContactID=CreatedBy" &
       "    left Join tblContact AC on AC.ContactID=AuthorisedBy" &
       "    where Debtor=@Debtor " & vbTab &
       "order by TransDate,TransType,TransNo"

    ''' <summary>
    ''' Copies one reader row into a new model by column name, so the query must supply every name
    ''' used here. Debtor and TransID go through Guid.Parse and must hold valid GUID text. Columns
    ''' that may be NULL go through ProxyHelper.ReadSQLiteNullable with the target type's name. The
    ''' remaining columns are assigned directly and are treated as always present.
    ''' </summary>
    Private Function ReadDebtorsLedgerItem(rdr As SqliteDataReader) As Debtor_SelectLedgerModel
        Dim m As New Debtor_SelectLedgerModel
        m.Debtor = Guid.Parse(rdr("Debtor"))
        m.TransType = rdr("TransType")
        m.TransTypeAbbr = rdr("TransTypeAbbr")
        m.TransID = Guid.Parse(rdr("TransID"))
        m.TransLineID = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("TransLineID"), "Guid")
        m.TransDate = rdr("TransDate")
        m.Cost = rdr("Cost")
        m.Bursary1 = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("Bursary1"), "Guid")
        m.Bursary1Amt = rdr("Bursary1Amt")
        m.BursaryDsc1 = ProxyHelper.ReadSQLiteNullable(Of String)(rdr("BursaryDsc1"), "String")
        m.Bursary2 = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("Bursary2"), "Guid")
        m.Bursary2Amt = rdr("Bursary2Amt")
        m.BursaryDsc2 = ProxyHelper.ReadSQLiteNullable(Of String)(rdr("BursaryDsc2"), "String")
        m.Remission = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("Remission"), "Guid")
        m.RemissionAmt = rdr("RemissionAmt")
        m.RemissionDsc = ProxyHelper.ReadSQLiteNullable(Of String)(rdr("RemissionDsc"), "String")
        m.DiscountCodeID = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("DiscountCodeID"), "Guid")
        m.DiscountCodeAmt = rdr("DiscountCodeAmt")
        m.DiscountCodeDsc = ProxyHelper.ReadSQLiteNullable(Of String)(rdr("DiscountCodeDsc"), "String")
        m.DiscountDsc = rdr("DiscountDsc")
        m.Discount = rdr("Discount")
        m.GoodsValue = rdr("GoodsValue")
        m.VATValue = rdr("VATValue")
        ' The value passes through Decimal before narrowing to Single, whatever numeric type the
        ' reader returns. For example, a stored 20 becomes 20D and then 20.0F.
        m.VATRate = Convert.ToSingle(CDec(rdr("VATRate")))
        m.VATCode = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("VATCode"), "Guid")
        ' Explicit Decimal conversion so the money value does not go through a Double.
        m.TransValue = CDec(rdr("TransValue"))
        m.RequestedValue = CDec(rdr("RequestedValue"))
        m.Status = rdr("Status")
        m.StatusDetail = rdr("StatusDetail")
        m.Narrative1 = rdr("Narrative1")
        m.Narrative2 = rdr("Narrative2")
        m.TransNo = rdr("TransNo")
        m.TransLineNo = rdr("TransLineNo")
        m.PaidValue = CInt(rdr("PaidValue"))
        m.ParentInvoiceTransID = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("ParentInvoiceTransID"), "Guid")
        m.CreatedBy = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("CreatedBy"), "Guid")
        m.AuthorisedDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(rdr("AuthorisedDate"), "DateTime")
        m.AuthorisedBy = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("AuthorisedBy"), "Guid")
        m.AdjReason = ProxyHelper.ReadSQLiteNullable(Of String)(rdr("AdjReason"), "String")
        m.ReceiptType = rdr("ReceiptType")
        m.PaySlipNo = rdr("PaySlipNo")
        m.PaySlipDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(rdr("PaySlipDate"), "DateTime")
        m.Last4Digits = rdr("Last4Digits")
        m.CardType = rdr("CardType")
        m.Expires = rdr("Expires")
        m.CardTransRef = rdr("CardTransRef")
        ' Both names come from the left joins and are NULL when the contact is missing. In SQLite,
        ' concatenating with NULL also gives NULL.
        m.CreatedByName = ProxyHelper.ReadSQLiteNullable(Of String)(rdr("CreatedByName"), "String")
        m.AuthorisedByName = ProxyHelper.ReadSQLiteNullable(Of String)(rdr("AuthorisedByName"), "String")
        m.LedgerCode = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("LedgerCode"), "Guid")
        m.LedgerCodeDsc = rdr("LedgerCodeDsc")
        m.LedgerCodeRef = rdr("LedgerCodeRef")
        m.SourceType = rdr("SourceType")
        m.SourceID = ProxyHelper.ReadSQLiteNullable(Of Guid)(rdr("SourceID"), "Guid")
        Return m
    End Function

    ''' <summary>
    ''' Leaves APIKey at whatever the base constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The key is assigned after the base constructor runs, so it replaces any value the base set.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

End Class
