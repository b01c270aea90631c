' Builds text records that export invoices, credits and debtor details to several external finance
' formats: "!"-delimited lines with a batch trailer, long comma-separated lists of quoted fields,
' a short comma line, and XML-like elements written straight to a StreamWriter. The functions
' return one record each, so the caller assembles the file and must keep the running batch total
' and line count for the trailer. The quoted-field header and line builders both echo the sequence
' and batch numbers the caller passes. Lookups of ledger codes, billing periods, activity types
' and contacts go through helpers and repositories opened with Common.ConnectionKey, and failures
' are rethrown with the invoice, line or debtor number in the message.
Imports System.IO
Imports Tortenix.DataObject.ExternalSync
Imports Tortenix.CoreV4
Imports System.Security.AccessControl
Imports Tortenix.Models
Imports System.Text
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports System.Reflection.Emit
Imports Tortenix.CoreV4.Repositories
Imports Newtonsoft.Json
Imports System.Collections.Generic

Partial Public Class ExternalSync
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IExternalSync)

#Region "Private Lancashire Methods"

    ''' <summary>
    ''' Builds one "20LIN" record for an invoice line, with fields separated by "!" and ending in
    ''' "END". In order it holds the account number, the narrative field, a fixed quantity of 1, the
    ''' line value, a fixed code string chosen by debtor classification and source type, and two
    ''' fixed trailing fields.
    ''' </summary>
    Private Function LancashireInvoiceLine(ByVal dtoInvoice As dtoInvoice, ByVal dtoInvoiceLine As dtoInvoiceLine) As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("20LIN!")

        Dim AccountNumber As String = ""
        ' Classification 1 debtors are identified by SchoolFinancialCode and every other
        ' classification by AccountNo. The same value is repeated at the start of the narrative
        ' field below.
        If dtoInvoice.dtoDebtor.Classification = 1 Then
            AccountNumber = dtoInvoice.dtoDebtor.SchoolFinancialCode
        Else
            AccountNumber = dtoInvoice.dtoDebtor.AccountNo
        End If
        sb.Append(String.Format("{0}!", AccountNumber))

        ' Only classifications 3 and 4 get the pupil's full name after the narrative. A line with
        ' no pupil gets an empty name, so the text ends in a space before the cut.
        If (dtoInvoice.dtoDebtor.Classification = 3) Or (dtoInvoice.dtoDebtor.Classification = 4) Then
            Dim PupilName As String = ""
            If Not (dtoInvoiceLine.dtoPupil Is Nothing) Then
                PupilName = dtoInvoiceLine.dtoPupil.FullName
            End If
            ' The 150-character cap covers the whole field, including the repeated account number,
            ' the "!" and the opening quote. The "£" is removed after the cut, so the field can
            ' end up shorter than 150; the closing quote is added after the cut so it is always kept.
            sb.Append(Mid(String.Format("{0}!""{1} {2} {3}", AccountNumber, dtoInvoice.FootNotes, TextValueClean(dtoInvoiceLine.Narrative), PupilName), 1, 149).Replace("£", "") & """")
        Else
            ' The two empty arguments leave the text ending in two spaces, which survive unless
            ' the 149-character cut removes them.
            sb.Append(Mid(String.Format("{0}!""{1} {2} {3} {4}", AccountNumber, dtoInvoice.FootNotes, TextValueClean(dtoInvoiceLine.Narrative), "", ""), 1, 149).Replace("£", "") & """")
        End If
        sb.Append("!")
        sb.Append("1!")
        ' The "0.00" format always gives two decimals. For example, a LineValue of 7 is written
        ' "7.00!" and 12.5 is written "12.50!".
        sb.Append(String.Format("{0}!", Format(dtoInvoiceLine.LineValue, "0.00")))

        ' Classification 1 debtors always get the same code string, whatever the source type. For
        ' other classifications the line's source type chooses the code.
        If (dtoInvoice.dtoDebtor.Classification = 1) Then
            sb.Append("01110836626110000000000000!")
        Else
            Select Case dtoInvoiceLine.SourceType
                Case 1 ' tuition
                    ' A tuition line whose venue type is "C" gets its own code. Any other venue
                    ' type gets the default code.
                    Dim ActivityType As String = GetVenueTypeFromPupilTuitionDetail(dtoInvoiceLine.SourceId)
                    Select Case ActivityType
                        Case "C"
                            sb.Append("01110835226110000000000000!")
                        Case Else
                            sb.Append("01110836626110000000000000!")
                    End Select
                Case 2 ' Ensemble
                    sb.Append("01110835426110000000000000!")
                Case 3 ' Shop
                    sb.Append("01110836326110000000000000!")
                Case 8
                    ' Adjustment lines (source type 8) look up the adjustment's type letter. "C"
                    ' reuses the code of tuition venue type "C", "G" reuses the ensemble code, and
                    ' "T" or any other letter falls back to the default code.
                    Select Case GetAdjustmentTypeFromAdjustmentID(dtoInvoiceLine.SourceId)
                        Case "T"
                            sb.Append("01110836626110000000000000!")
                        Case "C" ' Youth Activity
                            sb.Append("01110835226110000000000000!")
                        Case "G" ' Group
                            sb.Append("01110835426110000000000000!")
                        Case Else
                            sb.Append("01110836626110000000000000!")
                    End Select
                Case Else
                    sb.Append("01110836626110000000000000!")
            End Select
        End If

        ' The last three fields are always the literal "ex", a zero amount and the "END"
        ' terminator.
        sb.Append("ex!")
        sb.Append("0.00!")
        sb.Append("END")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Builds the "00BAT" trailer: two empty fields, the total value to two decimals, the line
    ''' count written twice, a fixed "0", then "END". The caller must sum the values and count the
    ''' lines it wrote. For example, lines of 10.00, 5.50 and 4.50 give "00BAT!!!20.00!3!3!0!END".
    ''' </summary>
    Private Function LancashireInvoiceFooter(ByVal InvoiceBatchTotalValue As Decimal, ByVal InvoiceLineCountBatchTotal As Integer) As String

        Dim sb As New System.Text.StringBuilder

        sb.Append("00BAT!")
        sb.Append("!")
        sb.Append("!")
        sb.Append(String.Format("{0}!", Format(InvoiceBatchTotalValue, "0.00")))
        sb.Append(String.Format("{0}!", InvoiceLineCountBatchTotal))
        sb.Append(String.Format("{0}!", InvoiceLineCountBatchTotal))
        sb.Append("0!")
        sb.Append("END")

        Return sb.ToString()

    End Function
#End Region

#Region "Private Jersey Methods"

    ''' <summary>
    ''' Builds the type "1" record for one invoice line as comma-separated, double-quoted fields.
    ''' Unused positions hold a single space, so the field count stays fixed and each field is found
    ''' by position, not by label. Adding or removing an Append shifts every later field.
    ''' </summary>
    Private Function JerseyWriteInvoice(ByVal dtoInvoice As dtoInvoice, ByVal dtoInvoiceLine As dtoInvoiceLine, ByVal SequenceNumber As Integer, ByVal BatchNo As Integer) As String
        Dim sb As StringBuilder = New StringBuilder

        Try


            sb.Append("""1"",")  ' TRANSACTION IDENTIFIER
            sb.Append("""999977"",")  ' COMPANY CODE
            sb.Append("""" & " " & """,")  ' BRANCH NO
            sb.Append("""" & " " & """,")  ' UNIQUE ID
            ' SequenceNumber is the header number. JerseyWriteInvoiceLine writes the same value
            ' for the line record that goes with this header, so the caller passes both the same
            ' number.
            sb.Append("""" & SequenceNumber.ToString & """,")  ' HEADER NO
            sb.Append("""" & " " & """,")   ' SUB LINE NO
            sb.Append("""" & dtoInvoiceLine.TransLineNo.ToString & """,")  ' SALES ORDER NUMBER
            sb.Append("""" & " " & """,")  ' SALES ORDER ITEM NUMBER
            sb.Append("""" & " " & """,")  ' CHANGE ID
            sb.Append("""" & " " & """,")  ' SEQUENTIAL NUMBER
            sb.Append("""" & " " & """,")  ' SALES ORDER SUB LINE
            sb.Append("""" & " " & """,")
            sb.Append("""0"",")  ' SUB LINE COUNTER
            sb.Append("""A"",") ' ITEM CATEGORY
            sb.Append("""I"",")  ' SOURCE MEDIA INDICATOR
            sb.Append("""" & BatchNo.ToString & """,") ' UBT BATCH NO
            sb.Append("""" & " " & """,")  ' LINE HEADER
            sb.Append("""" & " " & """,")  ' PRODUCTION ORDER NUMBER
            sb.Append("""" & " " & """,")  ' BUSINESS SEGMENT
            sb.Append("""" & " " & """,")  ' BUSINESS UNIT
            sb.Append("""UA"",")  ' PLANT
            sb.Append("""" & "03315" & """,")  ' BUSINESS UNIT

            ' The "000" format pads to three digits. For example, TransLineNo 7 becomes "007",
            ' while a value over 999 is written in full.
            sb.Append("""" & Format(dtoInvoiceLine.TransLineNo, "000") & """,")   ' LINE NO

            sb.Append("""" & dtoInvoice.dtoDebtor.AccountNo.ToString & """,")  ' BILL TO CUSTOMER NUMBER

            ' The document date is the first day of the invoice's billing period, while the G/L
            ' date on the next line is the invoice's transaction date. Both use dd/MM/yy.
            sb.Append("""" & Format(GetBillingPeriod(dtoInvoice.BillingPeriod).FromDate, "dd/MM/yy") & """,") ' DOCUMENT DATE
            sb.Append("""" & Format(dtoInvoice.TransDate, "dd/MM/yy") & """,")  ' G/L DATE
            sb.Append("""IB"",")  ' DOCUMENT TYPE

            sb.Append("""" & " " & """,")  ' COMPANY
            sb.Append("""" & " " & """,")  ' DOCUMENT NO
            sb.Append("""" & " " & """,")  ' PAYMENT TERMS
            sb.Append("""" & " " & """,")  ' INV DUE OFF ARREARS DATE
            sb.Append("""" & " " & """,")  ' VOUCHER NO
            sb.Append("""" & "03315" & """,")  ' ORIGINAL DOCUMENT NO
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            ' GoodsValue is written with its default ToString, not a fixed two-decimal format. The
            ' line record writes the same value with its sign reversed.
            sb.Append("""" & dtoInvoiceLine.GoodsValue.ToString & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & "D" & """,")  ' SERVICE CLASSIFICATION
            sb.Append("""" & "GBP" & """,")  ' CURRENCY KEY
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""2"",")  ' RECONCILATION STATUS
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & " " & """,")
            sb.Append("""" & dtoInvoice.InvoiceNo.ToString & """,")  ' DOCUMENT NUMBER
            ' Each loop writes a run of blank fields. The loop counts fix the positions of all
            ' later fields, so they must not change unless the receiving layout does.
            Dim Cnt As Integer
            For Cnt = 1 To 8
                sb.Append("""" & " " & """,")  ' HIERARCHY TYPE
            Next

            Dim strText As String = ""
            Dim PupilID As Nullable(Of Guid)
            ' Finds the pupil from the line's source. Tuition goes through the pupil billing
            ' period to the tuition record, ensemble through the group member, shop through the
            ' hire loan requirement to the loan's contact, and item hire through the subscription
            ' member. Other source types leave PupilID empty.
            Try
                Select Case dtoInvoiceLine.SourceType
                    Case 1 ' tuition
                        ' Each repository is opened for a single lookup and disposed by Using
                        ' before the name lookup below.
                        Using tuition As New PupilTuition(Common.ConnectionKey)
                            PupilID = tuition.GetPupilTuition(tuition.GetPupilBillingPeriod(dtoInvoiceLine.SourceId).PupilTuitionID).PupilID
                        End Using
                    Case 2 ' ensemble
                        Using repos As New Group(Common.ConnectionKey)
                            PupilID = repos.GetGroupMember(dtoInvoiceLine.SourceId).PupilId
                        End Using
                    Case 3 ' Shop
                        Using repos As New ResourceHireLoan(Common.ConnectionKey)
                            Dim HireId As Guid = repos.GetTblResourceHireLoanRequirement(dtoInvoiceLine.SourceId).HireID
                            PupilID = repos.GetResourceHireLoan(HireId).ContactID
                        End Using
                    Case 10 ' Item Hire
                        Using repos As New Subscription(Common.ConnectionKey)
                            PupilID = repos.GetSubscriptionMember(dtoInvoiceLine.SourceId).PupilID
                        End Using
                End Select
            Catch ex As Exception
                ' Any failure in these lookups, including a missing record, counts as "no pupil".
                ' The record is still written, just without a name.
                PupilID = Nothing
            End Try
            If Not PupilID.HasValue Then
                strText = ""
            Else
                Using cont As New Contact(Common.ConnectionKey)
                    strText = cont.GetContactFullName(PupilID)
                End Using
            End If
            ' With no pupil this field is a single space. Otherwise it is the contact's full name
            ' followed by a space.
            sb.Append("""" & strText.ToString & " " & """,")

            For Cnt = 1 To 6
                sb.Append("""" & " " & """,")  '  GENERAL STRING 1
            Next
            sb.Append("""1"",")  '  HEADER TEXT LINE NO
            For Cnt = 1 To 22
                sb.Append("""" & " " & """,")  '  PROCESSING STATUS FOR FILTERING CUSTOMER FIELD
            Next
            sb.Append("""" & " " & """,")  '  ABO NUMBER
            For Cnt = 1 To 47
                sb.Append("""" & " " & """,")  '  CUSTOMER TAX CODE
            Next
            ' The final field has no trailing comma, which closes the record.
            sb.Append("""" & " " & """")  '  NODE ID

        Catch ex As Exception
            ' Only the original exception's message is kept, prefixed with the invoice number. The
            ' original exception is not attached as an inner exception.
            Throw New Exception(String.Format("Invoice {0} Header Record Has Encountered an error -" & ex.Message, dtoInvoice.InvoiceNo))
        End Try
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Builds the type "2" record that goes with the type "1" record. It uses the same company
    ''' code, header number and batch number, plus a fixed ledger account and sub-account, the
    ''' negated goods value, the narrative split over two fields, the debtor account and the G/L
    ''' date.
    ''' </summary>
    Private Function JerseyWriteInvoiceLine(ByVal dtoInvoice As dtoInvoice, ByVal InvoiceLine As dtoInvoiceLine, ByVal SequenceNo As Integer, ByVal BatchNo As Integer) As String
        Dim sb As New System.Text.StringBuilder
        Dim Cnt As Integer

        Try
            sb.Append("""2"",")  ' TRANSACTION INDICATOR
            sb.Append("""999977"",")  ' COMPANY CODE
            ' One Append writes two blank fields here; the same happens again further down. Each
            ' counts toward the fixed field positions.
            sb.Append(""" "","" "",")
            sb.Append("""" & SequenceNo.ToString & """,")  ' HEADER NO
            sb.Append("""" & " " & """,")   ' LINE NO
            sb.Append("""" & InvoiceLine.TransLineNo.ToString & """,")  ' SALES ORDER NUMBER
            For Cnt = 1 To 5
                sb.Append("""" & " " & """,")
            Next
            sb.Append("""0"",")  '  SUB LINE COUNTER

            sb.Append("""A"",")  ' ITEM CATEGORY
            sb.Append("""I"",")  ' SOURCE MEDIA INDICATOR
            sb.Append("""" & BatchNo.ToString & """,")  '  UBT BATCH NO
            sb.Append(""" "","" "",")
            sb.Append("""" & "03315" & """,")   '  GL BUSINESS
            sb.Append("""UA"",")   '  BUSINESS SEGMENT
            sb.Append("""" & " " & """,")   '  BUSINESS UNIT
            sb.Append("""" & Format(GetBillingPeriod(dtoInvoice.BillingPeriod).FromDate, "dd/MM/yy") & """,") ' DOCUMENT DATE
            For Cnt = 1 To 4
                sb.Append("""" & " " & """,")
            Next
            sb.Append("""" & "IB" & """,") '  DOCUMENT TYPE
            For Cnt = 1 To 3
                sb.Append("""" & " " & """,")
            Next

            sb.Append("""" & "03300" & """,")   '  INVOICE NO GL ACCOUNT
            sb.Append("""" & "EQIM00.310010" & """,")   '  INVOICE NO GL SUB ACCOUNT
            sb.Append("""2"",")
            For Cnt = 1 To 6
                sb.Append("""" & " " & """,")
            Next
            sb.Append("""" & "AA" & """,") '  Company identifier
            For Cnt = 1 To 4
                sb.Append("""" & " " & """,")
            Next
            sb.Append("""" & "GBP" & """,") '  Currency code
            For Cnt = 1 To 3
                sb.Append("""" & " " & """,")
            Next
            ' The goods value is written with its sign reversed. For example, a GoodsValue of 25
            ' is written "-25".
            sb.Append("""" & (InvoiceLine.GoodsValue * -1).ToString & """,")  '  NET VALUE OF CAPITALISED AT PGI
            For Cnt = 1 To 4
                sb.Append("""" & " " & """,")
            Next

            ' Count over a string counts its characters, the same as Length. A narrative over 30
            ' characters is split into its first 30 characters and all the rest; for example, 45
            ' characters become fields of 30 and 15. Shorter narratives are followed by a blank
            ' field, so both branches write exactly two fields.
            If InvoiceLine.Narrative.Count > 30 Then
                sb.Append("""" & InvoiceLine.Narrative.Substring(0, 30) & """,")
                sb.Append("""" & InvoiceLine.Narrative.Substring(30, InvoiceLine.Narrative.Length - 30) & """,")
            Else
                sb.Append("""" & InvoiceLine.Narrative & """,")
                sb.Append("""" & " " & """,")
            End If
            For Cnt = 1 To 10
                sb.Append("""" & " " & """,")  '  PERCENTAGE RATE
            Next

            sb.Append("""" & dtoInvoice.dtoDebtor.AccountNo.ToString & """,")   '  BILL TO CUSTOMER NO
            For Cnt = 1 To 31
                sb.Append("""" & " " & """,") '  RULE FOR UNIQUE ITEM IDENT
            Next
            sb.Append("""" & Format(dtoInvoice.TransDate, "dd/MM/yy") & """,") '  G/L DATE

            For Cnt = 1 To 24
                sb.Append("""" & " " & """,")  '  LINE ITEM WAREHOUSE NO
            Next
            sb.Append("""" & "D" & """,")  '  SERVICE CLASSIFICATION CODE
            For Cnt = 1 To 32
                sb.Append("""" & " " & """,")    '  ADDITIONAL PARAMETE 16
            Next
            ' The last field has no trailing comma, which ends the record.
            sb.Append("""" & " " & """")    '  ADDITIONAL PARAMETE 16

        Catch ex As Exception
            Throw New Exception(String.Format("Invoice {0} Line {1} '{2}' Has Encountered an error -" & ex.Message, dtoInvoice.InvoiceNo, InvoiceLine.TransLineNo, InvoiceLine.Narrative))
        End Try
        Return sb.ToString()

    End Function
#End Region

#Region "Private New Hackney Method"
    ''' <summary>
    ''' Builds one plain comma-separated line: debtor account, ledger code short description,
    ''' quantity 1, line value to two decimals, a fixed area text, an internal reference, the
    ''' customer reference and the contact name. Fields are not quoted, so commas are stripped from
    ''' the narrative and names to keep the field count fixed.
    ''' </summary>
    Private Function HackneyGetInvoiceLine(ByVal dtoInvoice As dtoInvoice, ByVal InvoiceLine As dtoInvoiceLine) As String
        Dim sb As New StringBuilder
        Try
            sb.Append(dtoInvoice.dtoDebtor.AccountNo.ToString & ",")   ' Account Reference
            sb.Append(GetLedgerCode(InvoiceLine.LedgerCodeID).LedgerCodeShortDsc & ",")  ' Nominal Code
            sb.Append("1,")  ' Units Quantity
            sb.Append(Format(InvoiceLine.LineValue, "0.00") & ",")   '  Unit Price
            sb.Append("Music Service - Ensemble,")  ' Area
            ' The internal reference uses the export date, not the invoice date. For example,
            ' account 1234 gives "1234-" followed by today's date as eight digits, so every line
            ' for that debtor exported on the same day shares one reference.
            sb.Append($"{dtoInvoice.dtoDebtor.AccountNo}-{Format(DateTime.Now, "yyyyMMdd")},") ' Internal reference
            sb.Append(TextValueClean(InvoiceLine.Narrative, ",", "") & " " & TextValueClean(dtoInvoice.InvoiceHeading) & ",") ' Customer reference
            ' Classification 3 debtors are named by first and last name. All others use
            ' ContactName, with Nothing treated as empty.
            If (dtoInvoice.dtoDebtor.Classification = 3) Then
                sb.Append($"{dtoInvoice.dtoDebtor.FirstName} {dtoInvoice.dtoDebtor.LastName}".Replace(",", ""))
            Else
                sb.Append(If(dtoInvoice.dtoDebtor.ContactName, "").Replace(",", ""))
            End If
        Catch ex As Exception
            ' The narrative is cleaned before going into the error message, and the message
            ' carries the invoice number and TransLineNo.
            Throw New Exception(String.Format("Invoice {0} Line {1} '{2}' Has Encountered an error - " & ex.Message, dtoInvoice.InvoiceNo, InvoiceLine.TransLineNo, TextValueClean(InvoiceLine.Narrative)))
        End Try
        Return sb.ToString()
    End Function


#End Region

#Region "Private Surrey Extract Methods"

    ''' <summary>
    ''' Writes one INVOICE element: a header, one LINE_ITEMS block per non-zero line, and the
    ''' closing tag. Values are not XML-escaped. The only change made is replacing every "&amp;"
    ''' with "and", which is applied to each whole output line.
    ''' </summary>
    Private Sub SurreyWriteInvoice(sw As StreamWriter, Invoice As dtoInvoice)

        Try
            sw.WriteLine("<INVOICE>")
            sw.WriteLine("<INVOICE_HEADER>")
            ' The invoice number prefixed with "Music" forms the unique ID. Each line item repeats
            ' it so its lines can be matched to this header.
            sw.WriteLine(("  <UNIQUE_ID>Music" & Invoice.InvoiceNo.ToString & "</UNIQUE_ID>").Replace("&", "and"))
            sw.WriteLine(("  <DATE_CREATED>" & Format(Invoice.TransDate, "dd/MM/yy") & "</DATE_CREATED>").Replace("&", "and"))
            sw.WriteLine(("  <SOLD_TO_PARTY>MT1" & Invoice.dtoDebtor.AccountNo & "</SOLD_TO_PARTY>").Replace("&", "and"))
            sw.WriteLine(("  <BILL_TO_PARTY>MT1" & Invoice.dtoDebtor.AccountNo & "</BILL_TO_PARTY>").Replace("&", "and"))
            sw.WriteLine("  <DOCUMENT_TYPE>ZSOR</DOCUMENT_TYPE>")
            ' Mid keeps at most the first 35 characters and leaves shorter headings unchanged. The
            ' same 35-character cut is used for the three TEXT fields.
            sw.WriteLine(("  <HEADER_TEXT>" & Mid(Invoice.InvoiceHeading, 1, 35) & "</HEADER_TEXT>").Replace("&", "and"))
            sw.WriteLine("  <PERSON_RESPONSIBLE></PERSON_RESPONSIBLE>")
            sw.WriteLine("</INVOICE_HEADER>")

            For Each InvoiceLine As dtoInvoiceLine In Invoice.dtoInvoiceLineList
                ' Zero-value lines are skipped, so the written ITEM_NUMBER values can have gaps.
                If (Not InvoiceLine.LineValue = 0) Then
                    ' Map the Profit Centre
                    Dim ProfitCentre As String = ""
                    ' Tuition lines map the activity type letters C, T and W to their own profit
                    ' centres. Any other letter leaves ProfitCentre empty, so an empty
                    ' PROFIT_CENTRE element is written. Ensemble and shop lines have fixed
                    ' centres, and all other source types get the general centre.
                    Select Case InvoiceLine.SourceType
                        Case 1
                            Select Case GetActivityTypeBySourceID(InvoiceLine.SourceId)
                                Case "C"
                                    ProfitCentre = "ERQEVTS"
                                Case "T"
                                    ProfitCentre = "ERQPROG"
                                Case "W"
                                    ProfitCentre = "ERQTUNUP"
                            End Select
                        Case 2
                            ProfitCentre = "ERQENSBL"
                        Case 3
                            ProfitCentre = "ERQSHOP"
                        Case Else
                            ProfitCentre = "ERQSAGEN"
                    End Select

                    sw.WriteLine("  <LINE_ITEMS>")
                    sw.WriteLine(("      <UNIQUE_ID>Music" & Invoice.InvoiceNo.ToString & "</UNIQUE_ID>").Replace("&", "and"))
                    sw.WriteLine(("      <ITEM_NUMBER>" & InvoiceLine.TransLineNo.ToString & "</ITEM_NUMBER>").Replace("&", "and"))
                    ' MATERIAL_NUMBER wraps the ledger code short description between a fixed "GL"
                    ' prefix and an "A8" suffix.
                    sw.WriteLine(("      <MATERIAL_NUMBER>GL" & GetLedgerCode(InvoiceLine.LedgerCodeID).LedgerCodeShortDsc & "A8</MATERIAL_NUMBER>").Replace("&", "and"))
                    sw.WriteLine(("      <PROFIT_CENTRE>" & ProfitCentre & "</PROFIT_CENTRE>").Replace("&", "and"))
                    sw.WriteLine(("      <AMOUNT>" & InvoiceLine.LineValue.ToString & "</AMOUNT>").Replace("&", "and"))
                    If InvoiceLine.dtoPupil Is Nothing Then
                        sw.WriteLine("      <TEXT_1></TEXT_1>")
                    Else
                        sw.WriteLine(("      <TEXT_1>" & Mid(InvoiceLine.dtoPupil.FullName, 1, 35) & "</TEXT_1>").Replace("&", "and"))
                    End If

                    sw.WriteLine(("      <TEXT_2>" & Mid(InvoiceLine.Narrative, 1, 35) & "</TEXT_2>").Replace("&", "and"))
                    sw.WriteLine(("      <TEXT_3>" & Mid(Invoice.FootNotes, 1, 35) & "</TEXT_3>").Replace("&", "and"))
                    sw.WriteLine("  </LINE_ITEMS>")
                End If

            Next

            sw.WriteLine("</INVOICE>")

        Catch ex As Exception
            Throw New Exception(String.Format("An error has occurred while writing invoice {0} -" & ex.Message, Invoice.InvoiceNo), ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes a credit in the same INVOICE layout, told apart by the "MCR" ID prefix and the ZSCM
    ''' document type. Unlike invoices, every credit line is written, including zero-value lines,
    ''' and TEXT_3 is always empty.
    ''' </summary>
    Private Sub SurreyWriteCredit(sw As StreamWriter, dtoCredit As dtoCredit)

        Try
            sw.WriteLine("<INVOICE>")
            sw.WriteLine("<INVOICE_HEADER>")
            sw.WriteLine(("  <UNIQUE_ID>MCR" & dtoCredit.CreditNo.ToString & "</UNIQUE_ID>").Replace("&", "and"))
            sw.WriteLine(("  <DATE_CREATED>" & Format(dtoCredit.TransDate, "dd/MM/yy") & "</DATE_CREATED>").Replace("&", "and"))
            sw.WriteLine(("  <SOLD_TO_PARTY>MT1" & dtoCredit.dtoDebtor.AccountNo & "</SOLD_TO_PARTY>").Replace("&", "and"))
            sw.WriteLine(("  <BILL_TO_PARTY>MT1" & dtoCredit.dtoDebtor.AccountNo & "</BILL_TO_PARTY>").Replace("&", "and"))
            sw.WriteLine("  <DOCUMENT_TYPE>ZSCM</DOCUMENT_TYPE>")
            sw.WriteLine(("  <HEADER_TEXT>" & Mid(dtoCredit.CreditHeading, 1, 35) & "</HEADER_TEXT>").Replace("&", "and"))
            sw.WriteLine("  <PERSON_RESPONSIBLE></PERSON_RESPONSIBLE>")
            sw.WriteLine("</INVOICE_HEADER>")

            For Each CreditLine As dtoCreditLine In dtoCredit.dtoCreditLineList
                ' Map the Profit Centre
                Dim ProfitCentre As String = ""
                Select Case CreditLine.SourceType
                    Case 1
                        Select Case GetActivityTypeBySourceID(CreditLine.SourceID)
                            Case "C"
                                ProfitCentre = "ERQEVTS"
                            Case "T"
                                ProfitCentre = "ERQPROG"
                            Case "W"
                                ProfitCentre = "ERQTUNUP"
                        End Select
                    Case 2
                        ProfitCentre = "ERQENSBL"
                    Case 3
                        ProfitCentre = "ERQSHOP"
                    Case Else
                        ProfitCentre = "ERQSAGEN"
                End Select

                sw.WriteLine("  <LINE_ITEMS>")
                sw.WriteLine(("      <UNIQUE_ID>MCR" & dtoCredit.CreditNo.ToString & "</UNIQUE_ID>").Replace("&", "and"))
                sw.WriteLine(("      <ITEM_NUMBER>" & CreditLine.TransLineNo.ToString & "</ITEM_NUMBER>").Replace("&", "and"))
                sw.WriteLine(("      <MATERIAL_NUMBER>GL" & GetLedgerCode(CreditLine.LedgerCodeID).LedgerCodeShortDsc & "A8</MATERIAL_NUMBER>").Replace("&", "and"))
                sw.WriteLine(("      <PROFIT_CENTRE>" & ProfitCentre & "</PROFIT_CENTRE>").Replace("&", "and"))
                sw.WriteLine(("      <AMOUNT>" & CreditLine.LineValue.ToString & "</AMOUNT>").Replace("&", "and"))

                If CreditLine.dtoPupil Is Nothing Then
                    sw.WriteLine("      <TEXT_1></TEXT_1>")
                Else
                    sw.WriteLine(("      <TEXT_1>" & Mid(CreditLine.dtoPupil.FullName, 1, 35) & "</TEXT_1>").Replace("&", "and"))
                End If
                sw.WriteLine(("      <TEXT_2>" & Mid(CreditLine.Narrative, 1, 35) & "</TEXT_2>").Replace("&", "and"))
                sw.WriteLine("      <TEXT_3></TEXT_3>")

                sw.WriteLine("  </LINE_ITEMS>")
            Next


            sw.WriteLine("</INVOICE>")

        Catch ex As Exception
            ' The message uses the credit's InvoiceNo field and calls it an invoice, and the
            ' original exception is kept as the inner exception.
            Throw New Exception(String.Format("An error has occurred while writing invoice {0} -" & ex.Message, dtoCredit.InvoiceNo), ex)
        End Try

    End Sub
    ''' <summary>
    ''' Writes one CUSTOMER element. Any error here is raised with the debtor's account number,
    ''' so a partly written element does not pass unnoticed.
    ''' </summary>
    Private Sub SurreyWriteXMLContact(sw As StreamWriter, dtoDebtor As dtoDebtor)

        Try


            sw.WriteLine("<CUSTOMER>")
            sw.WriteLine("  <SOLD_TO_PARTY>")

            sw.WriteLine(("    <CUSTOMER>MT1" & dtoDebtor.AccountNo & "</CUSTOMER>").Replace("&", "and"))

            Dim sForename As String = String.Empty
            Dim sSurname As String = String.Empty

            ' For classification 3, NAME1 is built from title, first name and last name, and the
            ' search term is the last name alone. Otherwise both come from ContactName, with
            ' Nothing treated as empty.
            If dtoDebtor.Classification = 3 Then
                sForename = String.Format("{0} {1} {2}", dtoDebtor.Title, dtoDebtor.FirstName, dtoDebtor.LastName).Replace("&", "and")
                sSurname = (dtoDebtor.LastName).Replace("&", "and")
            Else
                sForename = If(dtoDebtor.ContactName, "").Replace("&", "and")
                sSurname = sForename
            End If


            ' NAME1 is cut to 40 characters; for example, a 52-character name keeps its first 40.
            ' SEARCH_TERM1 is written without any cut.
            sw.WriteLine("    <NAME1>" & sForename.Substring(0, If(sForename.Length > 40, 40, sForename.Length)) & "</NAME1>")  ' Optional
            sw.WriteLine("    <CONAME></CONAME>")  ' Optional
            sw.WriteLine("    <SEARCH_TERM1>" & sSurname & "</SEARCH_TERM1>")  ' optional
            sw.WriteLine("    <SEARCH_TERM2></SEARCH_TERM2>")  ' optional

            sw.WriteLine(("    <STREET>" & dtoDebtor.AddressLine1 & "</STREET>").Replace("&", "and"))
            sw.WriteLine("    <STREET2></STREET2>")
            sw.WriteLine(("    <STREET3>" & dtoDebtor.AddressLine2 & "</STREET3>").Replace("&", "and"))
            sw.WriteLine(("    <CITY>" & dtoDebtor.Town & "</CITY>").Replace("&", "and"))

            Dim strCounty As String = ""
            ' The county is mapped through surreyRegionDict. A missing county, or one not in the
            ' dictionary, writes an empty REGION.
            If dtoDebtor.County IsNot Nothing AndAlso surreyRegionDict.ContainsKey(dtoDebtor.County) Then
                strCounty = surreyRegionDict(dtoDebtor.County)
            End If

            sw.WriteLine(("    <REGION>" & strCounty & "</REGION>").Replace("&", "and"))

            sw.WriteLine(("    <POST_CODE>" & dtoDebtor.PostCode & "</POST_CODE>").Replace("&", "and"))
            sw.WriteLine("    <COUNTRY>GB</COUNTRY>")

            Dim lstDocumentProfile As New List(Of Tortenix.DataObject.Models.tblContactPublishProfile)

            ' The publish profiles are read in full and the repository is disposed before they are
            ' searched.
            Using dp As New ContactPublishProfile(Common.ConnectionKey)
                lstDocumentProfile = dp.GetContactPublishProfile(dtoDebtor.Debtor)
            End Using

            Dim COMM_TYPE As String = ""
            ' Only profiles whose key is "InvoicePupils" count. Method 1 gives "LET" and method 2
            ' gives "INT", while any other method leaves the earlier value unchanged. If several
            ' profiles match, the last one in the list wins, and COMM_TYPE stays empty when none
            ' match.
            For Each docProfile As Tortenix.DataObject.Models.tblContactPublishProfile In lstDocumentProfile
                If docProfile.DocumentKey = "InvoicePupils" Then
                    If docProfile.PublishMethod = 1 Then
                        COMM_TYPE = "LET"
                    ElseIf docProfile.PublishMethod = 2 Then
                        COMM_TYPE = "INT"
                    End If
                End If
            Next

            sw.WriteLine(("    <COMM_TYPE>" & COMM_TYPE & "</COMM_TYPE>").Replace("&", "and"))


            sw.WriteLine(("    <TELEPHONE>" & dtoDebtor.LandLine1 & "</TELEPHONE>").Replace("&", "and"))
            sw.WriteLine(("    <FAX>" & dtoDebtor.FaxNo & "</FAX>").Replace("&", "and"))
            sw.WriteLine(("    <EMAIL_BILL>" & dtoDebtor.Email & "</EMAIL_BILL>").Replace("&", "and"))
            sw.WriteLine(("    <EMAIL_COMM>" & dtoDebtor.Email & "</EMAIL_COMM>").Replace("&", "and"))
            sw.WriteLine("    <TAX_NO></TAX_NO>") ' dummy
            ' Any non-zero DebtAllowance, positive or negative, sets both the dunning block and
            ' the posting block to "X". Zero leaves both empty.
            If (Not dtoDebtor.DebtAllowance = 0) Then
                sw.WriteLine("    <DUN_BLOCK>X</DUN_BLOCK>")
                sw.WriteLine("    <CENTRAL_POSTING_BLOCK>X</CENTRAL_POSTING_BLOCK>")
            Else
                sw.WriteLine("    <DUN_BLOCK></DUN_BLOCK>")
                sw.WriteLine("    <CENTRAL_POSTING_BLOCK></CENTRAL_POSTING_BLOCK>")
            End If
            sw.WriteLine("  </SOLD_TO_PARTY>")
            sw.WriteLine("</CUSTOMER>")

        Catch ex As Exception
            Throw New Exception(String.Format("An error has occurred while writing debtor {0} - {1}", dtoDebtor.AccountNo, ex.Message), ex)
        End Try

    End Sub


#End Region

End Class
