Imports Tortenix.Insight
Imports Tortenix.DataObject
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4.Common

Partial Public Class ExternalSync
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IExternalSync)

    ''' <summary>
    ''' For ralvedex
    ''' </summary>
    Private Function OutputFixedColumn(word As String, width As Integer) As String
        ' Returns a cell of width characters: the text is cut or padded to width - 1 and a closing
        ' bar is added. When the text is more than five characters short of the width, the width
        ' is appended in brackets, so "ID" at width 10 gives "ID(10)   |". A width of 1 gives only
        ' the bar.
        If width = 1 Then Return "|"
        Dim gap As Integer = width - word.Length
        If gap > 5 Then
            word = String.Format("{0}({1})", word, width)
        ElseIf gap < 1 Then
            word = word.Substring(0, width - 1)
        End If
        word = word.PadRight(width - 1) '*******************************************************IMPORTANT to -1 as a | is added after
        Return String.Format("{0}|", word)
    End Function

    ''' <summary>
    ''' Builds one fixed-width line. A header line carries the invoice-level fields (account, dates,
    ''' heading, "C1"), and a detail line carries the line-level ones (value, narrative, line
    ''' number). Every field goes through OutputFormatText or OutputFormatDate, so each field is
    ''' exactly its width and the column order is the append order. A header line never reads
    ''' dtoInvoiceLine. On a detail line, billingPeriod and the narrative must not be Nothing.
    ''' </summary>
    Private Function BuildInvoiceOutputLineRalvedex(dtoInvoice As DataObject.ExternalSync.dtoInvoice, dtoInvoiceLine As DataObject.ExternalSync.dtoInvoiceLine, InvoiceLineNo As Integer, lineType As OutputLineTypeRalvedex, batchNo As String, billingPeriod As String) As String
        Dim sb As New System.Text.StringBuilder
        With sb
            Dim isHeadline As Boolean = (lineType = OutputLineTypeRalvedex.HeaderLine)

            Dim goodsValue As String = String.Empty
            Dim usageUnit As String = String.Empty
            If Not isHeadline Then
                ' Pence to four decimals, so 12.5 becomes "1250.0000".
                goodsValue = OutputFormatMoney(dtoInvoiceLine.GoodsValue)
                usageUnit = "1"
            End If
            .Append(OutputFormatText(String.Empty, 25)) 'OUR_REF TRAN_FIELD_1 F25 Blank
            .Append(OutputFormatText(String.Empty, 25)) 'TRAN_FIELD_2 F25 B lank
            .Append(OutputFormatText(String.Empty, 160)) 'INVOICE_DSC F160 B lank
            .Append(OutputFormatText(String.Empty, 2)) 'CURR_CODE F2 Blank
            .Append(OutputFormatText(goodsValue, 20)) 'NET_VALUE F20 0 or value (£)
            .Append(OutputFormatText(usageUnit, 1)) 'INVOICED_UNITS F1 0 or 1

            Dim AccountNo As String = String.Empty
            If isHeadline Then AccountNo = dtoInvoice.dtoDebtor.AccountNo

            .Append(OutputFormatText(AccountNo, 25)) 'DEBTOR F25 Customer account code# 
            .Append(OutputFormatText(String.Empty, 25)) 'TRAN_FIELD_3 F25 B lank
            .Append(OutputFormatText(String.Empty, 255)) 'TEXT_MESG F255 Narrative (not used)#
            Dim narrative As String = String.Empty
            Dim extReference As String = String.Empty
            If Not isHeadline Then
                narrative = dtoInvoiceLine.Narrative
                ' A non-empty period is appended after a dash, and the combined text is then cut
                ' to 255 characters.
                If Not billingPeriod.Length = 0 Then
                    narrative = String.Format("{0} - {1}", narrative, billingPeriod)
                End If

                extReference = "R9399AB-001"
            End If
            .Append(OutputFormatText(narrative, 255)) 'MCODE_DESC F255 Sales Order Line Description
            .Append(OutputFormatText(extReference, 25)) 'EXTERN_REF F25 Sales Order Number
            .Append(OutputFormatText(If(isHeadline, "C1", String.Empty), 4)) 'NOMINAL_ACCNO F4 Only populate in HEADER (C1)#
            .Append(OutputFormatText(String.Empty, 4)) 'PROFIT_CENTRE F4 Blank (to be reviewed)
            .Append(OutputFormatText(String.Empty, 4)) 'FUNCTION_CODE F4 Blank (to be reviewed)
            .Append(OutputFormatText(String.Empty, 4)) 'PLANT_CODE F4 Blank (to be reviewed)
            .Append(OutputFormatText(String.Empty, 4)) 'QUANTITY F4 Blank (to be reviewed)
            .Append(OutputFormatText(String.Empty, 4)) 'AREA_CODE F4 Blank (to be reviewed)
            .Append(OutputFormatText(String.Empty, 4)) 'EMP_CODE F4 Blank (to be reviewed)
            .Append(OutputFormatText(String.Empty, 35)) 'MMP2_DSC F35 Blank (to be reviewed)
            .Append(OutputFormatText(batchNo, 25)) 'TRAN_OBJECT_CODE F25 Batch no for Bottomline (to be reviewed)
            .Append(OutputFormatText("CC", 25)) 'TRAN_FIELD_6 F25 CC
            .Append(OutputFormatText(String.Empty, 25)) 'RESERVED_FIELD F25 Blank
            ' Nothing here is Date.MinValue, which OutputFormatDate writes as eight spaces, so
            ' detail lines leave this date blank.
            Dim confirmdate As Date = Nothing
            If isHeadline Then confirmdate = dtoInvoice.TransDate
            .Append(OutputFormatDate(confirmdate)) 'CONFIRM_DATE DATE Invoice Date
            .Append(OutputFormatText(String.Empty, 1)) 'PROCESSED F1
            Dim costPrice As String = String.Empty
            If Not isHeadline Then costPrice = OutputFormatMoney(dtoInvoiceLine.GoodsValue)

            .Append(OutputFormatText(costPrice, 20)) 'COST_PRICE F20 Cost Price
            .Append(OutputFormatText("GBP", 25)) 'TRAN_FIELD_7 F25 Currency
            .Append(OutputFormatText(String.Empty, 255)) 'SERIAL_DSC F255 SPACES
            .Append(OutputFormatText(String.Empty, 255)) 'PRICE_ITEM_DSC F255 SPACES
            .Append(OutputFormatText(String.Empty, 255)) 'ONLINE_DSC F255 SPACES
            .Append(OutputFormatText(String.Empty, 50)) 'ERROR_DSC F50 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'ORDER_TYPE F25 SPACES
            .Append(OutputFormatText(String.Empty, 8)) 'ORDER_RECD_USER 8 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'RECD_BY F25 Spaces
            .Append(OutputFormatText(String.Empty, 25)) 'TRAN_FIELD_4 F25 Spaces
            Dim reference3 As String = String.Empty
            If Not isHeadline Then reference3 = "11704"

            .Append(OutputFormatText(reference3, 25)) 'REFERENCE_3 F25 Service code 11704
            .Append(OutputFormatText(String.Empty, 25)) 'TRAN_FIELD_5 F25 Spaces
            .Append(OutputFormatText(String.Empty, 25)) 'REFERENCE_4 F25 Spaces
            .Append(OutputFormatText(String.Empty, 25)) 'REFERENCE_5 F25 Spaces
            .Append(OutputFormatText(String.Empty, 25)) 'REFERENCE_6 F25 Spaces
            .Append(OutputFormatText(String.Empty, 25)) 'AREA_ID F25 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'PROJECT_ID F25 SPACES
            Dim reference1 As String = String.Empty
            If isHeadline Then reference1 = "11704"

            .Append(OutputFormatText(reference1, 25)) 'REFERENCE_1 F25 Service code 11704
            .Append(OutputFormatText(String.Empty, 25)) 'REFERENCE_2 F25 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'TRAN_FIELD_8 F25 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'AUTHOR F25 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'AUTHOR2 F25 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'PRICE_BY F25 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'ALLOCATE_BY F25 SPACES
            .Append(OutputFormatText(String.Empty, 20)) 'ORDER_NO F20 SPACES
            .Append(OutputFormatText(String.Empty, 20)) 'INVOICE_NO F24 SPACES
            .Append(OutputFormatText(String.Empty, 50)) 'ALT_REF F25 SPACES
            .Append(OutputFormatText(String.Empty, 20)) 'INTERN_REF F20 SPACES
            .Append(OutputFormatText(String.Empty, 100)) 'CCAR_NAME F100 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'DUE_REPORT_CODE F25 SPACES
            Dim lineNo As String = "0"
            ' Header lines keep "0". Detail lines take the passed line number, cut to 4
            ' characters.
            If Not isHeadline Then lineNo = OutputFormatInteger(InvoiceLineNo)

            .Append(OutputFormatText(lineNo, 4)) 'LINE_NO F4 INVOICE LINE PER TRANS_CODE IV HEADER 0
            .Append(OutputFormatText(String.Empty, 12)) 'TOTAL_ITEMS F8 SPACES
            Dim narrative1 As String = String.Empty
            If isHeadline Then narrative1 = dtoInvoice.InvoiceHeading

            .Append(OutputFormatText(narrative1, 120)) 'NARRATIVE_1 F120 SPACES
            .Append(OutputFormatText(String.Empty, 120)) 'NARRATIVE_2 F120 SPACES
            .Append(OutputFormatText(String.Empty, 10)) 'SERIAL_ID F10 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'ITEM_CONTROL F25 SPACES
            .Append(OutputFormatText(String.Empty, 50)) 'WARANTY_DSC F50 SPACES
            .Append(OutputFormatText(String.Empty, 25)) 'BROKER_CODE F25 SPACES
            .Append(OutputFormatText(String.Empty, 255)) 'TRAN_TEXT F255 SPACES
            .Append(OutputFormatDate(Nothing)) 'ORDER_DATE DATE SPACES
            Dim loadDate As Date = Nothing
            If isHeadline Then loadDate = dtoInvoice.TransDate

            .Append(OutputFormatDate(loadDate)) 'LOAD_DATE DATE 	Batch process date.
            ' Written on header and detail lines alike, so every line of one invoice carries the
            ' same value.
            .Append(OutputFormatText(OutputFormatInteger(dtoInvoice.InvoiceNo), 15)) 'LOAD_FILE F15 Usually PRINT Batch Run number
            .Append(OutputFormatText("SO", 2)) 'TRAN_CODE F2 SO (Sales Order)
            .Append(OutputFormatText(String.Empty, 2)) 'NOMINAL_MAIN_CODE F2 Spaces
            .Append(OutputFormatText(String.Empty, 4)) 'DEPARTMENT_CODE F4 Spaces
            .Append(OutputFormatText(String.Empty, 6)) 'ADDRESS_CODE F6 Spaces
            .Append(OutputFormatText(String.Empty, 40)) 'VALUES_DSC F40 Spaces
            .Append(OutputFormatText(String.Empty, 40)) 'DEFAULT_TRAN_DATE F40 Spaces
            .Append(OutputFormatText(String.Empty, 25)) 'SUP_PROD_CODE F25 Spaces
            .Append(OutputFormatText("RESP94", 25)) 'TRAN_CODE_CONTROL F25 RESP94(AU MUSIC / instrumental hire)
            .Append(OutputFormatText("INTERFACE", 25)) 'TRAN_CODE_BATCH_CONTROL F25 INTERFACE (fixed value)
            .Append(OutputFormatText(String.Empty, 8)) 'PRODUCTION_DATE F8 Spaces
            .Append(OutputFormatText(String.Empty, 8)) 'WARANTY_DATE F8 Spaces
            .Append(OutputFormatText(String.Empty, 20)) 'ERROR_CODE F25 Spaces
            .Append(OutputFormatText(String.Empty, 60)) 'ADDRESS_1 F60 Spaces
            ' Appended without padding because the literal already matches the one-character field
            ' width.
            .Append("N") 'PRINTED F1 Space or N
            .Append(OutputFormatText(String.Empty, 50)) 'ADDRESS_2 F50 Spaces
            Dim ordertype As String = String.Empty
            If Not isHeadline Then ordertype = "SE"
            .Append(OutputFormatText(ordertype, 25)) 'ORDER_FAMILY_CODE F25 SE (Scholar hire?)
            .Append(OutputFormatText(String.Empty, 25)) 'FOR_NAME F25 Spaces
            .Append(OutputFormatText(String.Empty, 8)) 'FOR_POST_CODE F8 Spaces
            .Append(OutputFormatText(String.Empty, 25)) 'REMIT_NAME F25 Spaces
            .Append(OutputFormatText(String.Empty, 100)) 'REMIT_ADDRESS_1 F100 Spaces
            .Append(OutputFormatText(String.Empty, 100)) 'REMIT_ADDRESS_2 F100 Spaces
            .Append(OutputFormatText(String.Empty, 100)) 'REMIT_ADDRESS_3 F100 Spaces
            .Append(OutputFormatText("Ensemble_AR", 100)) 'REMIT_ADDRESS_4 F100 Non mandatory - Description / narrative only - not acted upon # 
            .Append(OutputFormatText("42", 2)) 'TAX_CODE F2 Tax/VAT code
            Dim unitType As String = String.Empty
            If Not isHeadline Then unitType = "EA"
            .Append(OutputFormatText(unitType, 3)) 'UNIT_TYPE F3 Usually EA (not important) EA
            .Append(OutputFormatText(String.Empty, 255)) 'EXTERN_DSC F255 Spaces
            Dim unitCost As String = String.Empty
            Dim unitSize As String = String.Empty
            If Not isHeadline Then
                ' Same amount as NET_VALUE but without trailing zeros, so 12.5 gives "1250".
                unitCost = OutputFormatDecimalPence(dtoInvoiceLine.GoodsValue)
                unitSize = "100"
            End If
            .Append(OutputFormatText(unitCost, 20)) 'UNIT_COST F20 Spaces # 
            .Append(OutputFormatText(unitSize, 20)) 'UNIT_SIZE F20 Same as PRICE_ITEM # or Spaces
            .Append(OutputFormatText(String.Empty, 15)) 'JOB_NO F15 # Probably spaces
            ' Appended without padding because the literal already fills the two-character field.
            .Append("SE") 'EXTERN_CODE F2 SE
            .Append(OutputFormatText(String.Empty, 25)) 'LOAD_OPERATOR F25 Spaces
            .Append(OutputFormatText(String.Empty, 15)) 'EMPLOYEE_CODE F15 Spaces
        End With
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Multiplies by 100 and always shows four decimals, using the current culture's decimal
    ''' separator.
    ''' </summary>
    Private Function OutputFormatMoney(goodsValue As Decimal) As String
        'Convert to pence with 4 dp - used for prices
        Return String.Format("{0:0.0000}", goodsValue * 100)
    End Function


    Private Function OutputFormatInteger(value As Integer) As String
        Return String.Format("{0}", value)
    End Function

    Private Function OutputFormatDate(confirmDate As Date) As String
        ' A Date of Nothing equals Date.MinValue. It becomes eight spaces, the same width as a
        ' yyyyMMdd value, so the following columns keep their positions.
        If confirmDate.Equals(Nothing) Then Return OutputFormatText(String.Empty, "yyyyMMdd".Length)

        ' Builds the format string "{0:yyyyMMdd}", which gives an 8-digit year-month-day string.
        Dim formatString As String = String.Format("{0}0:{1}{2}", "{", "yyyyMMdd", "}")
        Return String.Format(formatString, confirmDate)
    End Function

    ''' <summary>
    ''' Converts pounds to pence and drops the decimal point when the result is whole. 12.50 gives
    ''' "1250" and 0.12345 gives "12.345". The format rounds pence beyond four decimal places.
    ''' </summary>
    Private Function OutputFormatDecimalPence(value As Decimal) As String
        Dim asPence As Decimal = value * 100
        If Decimal.Truncate(asPence).Equals(asPence) Then
            Return String.Format("{0}", Decimal.Truncate(asPence))
        End If

        Return String.Format("{0:0.####}", asPence)
    End Function

    ''' <summary>
    ''' Returns exactly width characters. Longer text is cut and shorter text is padded with spaces
    ''' on the right. A value of Nothing throws.
    ''' </summary>
    Private Function OutputFormatText(value As String, width As Integer) As String
        If value.Length > width Then
            Return value.Substring(0, width)
        End If
        Return value.PadRight(width)
    End Function

    ''' <summary>
    ''' Builds the leading CSV fields shared by every line of one invoice, each double-quoted and
    ''' followed by a comma. isExternalInvoice is returned to the caller and is true only when the
    ''' account number starts with E or A, in either case. An empty account number counts as
    ''' internal.
    ''' </summary>
    Private Function BuildInvoiceHeaderTalledor(dtoInvoice As DataObject.ExternalSync.dtoInvoice, ByRef isExternalInvoice As Boolean) As System.Text.StringBuilder

        Dim FirstChar As String = String.Empty
        If dtoInvoice.dtoDebtor.AccountNo.Length > 0 Then FirstChar = dtoInvoice.dtoDebtor.AccountNo.Substring(0, 1).ToUpper
        isExternalInvoice = FirstChar.Equals("E") Or FirstChar.Equals("A")
        Dim sbHeader As New Text.StringBuilder

        sbHeader.AppendFormat("""{0}"",", Truncate(CoreV4.Common.CurrenttblUser.DomainLoginID, 8))
        ' External invoices use "01" and internal invoices use "I1".
        sbHeader.AppendFormat("""{0}"",", If(isExternalInvoice, "01", "I1"))
        sbHeader.AppendFormat("""{0}"",", String.Format("MUSIC SERVICE - {0:MMM yy}", dtoInvoice.TransDate))
        sbHeader.AppendFormat("""{0}"",", dtoInvoice.dtoDebtor.AccountNo)


        sbHeader.AppendFormat("""{0}"",", "MS") 'Always
        sbHeader.AppendFormat("""{0}"",", "COUNCIL")
        ' The last header field is left blank for external invoices.
        sbHeader.AppendFormat("""{0}"",", If(isExternalInvoice, String.Empty, "COUNCIL"))

        Return sbHeader
    End Function
    ''' <summary>
    ''' Copies the header into a new builder so the caller's header can be reused unchanged for
    ''' every line of the invoice. The ledger code is read from the data proxy on every call, not
    ''' from the cached lookup list.
    ''' </summary>
    Private Function BuildInvoiceLineTalledor(invoiceLine As DataObject.ExternalSync.dtoInvoiceLine, isExternalInvoice As Boolean, sbHeader2087 As System.Text.StringBuilder, dtoDebtor As DataObject.ExternalSync.dtoDebtor) As String
        Dim sbHeader As New System.Text.StringBuilder(sbHeader2087.ToString)
        Dim referenceO As String = String.Empty
        Dim reference1 As String = String.Empty
        Dim tblLedgerCodeData As New DataObject.Models.tblLedgerCode
        Using dal As New LedgerCode(CoreV4.Common.ConnectionKey)
            tblLedgerCodeData = dal.GetLedgerCode(invoiceLine.LedgerCodeID)
        End Using
        referenceO = String.Format("{0}", tblLedgerCodeData.LedgerCodeDsc)

        sbHeader.AppendFormat("""{0}"",", TruncateForCSV(referenceO, 50)) 'Reference()
        sbHeader.AppendFormat("""{0}"",", TruncateForCSV(reference1, 50)) 'Reference1 +

        ' These two fields are written as bare empty fields without quotes.
        sbHeader.Append(",") ' Reference2 connot confirm
        sbHeader.Append(",") ' Reference3 connot confirm

        Dim sbResult As New System.Text.StringBuilder(sbHeader.ToString)
        sbResult.AppendFormat("""{0}"",", String.Empty) 'Narrative1 +
        sbResult.AppendFormat("""{0}"",", "SERVICES STAFF (INT)") 'Product code +
        sbResult.AppendFormat("""{0}"",", "8") 'Tax Code(8 DR, 1 CR) +?
        sbResult.AppendFormat("""{0}"",", "1") 'Quantity +
        ' Two decimals with the sign kept, so a credit line carries a minus sign.
        sbResult.AppendFormat("""{0}"",", String.Format("{0:0.00}", invoiceLine.GoodsValue)) '£ Value of line (negative for credit)
        sbResult.AppendFormat("""{0}"",", TruncateForCSV(TextValueClean(invoiceLine.Narrative), 50))
        sbResult.AppendFormat("""{0}"",", String.Empty) 'Narrative2 +
        sbResult.AppendFormat("""{0}"",", "1185001") 'Coding code 1 +
        ' The school financial code is sent only for internal invoices.
        sbResult.AppendFormat("""{0}"",", If(isExternalInvoice, String.Empty, Truncate(dtoDebtor.SchoolFinancialCode, 7)))
        sbResult.AppendFormat("""{0}"",", "34021") 'Coding code 3 +
        sbResult.AppendFormat("""{0}"",", "0") '? Code for Rows Tab Not present 0,
        ' The last field has no trailing comma, which ends the record.
        sbResult.AppendFormat("""{0}""", "0") ' 1 No Zero =1 then field required
        Return sbResult.ToString
    End Function

    ''' <summary>
    ''' Asks the service to build a batch for the customer. If the batch has no items, only a
    ''' message is shown, and nothing is saved or written.
    ''' </summary>
    Public Sub GetSyncBatchText(UpdateContext As DataObject.UpdateContext, CustomerNo As Integer, FileLocation As String, BatchDate As Date, ReqType As Integer, ByRef dSetStatusText As System.Delegate, ByRef dSetProgressValue As System.Delegate, ByRef dSetProgressMaximum As System.Delegate)
        Dim batchFiles As New List(Of String)

        Dim dtoExportBatch As New DataObject.Models.tblExternalSyncBatch

        dtoExportBatch = Client.BuildSyncBatch(ConnectionKey, CustomerNo, BatchDate, ReqType)
        If dtoExportBatch.tblExternalSyncBatchItems.Count = 0 Then
            ShowInformation("There are no records to export at this time", "External Sync Batch")
        Else
            ' Order matters here. The batch is stamped with its type, date, status 2 and submit
            ' time, and saved before its number is fetched by BatchID. The file is written last,
            ' with that number already set on the batch.
            dtoExportBatch.BatchType = CType(ReqType, Byte)
            dtoExportBatch.BatchDate = BatchDate
            dtoExportBatch.BatchStatus = CType(2, Byte)
            dtoExportBatch.BatchSubmitDate = Now
            UpdateSyncBatch(UpdateContext, dtoExportBatch)
            dtoExportBatch.BatchNo = Client.GetSyncBatchNumber(ConnectionKey, dtoExportBatch.BatchID)

            WriteBatch(CustomerNo, FileLocation, dtoExportBatch, False, "", "", "", "", Nothing, dSetStatusText, dSetProgressValue, dSetProgressMaximum, batchFiles)
        End If


    End Sub

    Private Function GetVenueTypeFromPupilTuitionDetail(SourceID As Guid) As String
        Return Client.GetVenueTypeFromPupilTuitionDetail(ConnectionKey, SourceID)
    End Function

    ''' <summary>
    ''' Loads the full ledger code list on first use and keeps it for the life of this object, so
    ''' later changes to the data are not seen. Single throws when the ID is missing or appears more
    ''' than once.
    ''' </summary>
    Private Function GetLedgerCode(LedgerCodeID As Guid) As DataObject.dtoLedgerCodeLookup
        If m_dtoLedgerCodeLookupList Is Nothing Then
            Using dal As New LedgerCode(CoreV4.Common.ConnectionKey)
                m_dtoLedgerCodeLookupList = dal.LedgerCodeLookup(True)
            End Using
        End If
        Return (From dto In m_dtoLedgerCodeLookupList
                Where dto.ID = LedgerCodeID
                Select dto).Single
    End Function

    ''' <summary>
    ''' Uses the same cached pattern as GetLedgerCode. Single throws on a missing or duplicated
    ''' department.
    ''' </summary>
    Private Function GetDepartment(DepartmentID As Guid) As DataObject.dtoDepartmentLookup
        If m_dtoDepartmentLookupList Is Nothing Then
            Using dal As New Department(CoreV4.Common.ConnectionKey)
                m_dtoDepartmentLookupList = dal.DepartmentLookup(True)
            End Using
        End If
        Return (From dto In m_dtoDepartmentLookupList
                Where dto.ID = DepartmentID
                Select dto).Single
    End Function

    ''' <summary>
    ''' Cached on first use like the other lookups. Single throws when the period ID is missing or
    ''' duplicated.
    ''' </summary>
    Private Function GetBillingPeriod(BillingPeriod As Guid) As DataObject.dtoBillingPeriodLookup
        If m_dtoBillingPeriodLookupList Is Nothing Then
            Using dal As New BillingType(CoreV4.Common.ConnectionKey)
                m_dtoBillingPeriodLookupList = dal.BillingPeriodLookup(Guid.Empty, 0)
            End Using
        End If
        Return (From dto In m_dtoBillingPeriodLookupList
                Where dto.ID = BillingPeriod
                Select dto).Single
    End Function

    ''' <summary>
    ''' Cached on first use like the other lookups. Single throws when the school ID is missing or
    ''' duplicated.
    ''' </summary>
    Private Function GetSchool(SchoolID As Guid) As DataObject.dtoSchoolLookup
        If m_dtoSchoolLookupList Is Nothing Then
            Using dal As New School(CoreV4.Common.ConnectionKey)
                m_dtoSchoolLookupList = dal.SchoolLookup(True)
            End Using
        End If
        Return (From dto In m_dtoSchoolLookupList
                Where dto.ID = SchoolID
                Select dto).Single
    End Function

    Private Function GetCentre(CentreID As Guid) As DataObject.dtoCentreLookup
        If m_dtoCentreLookupList Is Nothing Then
            Using dal As New Centre(CoreV4.Common.ConnectionKey)
                m_dtoCentreLookupList = dal.CentreLookup(True)
            End Using
        End If
        ' Unlike the other lookups, a missing centre returns Nothing. A duplicated ID still
        ' throws.
        Return (From dto In m_dtoCentreLookupList
                Where dto.ID = CentreID
                Select dto).SingleOrDefault
    End Function

    Private Function GetSqlResultString(sql As String) As String
        Dim result As String = ""
        result = Client.GetSQLResult(ConnectionKey, sql)
        Return result
    End Function

    Private Function GetSqlResultGuid(sql As String) As Guid
        Dim result As New Guid
        result = Client.GetSQLResultGuid(ConnectionKey, sql)
        Return result
    End Function
    ''' <summary>
    ''' Declared without a return type, so callers receive Object. The Guid is written in its
    ''' default hyphenated form inside the quotes.
    ''' </summary>
    Private Function GetAdjustmentTypeFromAdjustmentID(DebtorAdjustmentID As Guid)
        Dim sql As String = String.Format("select [AdjustmentType] from [tblDebtorBillingAdjustment] where DebtorBillingAdjustment='{0}'", DebtorAdjustmentID)
        Return GetSqlResultString(sql)
    End Function
    ''' <summary>
    ''' Returns the Guid from GetSqlResultGuid, but typed as Object.
    ''' </summary>
    Private Function GetAdjustmentDepartmentFromAdjustmentID(DebtorAdjustmentID As Guid)
        Dim sql As String = String.Format("select [Department] from [tblDebtorBillingAdjustment] where DebtorBillingAdjustment='{0}'", DebtorAdjustmentID)
        Return GetSqlResultGuid(sql)
    End Function
    Private Function GetAdjustmentNarrativeFromAdjustmentID(DebtorAdjustmentID As Guid)
        Dim sql As String = String.Format("select [AdjustmentDsc] from [tblDebtorBillingAdjustment] where DebtorBillingAdjustment='{0}'", DebtorAdjustmentID)
        Return GetSqlResultString(sql)
    End Function

    Private Function GalrotroCreateInvoice(Invoice As DataObject.ExternalSync.dtoInvoice, DebtorHeaderInvoiceRecords As Integer) As String
        Dim StartYear As Integer
        ' The budget year starts in September. Months 9 to 12 start it in the transaction's own
        ' calendar year, and months 1 to 8 start it in the year before. October 2023 and March
        ' 2024 both give StartYear 2023.
        If Not Invoice.TransDate.Month < 9 Then StartYear = Invoice.TransDate.Year Else StartYear = Invoice.TransDate.Year - 1
        ' Joins the last two digits of the start year and of the following year, so StartYear 2023
        ' gives "23/24".
        Dim BudgetYear As String = Mid(StartYear.ToString, 3, 2) & "/" & Mid((StartYear + 1).ToString, 3, 2)
        ' Builds one fixed-width record by appending blocks in column order. The length of each
        ' block sets where every later field falls, so changing any Space count or literal length
        ' moves the rest of the record. The account number is padded with spaces and cut to
        ' exactly 8 characters.
        Dim sb As New Text.StringBuilder
        sb.Append("1")   '1 Type of record [F] DEFAULT:1
        sb.Append(Space(8))   '2 Reference [F]
        '8 characters
        sb.Append(Space(20))   '3     Discount [F]
        sb.Append(Space(160))   '4     Description [F]
        sb.Append(Space(2))   '5     Currency code [F]
        sb.Append(Space(17))   '6     Nett value [N]
        '4 decimal places required ie in pence
        sb.Append("1")   '7     Quantity/number of units [I]
        '0 or 1 only
        sb.Append(Mid(Invoice.dtoDebtor.AccountNo & "        ", 1, 8))   '8     Accountxx number [F]
        '8 characters as at 7.12.05 no final L as in original fed
        sb.Append(Space(30))   '10    Telephone number[F]
        sb.Append(Space(35))   '11    Your account number [F]
        '25 characters max
        sb.Append("R9248AC01      ")   '14    MS Schools Hire - RAISE MCODE IS TRAN CODE DEFAULT:- Order Task code [F]
        '18 characters
        sb.Append(Space(2))   '15    Nominal/account code [F]
        sb.Append(Space(2))   '16    Department code[F] ?
        sb.Append(Space(2))   '17    Project code [F]
        sb.Append(Space(2))   '18    Tax code[F]
        sb.Append(Space(2))   '19    Analysis code 1 [F]
        sb.Append(Space(2))   '20    Analysis code 2 [F]
        sb.Append(Space(2))   '21    Analysis code 3 [F]
        sb.Append(Space(35))   '22    Reference [F]
        sb.Append("MUSIC       ")   '23    Source code [F]
        sb.Append("WA")   '24    Ledger code [F]
        sb.Append(Space(2))   '25    Product code [F] ? add 2 spaces????
        sb.Append(Space(17))   '26    Nett value [N]
        sb.Append(Space(1))   '27    Number of units handled Quantity/number
        sb.Append(Space(17))   '28    Vat [N]
        sb.Append("GBP")   '29    Currency [F]
        sb.Append(Space(60))   '30    Narrative 1st line Description [F]
        sb.Append(Space(60))   '31    Analysis code 3 [F]
        sb.Append(Space(255))   '32    Analysis code 3 [F]
        sb.Append(Space(50))   '33    Analysis code 3 [F]
        sb.Append(Space(3))   '34    Dimension length [N]
        sb.Append(Space(17))   '35    Height [N]
        sb.Append(Space(8))   '36    Order date [D]
        sb.Append(Space(8))   '37    Price et [F]
        sb.Append("D525    ")   '38    Invoice code [F]
        sb.Append(Space(8))   '39    Request date [D]
        sb.Append(Space(8))   '40    Confirmed date [D]
        sb.Append(Space(8))
        sb.Append(Space(12))   '41    Quantity previously invoiced [N]
        sb.Append(Space(4))   '42    Initiator code [F]
        sb.Append(Space(4))   '43    Processor code [F]
        sb.Append("D525        ")   '44    Releaser code [F]
        sb.Append(Space(12))   '45    Cost code [F]
        sb.Append(Space(12))   '46    Sales code [F]
        sb.Append(Space(12))   '47    Ledger debit [N]
        sb.Append(Space(12))   '48    For credit [N]
        sb.Append(Space(12))   '49    OE debit [N]
        sb.Append(Space(12))   '50    OE credit [N]
        sb.Append(Space(17))   '51    Unit cost [N]
        sb.Append(Space(17))   '52    Unit price [N]
        sb.Append(Space(17))   '53    Invoice total 4 decimals required in pence ie * 100 [N]
        ' The invoice number is zero-padded to at least six digits, so 42 gives "000042". Format
        ' does not cut longer numbers, so an invoice number above 999999 lengthens the record by
        ' one character for each extra digit.
        sb.Append("MS|" & Format(Invoice.InvoiceNo, "000000") & "|" & BudgetYear)   '54    User text [F]
        sb.Append(Space(6))
        '56    Tran priority code [F] 4 characters all zeros length as requried
        sb.Append("0000")   '55    Discount code [F]
        sb.Append(Space(4))   '57    Payment priority [F]
        sb.Append(Space(120))   '58    Reason code 1 [F]
        sb.Append(Space(120))   '59    Reason code 2 [F]
        sb.Append(Space(10))   '60    Order reference [F]
        sb.Append(Space(8))   '61    Serial number [F]
        sb.Append(Space(50))   '62    Warranty code [F]
        sb.Append(Space(3))   '63    Extra code [F]
        sb.Append(Space(120))   '64    Due date [D]
        sb.Append(Space(17))   '65    User number [N]
        sb.Append(Space(17))   '66    QOH [N]
        ' The record count is right-aligned in 9 characters. PadLeft never truncates, so a longer
        ' count widens the record.
        sb.Append(DebtorHeaderInvoiceRecords.ToString.PadLeft(9, " "c))   '67    Record number [F]
        sb.Append(Space(4))   '68    During the month [N]
        sb.Append(Space(2))   '69    Batch type [F]
        sb.Append(Space(2))   '70    Customer language [F]
        sb.Append(Space(8))   '71    Timestamp [F]
        sb.Append(Space(30))   '72    Reference line number [F] 'Lines
        sb.Append(Space(40))   '73    Order task code [F]
        sb.Append(Space(12))   '74    Special code [F]
        sb.Append("JBL     ")   '75    Post operator [F]
        sb.Append("Z_MSM   ")   '76    Release operator [F]
        sb.Append(Space(8))   '77    Delivery date [D]
        sb.Append(Space(8))   '78    Promise date [D]
        sb.Append(Space(20))   '79    Reserved 4 [N]
        sb.Append(Space(60))   '80    Numeric 2 [N]
        sb.Append("N")
        '81    Xml released [F] set all to N except invoice
        sb.Append(Space(50))   '82    Xml delivery id [F]
        sb.Append(Space(2))   '83    File processor [F]
        sb.Append(Space(2))   '84    File code [F]
        sb.Append(Space(8))   '85    File version [F]
        sb.Append(Space(2))   '86    Source package [F]
        sb.Append(Space(12))   '87    Transaction date [N]
        sb.Append(Space(12))   '88    Due date [N]
        sb.Append(Space(12))   '89    Line1 [F]
        sb.Append(Space(12))   '90    Line2 [F]
        sb.Append("42")   '91    Tax code [F]
        sb.Append(Space(3))   '92    Unit type [F]
        sb.Append(Space(50))   '93    Description [F]
        sb.Append(Space(17))   '94    Unit cost [F]
        sb.Append(Space(9))   '95    Job number [F]
        sb.Append("SO")   '96    Invoice code [F]
        sb.Append(Space(4))   '97    Vat reporting period [N]
        sb.Append(Space(15))   '98    Quantity over dispatch [N]
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Writes one comma-separated line that starts with "TRSP", the batch number and the account
    ''' number. Text fields are written without quotes.
    ''' </summary>
    Private Function BralebexWriteInvoiceLine(dtoInvoice As DataObject.ExternalSync.dtoInvoice, InvoiceLine As DataObject.ExternalSync.dtoInvoiceLine, batchno As Integer, itemType As Single) As String
        Dim st As New System.Text.StringBuilder("TRSP,")
        Try
            st.Append(batchno.ToString + ",")
            st.Append(dtoInvoice.dtoDebtor.AccountNo.ToString + ",")
            Dim ResponsiblityCode As String = String.Empty
            ' Only item type 6 gets the school's financial code as its responsibility code; every
            ' other type leaves the field blank.
            If itemType = 6.0 Then
                ResponsiblityCode = dtoInvoice.dtoDebtor.SchoolFinancialCode
            End If
            st.Append(ResponsiblityCode & ",") 'Line Responsibility Code
            st.Append(",") 'Service Code
            st.Append(",") 'Reference
            ' GetLedgerCode throws when the ledger code is not in the cached list, and the Catch
            ' below rewraps that error.
            st.Append(GetLedgerCode(InvoiceLine.LedgerCodeID).LedgerCodeShortDsc & ",") 'Ledger code
            st.Append(",") 'detailed text
            st.Append(",") 'milestone
            st.Append("1,") 'quantity
            ' Math.Round without a rounding mode rounds exact halves to the nearest even digit,
            ' not always upward.
            st.Append(Math.Round(InvoiceLine.LineValue, 2).ToString & ",") 'Price
            st.Append(",") 'Line Vat code
            st.Append(",") 'pct goods/service
            st.Append(",") 'pct vat
            st.Append(",") 'Headline, 'Invoice Title
            ' Line breaks in the heading become spaces, and every pound sign is removed.
            st.Append(TextValueClean(dtoInvoice.InvoiceHeading, "£", "") & ",") 'Headline, 'Invoice Notes
            st.Append(TextValueClean(InvoiceLine.Narrative) & ",") 'line narrative
            st.Append(",") 'Tran grouping code
            st.Append(",") 'tran grouping header
            ' An empty last field with no trailing comma ends the line.
            st.Append("") 'start date

        Catch ex As Exception
            ' Any failure is rethrown with the invoice and line number in the message, and the
            ' original exception is kept as InnerException.
            Throw New Exception(String.Format("An error has occoured while writing invoice {0} line {1} - '{2}'", dtoInvoice.InvoiceNo, InvoiceLine.TransLineNo, ex.Message), ex)
        End Try
        Return st.ToString
    End Function
    ''' <summary>
    ''' Nothing or an empty string gives an empty string. Only the full Environment.NewLine sequence
    ''' is replaced by a space; a lone carriage return or line feed is kept.
    ''' </summary>
    Private Function TextValueClean(textValue As String) As String
        If Not String.IsNullOrEmpty(textValue) Then
            Return textValue.Replace(Environment.NewLine, " ")
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' Line breaks are cleaned first and then fromText is replaced. When textValue has content,
    ''' fromText must not be empty, or String.Replace throws.
    ''' </summary>
    Private Function TextValueClean(textValue As String, fromText As String, toText As String) As String
        If Not String.IsNullOrEmpty(textValue) Then
            Return TextValueClean(textValue).Replace(fromText, toText)
        End If
        Return String.Empty
    End Function

End Class
