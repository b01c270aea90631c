' Keeps a local SQLite copy of the debtor table and the debtors ledger view at the expected schema
' version, and reads debtor lookup rows from it. ValidateLocalTable compares each object's version
' stored in tblSyncTables with the version hard-coded here, then drops and recreates the object
' when they differ or it is missing, and records the new version. Each checked name goes into
' LocalDatabase.ValidatedObjectList, so later calls against the same LocalDatabase skip the
' checks. LookupSQL builds the lookup query, ReadLookup maps one row of that query into an
' LKDebtorModel, and GetLookupListSortOrder gives the lookup list its ordering.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports System.Text
Imports Tortenix.Models

Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' ReplyObject stays True unless the debtor table was recreated in this call, in which case it
    ''' becomes False; rebuilding the view does not change it. Any failed step returns at once with
    ''' Success False and the failing call's ErrorContext, and the object is not marked as
    ''' validated.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim result = New ServerObjectReplyContext(Of Boolean)
        result.ReplyObject = True
        ' With UseMasterDatabase the name becomes tblDebtorMaster. The two tables are versioned,
        ' validated and indexed separately under their own names, while the view below is always
        ' vw_DebtorsLedger.
        Dim TmpTableName As String = "tblDebtor"
        If UseMasterDatabase = True Then TmpTableName &= "Master"
        ' Once a name is in ValidatedObjectList, no database query is made for it again, so a
        ' version change only takes effect while the list does not yet hold the name.
        If LocalDatabase.ValidatedObjectList.Contains(TmpTableName) = False Then
            ' Keep this value equal to the 7 written into tblSyncTables by the insert and update
            ' below; raise all three together when the column list changes.
            Dim CurrentVersionNo As Integer = 7
            Dim LocalVersionNo = LocalDatabase.GetLocalObjectVersionNo(TmpTableName)
            If LocalVersionNo.Success = False Then
                ' A failed version lookup is passed back as a Boolean reply with the value False.
                result = LocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return result
            End If
            Dim TableExists = LocalDatabase.TableExists(TmpTableName)
            ' The existence check already returns a Boolean reply, so a failure is passed back
            ' unchanged.
            If TableExists.Success = False Then Return TableExists
            ' A stored version of 6 with the table present leads to a drop and rebuild. A stored 7
            ' with the table missing leads to a create only. An object with no tblSyncTables row
            ' gives -1, which also differs from 7.
            If LocalVersionNo.ReplyObject <> CurrentVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    ' Dropping discards every local debtor row; no data is carried into the new
                    ' table.
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TmpTableName)
                    If DropReply.Success = False Then
                        result.Success = False
                        result.ErrorContext = DropReply.ErrorContext
                        Return result
                    End If
                End If
                ' SQLite accepts these SQL Server style type names in brackets and derives each
                ' column's affinity from the name. Debtor is stored as text, which is why
                ' ReadLookup parses it into a Guid.
                Dim sb As New StringBuilder
                sb.AppendLine("CREATE TABLE " & TmpTableName & "(")
                sb.AppendLine("  [Debtor] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [AccountNo] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [DebtorStatus] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [DebtAllowance] [bit]  Not NULL, ")
                sb.AppendLine("  [DebtAllowanceDate] [datetime]  NULL, ")
                sb.AppendLine("  [DebtAllowanceNotes] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [DDStartDate] [datetime]  NULL, ")
                sb.AppendLine("  [DDSortCode] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [DDAccountNo] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [DDAccountName] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [DDAmount] [money]  Not NULL, ")
                sb.AppendLine("  [DDRef] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [GiftAidAgreementDate] [datetime]  NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' If this fails after the drop, the name is not added to ValidatedObjectList, so
                ' the next call finds the table missing and tries to create it again.
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If CreateReply.Success = False Then
                    result.Success = False
                    result.ErrorContext = CreateReply.ErrorContext
                    Return result
                End If
                sb = New StringBuilder
                ' SQLite index names are shared across the whole database, so the index name is
                ' built from the table name to keep the normal and master tables from clashing.
                sb.AppendLine("CREATE INDEX " & TmpTableName & "_Debtor On " & TmpTableName & " (Debtor)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If CreateReply.Success = False Then
                    result.Success = False
                    result.ErrorContext = CreateReply.ErrorContext
                    Return result
                End If
                ' -1 means tblSyncTables has no row for this object yet, so one is inserted;
                ' otherwise the existing row is updated. The insert relies on the table's column
                ' order being name, then version.
                If LocalVersionNo.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TmpTableName & "',7)")
                    If CreateReply.Success = False Then
                        result.Success = False
                        result.ErrorContext = CreateReply.ErrorContext
                        Return result
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=7 where TableName = '" & TmpTableName & "'")
                    If CreateReply.Success = False Then
                        result.Success = False
                        result.ErrorContext = CreateReply.ErrorContext
                        Return result
                    End If
                End If
                ' False tells the caller the table was just created empty and needs repopulating.
                result.ReplyObject = False
            End If
            ' The name is added whether or not a rebuild took place, so the check runs at most
            ' once per object.
            LocalDatabase.ValidatedObjectList.Add(TmpTableName)
        End If
        ' The view is checked on every call, whatever UseMasterDatabase is, and it always reads
        ' the non-master tables.
        If LocalDatabase.ValidatedObjectList.Contains("vw_DebtorsLedger") = False Then
            ' This must match the 10 written into tblSyncTables below and the Version line in the
            ' view header.
            Dim CurrentVersionNo As Integer = 10
            Dim LocalVersionNo = LocalDatabase.GetLocalObjectVersionNo("vw_DebtorsLedger")
            If LocalVersionNo.Success = False Then
                result = LocalVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return result
            End If
            Dim ViewExists = LocalDatabase.ViewExists("vw_DebtorsLedger")
            If ViewExists.Success = False Then Return ViewExists
            ' This uses the same rule as the table: a version other than 10, or a missing view,
            ' causes a rebuild. A view holds no data of its own, so dropping it loses nothing.
            If LocalVersionNo.ReplyObject <> CurrentVersionNo OrElse ViewExists.ReplyObject = False Then
                If ViewExists.ReplyObject = True Then
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop View vw_DebtorsLedger")
                    If DropReply.Success = False Then
                        result.Success = False
                        result.ErrorContext = DropReply.ErrorContext
                        Return result
                    End If
                End If
                ' The view merges invoice lines, receipts and refunds with UNION ALL. That matches
                ' columns by position, and the column names come from the first select, so every
                ' branch must list the same number of columns in the same order. Any column added
                ' to one branch must be added at the same position in all three.
                Dim sb As New StringBuilder
                sb.AppendLine("")
                sb.AppendLine("")
                sb.AppendLine("")
                sb.AppendLine("")
                sb.AppendLine("")
                sb.AppendLine("-- DO NOT REMOVE THE VERSION NO")
                sb.AppendLine("-- It is used by VSEditor to generate code.  Update the version number if the design of the view changes")
                sb.AppendLine("-- Version=10")
                sb.AppendLine("CREATE View [vw_DebtorsLedger]")
                sb.AppendLine("AS")
                ' In the invoice branch each row is one invoice line. A line with GoodsValue 0 or
                ' more is type 110 'SIN'; a line with GoodsValue -20 is type 120 'SCR'.
                sb.AppendLine("	select	Debtor, ")
                sb.AppendLine("			Case ")
                sb.AppendLine("				when (tblDLInvoiceLine.GoodsValue>=0) then 110")
                sb.AppendLine("				else 120")
                sb.AppendLine("			end as TransType,")
                sb.AppendLine("			Case ")
                sb.AppendLine("				when (tblDLInvoiceLine.GoodsValue>=0) then 'SIN'")
                sb.AppendLine("				else 'SCR'")
                sb.AppendLine("			end as TransTypeAbbr,")
                sb.AppendLine("			tblDLInvoiceLine.TransID,")
                sb.AppendLine("			tblDLInvoiceLine.TransLineID as TransLineID,")
                sb.AppendLine("			tblDLInvoiceLine.TransDate,")
                sb.AppendLine("			tblDLInvoiceLine.Cost,")
                sb.AppendLine("			tblDLInvoiceLine.Bursary1,")
                sb.AppendLine("			tblDLInvoiceLine.Bursary1Amt,")
                sb.AppendLine("			tblBursary1.BursaryDsc as BursaryDsc1,")
                sb.AppendLine("			tblDLInvoiceLine.Bursary2,")
                sb.AppendLine("			tblDLInvoiceLine.Bursary2Amt,")
                sb.AppendLine("			tblBursary2.BursaryDsc as BursaryDsc2,")
                sb.AppendLine("			tblDLInvoiceLine.Remission,")
                sb.AppendLine("			tblDLInvoiceLine.RemissionAmt,")
                sb.AppendLine("			tblRemission.RemissionDsc,")
                sb.AppendLine("			tblDLInvoiceLine.DiscountCodeID,")
                sb.AppendLine("			tblDLInvoiceLine.DiscountCodeAmt,")
                sb.AppendLine("			tblDiscountCode.DiscountCodeDsc,")
                sb.AppendLine("			tblDLInvoiceLine.DiscountDsc,")
                sb.AppendLine("			tblDLInvoiceLine.Discount,")
                sb.AppendLine("			tblDLInvoiceLine.GoodsValue,")
                sb.AppendLine("			tblDLInvoiceLine.VATCode,")
                sb.AppendLine("			tblVATCode.VATRate,")
                sb.AppendLine("			tblDLInvoiceLine.VATValue,")
                ' Only authorised lines count toward TransValue, while RequestedValue always holds
                ' goods plus VAT. For example, GoodsValue 100, VATValue 20 and Status 'P' give
                ' TransValue 0 and RequestedValue 120.
                sb.AppendLine("			Case tblDLInvoiceLine.Status")
                sb.AppendLine("				When 'A' then (tblDLInvoiceLine.GoodsValue+tblDLInvoiceLine.VATValue)")
                sb.AppendLine("				Else 0")
                sb.AppendLine("			End as TransValue,")
                sb.AppendLine("			(tblDLInvoiceLine.GoodsValue+tblDLInvoiceLine.VATValue) as RequestedValue,")
                sb.AppendLine("			tblDLInvoiceLine.Status,")
                sb.AppendLine("			Case tblDLInvoiceLine.Status")
                sb.AppendLine("				When 'A' then 'Authorised'")
                sb.AppendLine("				When 'R' then 'Rejected'")
                sb.AppendLine("				else 'Pending'")
                sb.AppendLine("			end as StatusDetail,")
                sb.AppendLine("			tblDLInvoiceLine.Narrative as Narrative1,")
                sb.AppendLine("			'' as Narrative2,")
                sb.AppendLine("			tblDLInvoice.TransNo,")
                sb.AppendLine("			tblDLInvoiceLine.TransLineNo,")
                sb.AppendLine("			0 as PaidValue,")
                sb.AppendLine("			tblDLInvoiceLine.TransID as ParentInvoiceTransID,")
                ' These unqualified columns resolve against whichever joined table holds them. If
                ' a column of the same name is added to another joined table, SQLite rejects the
                ' view as ambiguous.
                sb.AppendLine("			CreatedBy,")
                sb.AppendLine("			AuthorisedDate,")
                sb.AppendLine("			AuthorisedBy,")
                sb.AppendLine("			AdjReason,")
                sb.AppendLine("			0 as ReceiptType,")
                sb.AppendLine("			'' as PaySlipNo,")
                sb.AppendLine("			Null as PaySlipDate,")
                sb.AppendLine("			'' as Last4Digits,")
                sb.AppendLine("			'' as CardType,")
                sb.AppendLine("			'' as Expires,")
                sb.AppendLine("			'' as CardTransRef,")
                sb.AppendLine("			tblDLInvoiceLine.LedgerCode,")
                sb.AppendLine("			LedgerCodeDsc,")
                sb.AppendLine("			LedgerCodeRef,")
                sb.AppendLine("			tblDLInvoiceLine.SourceType,")
                sb.AppendLine("			tblDLInvoiceLine.SourceID")
                sb.AppendLine("			  from tblDLInvoiceLine")
                ' The inner joins drop any invoice line whose invoice, ledger code or VAT code has
                ' no match. The left joins keep lines that have no bursary, remission or discount
                ' code, and leave their descriptions null.
                sb.AppendLine("			  inner join tblDLInvoice on tblDLInvoice.TransID=tblDLInvoiceLine.TransID")
                sb.AppendLine("			  inner join tblLedgerCode on tblLedgerCode.LedgerCode=tblDLInvoiceLine.LedgerCode")
                sb.AppendLine("			  inner join tblVATCode on tblVATCode.VATCode=tblDLInvoiceLine.VATCode")
                sb.AppendLine("			  left join tblBursary tblBursary1 on tblBursary1.Bursary=Bursary1")
                sb.AppendLine("			  left join tblBursary tblBursary2 on tblBursary2.Bursary=Bursary2")
                sb.AppendLine("			  left join tblRemission on tblRemission.Remission=tblDLInvoiceLine.Remission")
                sb.AppendLine("			  left join tblDiscountCode on tblDiscountCode.DiscountCodeID=tblDLInvoiceLine.DiscountCodeID")
                sb.AppendLine("	union all")
                ' In the receipt branch each receipt is type 520 'PSL' and its value is negated,
                ' so a receipt of 50 appears as -50 and lowers the debtor's total. Receipts have
                ' no status, so every receipt counts.
                sb.AppendLine("	select	tblDLReceipt.Debtor,")
                sb.AppendLine("			520 as TransType,")
                sb.AppendLine("			'PSL' as TransTypeAbbr,")
                sb.AppendLine("			TransID,")
                sb.AppendLine("			null as TranslineID,")
                sb.AppendLine("			tblDLReceipt.TransDate,")
                sb.AppendLine("			0 as Cost,")
                sb.AppendLine("			null as Bursary1,")
                sb.AppendLine("			0 as Bursary1Amt,")
                sb.AppendLine("			'' as BursaryDsc1,")
                sb.AppendLine("			null as Bursary2,")
                sb.AppendLine("			0 as Bursary2Amt,")
                sb.AppendLine("			'' as BursaryDsc2,")
                sb.AppendLine("			null as Remission,")
                sb.AppendLine("			0 as RemissionAmt,")
                sb.AppendLine("			'' as RemissionDsc,")
                sb.AppendLine("			null as DiscountCodeID,")
                sb.AppendLine("			0 as DiscountCodeAmt,")
                sb.AppendLine("			'' as DiscountCodeDsc,")
                sb.AppendLine("			'' as DiscountDsc,")
                sb.AppendLine("			0 as Discount,")
                sb.AppendLine("			0 as GoodsValue,")
                sb.AppendLine("			Null as VATCode,")
                sb.AppendLine("			0 as VATRate,")
                sb.AppendLine("			0 as VATValue,")
                ' This has no alias, but it takes the name TransValue from the first select
                ' because of its position.
                sb.AppendLine("			-tblDLReceipt.TransValue,")
                sb.AppendLine("			-tblDLReceipt.TransValue as RequestedValue,")
                sb.AppendLine("			'' as Status,")
                ' Receipt types 3 and any unlisted value give an empty string. For cheques the ||
                ' concatenation gives null when ChequeNo is null.
                sb.AppendLine("			Case ReceiptType")
                sb.AppendLine("				when 0 then 'Cash'")
                sb.AppendLine("				when 1 then 'Cheque-' || ChequeNo")
                sb.AppendLine("				when 2 then 'Other'")
                sb.AppendLine("				when 4 then 'Online'")
                sb.AppendLine("				when 5 then 'External Source'")
                sb.AppendLine("				else ''")
                sb.AppendLine("			end as StatusDetail,")
                sb.AppendLine("			Narrative as Narrative1,")
                sb.AppendLine("			'' as Narrative2,")
                sb.AppendLine("			tblDLReceipt.TransNo,")
                sb.AppendLine("			0 as TransLineNo,")
                sb.AppendLine("			0 as PaidValue,")
                sb.AppendLine("			tblDLReceipt.InvoiceTransID as ParentInvoiceTransID,")
                sb.AppendLine("			Null as CreatedBy,")
                sb.AppendLine("			Null as AuthorisedDate,")
                sb.AppendLine("			Null as AuthorisedBy,")
                sb.AppendLine("			Null as AdjReason,")
                sb.AppendLine("			ReceiptType,")
                sb.AppendLine("			PaySlipNo,")
                sb.AppendLine("			PaySlipDate,")
                ' IFNULL supplies empty strings for receipts with no matching card transaction,
                ' because the left join leaves those card columns null.
                sb.AppendLine("			IFNULL(Last4Digits,'') as Last4Digits,")
                sb.AppendLine("			IFNULL(CardType,'') as CardType,")
                sb.AppendLine("			IFNULL(Expires,'') as Expires,")
                sb.AppendLine("			IFNULL(CardTransRef,'') as CardTransRef,")
                sb.AppendLine("			Null as LedgerCode,")
                sb.AppendLine("			'' as LedgerCodeDsc,")
                sb.AppendLine("			'' as LedgerCodeRef,")
                sb.AppendLine("			0 as SourceType,")
                sb.AppendLine("			Null as SourceID")
                sb.AppendLine("				from tblDLReceipt")
                sb.AppendLine("				left join tblCardTransaction on tblCardTransaction.CardTransaction=tblDLReceipt.CardTransaction")
                sb.AppendLine("		union all")
                ' In the refund branch each refund is type 560 'RFD' with a positive value. Only
                ' status 'A' counts toward TransValue, so an authorised refund of 30 adds 30,
                ' while pending, rejected or failed refunds add 0 but still show 30 as
                ' RequestedValue.
                sb.AppendLine("	select	tblDLRefund.Debtor,")
                sb.AppendLine("			560 as TransType,")
                sb.AppendLine("			'RFD' as TransTypeAbbr,")
                sb.AppendLine("			TransID,")
                sb.AppendLine("			null as TranslineID,")
                sb.AppendLine("			tblDLRefund.TransDate,")
                sb.AppendLine("			0 as Cost,")
                sb.AppendLine("			null as Bursary1,")
                sb.AppendLine("			0 as Bursary1Amt,")
                sb.AppendLine("			'' as BursaryDsc1,")
                sb.AppendLine("			null as Bursary2,")
                sb.AppendLine("			0 as Bursary2Amt,")
                sb.AppendLine("			'' as BursaryDsc2,")
                sb.AppendLine("			null as Remission,")
                sb.AppendLine("			0 as RemissionAmt,")
                sb.AppendLine("			'' as RemissionDsc,")
                sb.AppendLine("			null as DiscountCodeID,")
                sb.AppendLine("			0 as DiscountCodeAmt,")
                sb.AppendLine("			'' as DiscountCodeDsc,")
                sb.AppendLine("			'' as DiscountDsc,")
                sb.AppendLine("			0 as Discount,")
                sb.AppendLine("			0 as GoodsValue,")
                sb.AppendLine("			Null as VATCode,")
                sb.AppendLine("			0 as VATRate,")
                sb.AppendLine("			0 as VATValue,")
                sb.AppendLine("			Case Status")
                sb.AppendLine("				When 'A' then TransValue")
                sb.AppendLine("				Else 0")
                sb.AppendLine("			End as TransValue,")
                sb.AppendLine("			tblDLRefund.TransValue as RequestedValue,")
                sb.AppendLine("			Status,")
                sb.AppendLine("			Case tblDLRefund.Status")
                sb.AppendLine("				when 'P' then 'Pending'")
                sb.AppendLine("				when 'R' then 'Rejected'")
                sb.AppendLine("				when 'A' then 'Authorised'")
                sb.AppendLine("				when 'F' then 'Failed'")
                sb.AppendLine("				else 'Unknown'")
                sb.AppendLine("			end as StatusDetail,")
                sb.AppendLine("			Narrative as Narrative1,")
                sb.AppendLine("			'' as Narrative2,")
                sb.AppendLine("			tblDLRefund.TransNo,")
                sb.AppendLine("			0 as TransLineNo,")
                sb.AppendLine("			0 as PaidValue,")
                sb.AppendLine("			tblDLRefund.InvoiceTransID as ParentInvoiceTransID,")
                sb.AppendLine("			Null as CreatedBy,")
                sb.AppendLine("			Null as AuthorisedDate,")
                sb.AppendLine("			Null as AuthorisedBy,")
                sb.AppendLine("			Null as AdjReason,")
                ' This unaliased 0 sits in the ReceiptType position.
                sb.AppendLine("			0,")
                sb.AppendLine("			'' as PaySlipNo,")
                sb.AppendLine("			Null as PaySlipDate,")
                sb.AppendLine("			'' as Last4Digits,")
                sb.AppendLine("			'' as CardType,")
                sb.AppendLine("			'' as Expires,")
                sb.AppendLine("			'' as CardTransRef,")
                sb.AppendLine("			Null as LedgerCode,")
                sb.AppendLine("			'' as LedgerCodeDsc,")
                sb.AppendLine("			'' as LedgerCodeRef,")
                sb.AppendLine("			0 as SourceType,")
                sb.AppendLine("			Null as SourceID")
                sb.AppendLine("				from tblDLRefund")
                sb.AppendLine("")
                ' On failure the version row and ValidatedObjectList are left unchanged. If the
                ' old view was already dropped, the next call sees it missing and rebuilds it.
                Dim SDR = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If SDR.Success = False Then
                    result.Success = False
                    result.ErrorContext = SDR.ErrorContext
                    Return result
                End If
                If LocalVersionNo.ReplyObject = -1 Then
                    SDR = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('vw_DebtorsLedger',10)")
                    If SDR.Success = False Then
                        result.Success = False
                        result.ErrorContext = SDR.ErrorContext
                        Return result
                    End If
                Else
                    SDR = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=10 where TableName = 'vw_DebtorsLedger'")
                    If SDR.Success = False Then
                        result.Success = False
                        result.ErrorContext = SDR.ErrorContext
                        Return result
                    End If
                End If
            End If
            LocalDatabase.ValidatedObjectList.Add("vw_DebtorsLedger")
        End If
        ' ReplyObject reflects only the table step; Success is True only if neither object hit a
        ' failure.
        Return result
    End Function
    ''' <summary>
    ''' Maps one row of the LookupSQL query by column name, so every column read here must appear in
    ''' that select list. The three dates and ZendevioContactID go through
    ''' ProxyHelper.ReadSQLiteNullable. Every other column is converted with CType and is expected
    ''' to be non-null.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKDebtorModel
        Dim retVal As New LKDebtorModel

        ' Debtor is stored as text, so a value that is not in a valid Guid format makes Guid.Parse
        ' throw.
        retVal.Debtor = Guid.Parse(CType(sdr("Debtor"), String))
        retVal.AccountNo = CType(sdr("AccountNo"), String)
        retVal.DebtorStatus = CType(sdr("DebtorStatus"), String)
        ' SQLite returns Boolean columns as integers; CType turns any nonzero value into True.
        retVal.DebtAllowance = CType(sdr("DebtAllowance"), Boolean)
        retVal.DebtAllowanceDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DebtAllowanceDate"), "DateTime")
        retVal.DebtAllowanceNotes = CType(sdr("DebtAllowanceNotes"), String)
        retVal.DDSortCode = CType(sdr("DDSortCode"), String)
        retVal.DDAccountNo = CType(sdr("DDAccountNo"), String)
        retVal.DDAccountName = CType(sdr("DDAccountName"), String)
        ' SQLite may return a money column as a floating-point or integer value; CType converts
        ' either to Decimal.
        retVal.DDAmount = CType(sdr("DDAmount"), Decimal)
        retVal.DDRef = CType(sdr("DDRef"), String)
        retVal.DDStartDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DDStartDate"), "DateTime")
        retVal.GiftAidAgreementDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("GiftAidAgreementDate"), "DateTime")
        retVal.ContactName = CType(sdr("ContactName"), String)
        retVal.Individual = CType(sdr("Individual"), Boolean)
        retVal.ContactCategory = CType(sdr("ContactCategory"), Integer)
        retVal.Title = CType(sdr("Title"), String)
        retVal.FirstName = CType(sdr("FirstName"), String)
        retVal.LastName = CType(sdr("LastName"), String)
        retVal.AddressLine1 = CType(sdr("AddressLine1"), String)
        retVal.AddressLine2 = CType(sdr("AddressLine2"), String)
        retVal.Town = CType(sdr("Town"), String)
        retVal.County = CType(sdr("County"), String)
        retVal.PostCode = CType(sdr("PostCode"), String)
        retVal.Email = CType(sdr("Email"), String)
        retVal.Mobile1 = CType(sdr("Mobile1"), String)
        retVal.LandLine1 = CType(sdr("LandLine1"), String)
        retVal.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid")
        retVal.BlockAllCommunication = CType(sdr("BlockAllCommunication"), Boolean)
        retVal.Archive = CType(sdr("Archive"), Boolean)
        Return retVal
    End Function
    ''' <summary>
    ''' The inner join on ContactID = Debtor leaves out any debtor without a matching contact row.
    ''' Archive is qualified so that the debtor's own flag is read. The query always names
    ''' tblDebtor, and UseMasterDatabase is only passed on to TransformLookupSQL together with the
    ''' text.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim result As String = "select  Debtor,
AccountNo,
DebtorStatus,
DebtAllowance,
DebtAllowanceDate,
DebtAllowanceNotes,
DDSortCode,
DDAccountNo,
DDAccountName,
DDAmount,
DDRef,
DDStartDate,
GiftAidAgreementDate,
ContactName,
Individual,
ContactCategory,
Title,
FirstName,
LastName,
AddressLine1,
AddressLine2,
Town,
County,
PostCode,
Email,
Mobile1,
LandLine1,
ZendevioContactID,
BlockAllCommunication,
tblDebtor.Archive
from
tblDebtor
inner join tblContact on tblContact.ContactID=Debtor"
        Return TransformLookupSQL(result, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Individuals sort by LastName and other debtors by ContactName within a single ordering, so
    ''' an individual named Adams sorts before an organisation named Brown Ltd.
    ''' </summary>
    Protected Overrides Function GetLookupListSortOrder() As String
        Return "order by case when Individual=1 then LastName else ContactName end"
    End Function
End Class
