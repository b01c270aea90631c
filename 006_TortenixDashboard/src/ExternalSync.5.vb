' Turns invoices into comma-separated rows for several external finance layouts, one routine per
' layout. The Sub variants write rows straight to a StreamWriter supplied by the caller, while the
' Function variants return text for the caller to write. Each routine reads the invoice header,
' its dtoDebtor and its dtoInvoiceLineList. Several also resolve ledger codes through
' GetLedgerCode or the LedgerCode class, and one also resolves group and area records. Most fields
' are fixed literals or blanks, so each layout depends entirely on the order and count of its
' commas.
Imports Tortenix.CoreV4
Imports Tortenix.IDataAccess
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Tortenix.DataObject.ExternalSync
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4.Common
Imports System.Text
Imports System.IO


Partial Public Class ExternalSync
    Inherits DashboardWCFClientBase(Of IExternalSync)

#Region "Rotherham"

    ''' <summary>
    ''' Writes one row per invoice line and no row at all when the line list is empty. The first row
    ''' is tagged HDR and every later row CHG, so the target can tell where a new invoice starts.
    ''' </summary>
    Private Sub RotherhamWriteInvoice(ByVal sw As StreamWriter, ByVal dtoinvoice As dtoInvoice)
        ' Starts True and is cleared after the first line, so only the first line of each invoice
        ' gets the HDR tag.
        Dim bHeaderUsed As Boolean = True
        Dim ii As Integer = 0
        For Each dtoInv In dtoinvoice.dtoInvoiceLineList
            ' A fresh builder per line keeps each row independent, and each row is written with
            ' its own WriteLine at the end of the loop.
            Dim roInvoiceBuilder As New System.Text.StringBuilder
            roInvoiceBuilder.Append("RMBC,")
            If bHeaderUsed Then
                roInvoiceBuilder.Append("HDR,")
                bHeaderUsed = False
            Else
                roInvoiceBuilder.Append("CHG,")
            End If
            'for each line , complete the follwoing with the data relating to the line
            roInvoiceBuilder.Append("Add,")              'Action
            roInvoiceBuilder.Append("Y,")                'Contract 
            roInvoiceBuilder.Append("DBINV,")            'ACT Customer Account Customer Account (DB1) 
            roInvoiceBuilder.Append("DBINV,")            'ACT Instance Instance ID/Reference 
            roInvoiceBuilder.Append("CYP,")              'OBJ Instance Type Instance Type 
            roInvoiceBuilder.Append("CYPNSB,")           'OBJ Instance Parent Type Parent (e.g. Supplier Account) Type
            ' The account number is left-padded with zeros to seven characters, so "1234" becomes
            ' "0001234"; a longer number is kept whole. No comma follows it here, because the
            ' seven-comma loop below supplies the separators.
            roInvoiceBuilder.Append(dtoinvoice.dtoDebtor.AccountNo.PadLeft(7, "0"c))              'ACT Parent Instance ID Requires UPRN Allocated or Household ID (DB250) 
            ii = 0
            While ii < 7
                roInvoiceBuilder.Append(",")
                ii = ii + 1
            End While
            roInvoiceBuilder.Append(",")                 'OBJ Invoice Type Invoice Type (AR) 
            ' Drops the last two characters of the value's default text, so a text form of
            ' "12.5000" becomes "12.50". A value whose text is shorter than two characters would
            ' make Remove throw.
            roInvoiceBuilder.Append(dtoInv.GoodsValue.ToString.Remove(dtoInv.GoodsValue.ToString.Length - 2))              'PRE Value of Goods Gross Total minus VAT 
            roInvoiceBuilder.Append(",")                 'ACT Tax Code / Goods Code VAT Code 
            roInvoiceBuilder.Append("STANDARD,")                 'PRE Line Description * Line Description 
            roInvoiceBuilder.Append(",")                 'ACT Operative Operative Code 
            ' Uses the full name of the current user, first name then last name separated by a
            ' space, as the input to milalixUserCode.
            roInvoiceBuilder.Append(milalixUserCode(CurrenttblUser.tblContact.FirstName & " " & CurrenttblUser.tblContact.LastName))                 'ACT Asset Asset 
            roInvoiceBuilder.Append(",")
            ii = 0
            While ii < 4
                roInvoiceBuilder.Append(",")
                ii = ii + 1
            End While
            roInvoiceBuilder.Append("STANDARD A,")       'PRE Tariff Code Tariff Code 
            ii = 0
            While ii < 5
                roInvoiceBuilder.Append(",")
                ii = ii + 1
            End While
            ' The narrative goes through TextValueClean with "," and an empty string. The
            ' following comma closes the field.
            roInvoiceBuilder.Append(TextValueClean(dtoInv.Narrative, ",", ""))
            roInvoiceBuilder.Append(",")                 'PRE Quantity Quantity 
            roInvoiceBuilder.Append("1,")                'PRE Unit Unit Unit(UNIT) 
            roInvoiceBuilder.Append("EA,")               'PRE Deleted Deleted 
            roInvoiceBuilder.Append("E,")                'PRE Deleted Deleted (Inv Act Lndcode) 
            roInvoiceBuilder.Append("0,")                'PRE Deleted Deleted (Inv Act Lndcodeval) 
            ' Uses the same two-character trim as the goods value. The line value is written again
            ' further down as the V1 field.
            roInvoiceBuilder.Append(dtoInv.LineValue.ToString.Remove(dtoInv.LineValue.ToString.Length - 2))             'PRE Line Value Line Value 
            roInvoiceBuilder.Append(",") 'PRE Deleted Deleted (Inv Act Anal1) 
            roInvoiceBuilder.Append("0,")                'PRE Deleted Deleted (Inv Act  Anal1val) 
            roInvoiceBuilder.Append("0,")                'PRE Actual Activity (Inv Act A2)在inv act Code 
            roInvoiceBuilder.Append("0,")                'PRE Actual Activity (Inv Act A2val) 
            roInvoiceBuilder.Append("1,")                'PRE Deleted Deleted (Inv Act A3) 
            ' All three start empty, so a failed lookup never leaves a stale value from a previous
            ' line.
            Dim FinancialCode As String = ""
            Dim LedgerCodeDsc As String = ""
            Dim inv_Act_Code As String = ""
            ' Runs the ledger lookup inside a Try for each line. Any exception, whether from the
            ' lookup or from a missing debtor field, produces the text "GLCode lookup failed" in
            ' the row instead of stopping the file.
            Using bPupilTuition As New PupilTuition(Common.ConnectionKey)
                Try
                    FinancialCode = dtoinvoice.dtoDebtor.SchoolFinancialCode ' 新加的字段
                    Using bPupilTuition1 As New LedgerCode(Common.ConnectionKey)
                        LedgerCodeDsc = bPupilTuition1.GetLedgerCode(dtoInv.LedgerCodeID).LedgerCodeShortDsc
                    End Using
                    ' Builds the analysis code as short description, then financial code, then a
                    ' fixed "0-0" suffix. For example, short description "ABC" and financial code
                    ' "123" give "ABC/123/0-0".
                    inv_Act_Code = LedgerCodeDsc + "/" + FinancialCode + "/0-0"
                Catch
                    inv_Act_Code = "GLCode lookup failed"
                End Try
            End Using


            roInvoiceBuilder.Append(inv_Act_Code)                'PRE 	Deleted 	Deleted (Inv Act A3val)
            'ACT 	Deleted 	Deleted (Inv Act Notes)
            roInvoiceBuilder.Append(",")
            'ACT 	Deleted 	Deleted (Inv Act Tx) whether this line is vatable
            roInvoiceBuilder.Append(",")
            'PRE Line Value Line Value (Inv Act V1)
            roInvoiceBuilder.Append(dtoInv.LineValue.ToString.Remove(dtoInv.LineValue.ToString.Length - 2))
            roInvoiceBuilder.Append(",")

            ' Twenty-two trailing commas pad the row out to the full column count that the layout
            ' expects, even though those columns stay blank.
            ii = 0
            While ii < 22
                roInvoiceBuilder.Append(",")
                ii = ii + 1
            End While

            ' Each row is a separate WriteLine, so the row terminator is whatever the
            ' StreamWriter's NewLine is set to.
            sw.WriteLine(roInvoiceBuilder.ToString)

        Next

    End Sub

#End Region

#Region "North Yorks"

    ''' <summary>
    ''' Writes exactly one row per invoice, but only when the debtor has DDEnabled set. Debtors
    ''' without it produce no output, and invoice lines are not read at all.
    ''' </summary>
    Private Sub NorthYorksWriteInvoice(ByVal sw As StreamWriter, ByVal dtoinvoice As dtoInvoice)
        If dtoinvoice.dtoDebtor.DDEnabled Then
            Dim lb As New Text.StringBuilder
            ' The account number appears here and again further along the row. Text fields are
            ' appended as they stand, with no comma stripping, so a comma inside a name or an
            ' address adds a column.
            lb.Append(dtoinvoice.dtoDebtor.AccountNo + ",")
            lb.Append(",")
            lb.Append(dtoinvoice.dtoDebtor.Title + ",")
            lb.Append(dtoinvoice.dtoDebtor.FirstName + ",")
            lb.Append(dtoinvoice.dtoDebtor.LastName + ",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(dtoinvoice.dtoDebtor.AddressLine1 + ",")
            lb.Append(dtoinvoice.dtoDebtor.AddressLine2 + ",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(dtoinvoice.dtoDebtor.Town + ",")
            lb.Append(dtoinvoice.dtoDebtor.County + ",")
            lb.Append(dtoinvoice.dtoDebtor.PostCode + ",")
            lb.Append(dtoinvoice.dtoDebtor.Country + ",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(dtoinvoice.dtoDebtor.Email + ",")
            lb.Append("0,")
            lb.Append("0,")
            lb.Append(dtoinvoice.dtoDebtor.AccountNo + ",")
            lb.Append(",")
            lb.Append(dtoinvoice.dtoDebtor.DDAccountName + ",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append("M,")
            lb.Append(",")
            ' The whole-invoice TransValue is written with two decimals, so 12.5 becomes "12.50".
            ' The separator comes from the following Append, not from this one.
            lb.Append(dtoinvoice.TransValue.ToString("F2"))
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append("1,")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append("3,")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            lb.Append(",")
            ' Sort code and bank account number are the last data fields. The sort code and the
            ' account number are separated by one empty column, and a trailing comma ends the row.
            lb.Append(dtoinvoice.dtoDebtor.DDSortCode + ",")
            lb.Append(",")
            lb.Append(dtoinvoice.dtoDebtor.DDAccountNo)
            lb.Append(",")
            sw.WriteLine(lb.ToString())
        End If
    End Sub

#End Region

#Region "Newham"

    ''' <summary>
    ''' Builds the text for a single invoice line without writing it, so the caller decides where
    ''' the row goes and whether to add a line break. The row ends with a trailing comma after the
    ''' ledger code.
    ''' </summary>
    Private Function NewhamWriteInvoiceLine(ByVal Invoice As dtoInvoice, ByVal InvoiceLine As dtoInvoiceLine) As String
        Dim InvoiceLineBuilder As New System.Text.StringBuilder
        Try
            InvoiceLineBuilder.Append(Invoice.dtoDebtor.AccountNo + ",") 'Customer Number
            InvoiceLineBuilder.Append("SI,")                                                    'Trans code
            ' Format with "dd/MM/yyyy" always gives two-digit day and month, with day first.
            InvoiceLineBuilder.Append(Format(Invoice.TransDate, "dd/MM/yyyy") + ",")            'Trans Date
            InvoiceLineBuilder.Append(Invoice.InvoiceNo.ToString + ",")                         'Trans No
            InvoiceLineBuilder.Append(InvoiceLine.Narrative + ",")                              'Description
            ' LineValue fills Value, Amount Outstanding and Total Amount, because a new invoice
            ' line has nothing paid yet. Amount Paid is therefore a fixed "0.00".
            InvoiceLineBuilder.Append(InvoiceLine.LineValue.ToString + ",")                     'Value
            InvoiceLineBuilder.Append(InvoiceLine.LineValue.ToString + ",")                     'Amount Outstanding
            InvoiceLineBuilder.Append(",")                                                      '*Till Id
            InvoiceLineBuilder.Append(InvoiceLine.LineValue.ToString + ",")                     'Total Amount
            InvoiceLineBuilder.Append("0.00,")                                                  'Amount Paid
            ' GetLedgerCode is called once per line, so every row needs a database round trip. A
            ' missing ledger code raises an exception, which the Catch below wraps.
            InvoiceLineBuilder.Append(GetLedgerCode(InvoiceLine.LedgerCodeID).LedgerCodeShortDsc + ",") 'Ledger Code

        Catch ex As Exception
            ' Rewraps any failure with the invoice number and line number, and keeps the original
            ' as the inner exception so its stack trace is not lost.
            Throw New Exception(String.Format("An error has occoured while writing invoice {0} line {1} - '{2}'", Invoice.InvoiceNo, InvoiceLine.TransLineNo, ex.Message), ex)
        End Try
        Return InvoiceLineBuilder.ToString
    End Function

#End Region

#Region "West Sussex"

    ''' <summary>
    ''' Returns every line of the invoice as one string. Rows are separated by line breaks, and
    ''' there is no break after the last row. An invoice with no lines returns an empty string.
    ''' </summary>
    Public Function WestSussexWriteInvoiceLine(ByVal dtoInvoice As dtoInvoice) As String 'Customer Analysis (optional)

        Dim InvoiceLineBuilder As New System.Text.StringBuilder
        For Each line In dtoInvoice.dtoInvoiceLineList
            Try
                ' Adds the break before every row except the first, which is why the returned text
                ' has no trailing newline.
                If InvoiceLineBuilder.Length > 0 Then
                    InvoiceLineBuilder.AppendLine("")
                End If
                ' Immediate_Family debtors are named as Title, FirstName and LastName joined with
                ' spaces. Every other classification uses ContactName, which is appended without
                ' comma stripping.
                Select Case dtoInvoice.dtoDebtor.Classification
                    Case dtoDebtor.eClassificationType.Immediate_Family 'ImmediateFamily
                        InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.Title & " " & dtoInvoice.dtoDebtor.FirstName & " " & dtoInvoice.dtoDebtor.LastName + ",")
                    Case Else
                        'means is not ether immediate family nor parent contact
                        InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.ContactName + ",")
                End Select

                ' Commas are stripped from the email and address parts so they cannot shift later
                ' columns. Replace is called on each value directly, so a Nothing value raises an
                ' exception that the Catch wraps.
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.Email.Replace(",", "") + ",")                        'email of each line
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.AddressLine1.Replace(",", "") + ",")                 'AddressLine1
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.AddressLine2.Replace(",", "") + ",")                'AddressLine2
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.Town.Replace(",", "") + ",")                         'Town
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.County.Replace(",", "") + ",")                       'County
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.PostCode.Replace(",", "") + ",")                     'Postcode
                'invoice level
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(dtoInvoice.InvoiceNo.ToString + ",")                                      'InvoiceNO 
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(Format(dtoInvoice.TransDate, "dd/MM/yyyy") + ",")                         'InvoiceDate
                InvoiceLineBuilder.Append(Format(dtoInvoice.DueDate, "dd/MM/yyyy") + ",")                           'InvoiceDueDate
                ' Unlike MiltonKeynesTeacherCoopWriteInvoiceLine, this column holds the line's own
                ' value rather than the invoice's TransValue. The total and the amount on each row
                ' are therefore equal.
                InvoiceLineBuilder.Append(line.LineValue.ToString + ",")                                            'Invoice total inc vat
                InvoiceLineBuilder.Append(",")                                                                      'cr/db - only use for credit note
                InvoiceLineBuilder.Append(TextValueClean(line.Narrative, ",", " ") + ",")                           'Invoice comments
                InvoiceLineBuilder.Append("1,")                                                                     'Qty
                InvoiceLineBuilder.Append(line.LineValue.ToString + ",")                                            'Amount
                InvoiceLineBuilder.Append("0,")                                                                     'Discount
                ' The ledger short description is expected to hold two parts split by a pipe
                ' character. For example, "SCH01|CC22" gives the school code "SCH01" and the
                ' analysis code "CC22".
                Dim LineFin = GetLedgerCode(line.LedgerCodeID).LedgerCodeShortDsc
                Dim comeIndex As Int16 = LineFin.IndexOf("|")                                                       'found index of "|"
                ' If the description has no pipe, IndexOf returns -1 and Substring throws. The
                ' Catch then reports that failure with the invoice number and line number.
                Dim SchoolFin As String = LineFin.Substring(0, comeIndex)                                           'School Code
                InvoiceLineBuilder.Append(SchoolFin + ",")
                InvoiceLineBuilder.Append("No VAT,")                                                                'VAT Code
                InvoiceLineBuilder.Append(",")                                                                      'VAT Rate
                InvoiceLineBuilder.Append(",")                                                                      '"Agresso Account Code" - leave blank 
                InvoiceLineBuilder.Append("CORE ROLES,")                                                            'Cost Centre
                InvoiceLineBuilder.Append(",")                                                                      'Posting Period


                ' For a line that comes from a group, the analysis code is taken from the area of
                ' that group, not from the ledger code. The lookup runs from the group member to
                ' its group, then to the group's area.
                If line.SourceType = eSourceType.Group Then
                    Dim mbGroup As tblGroup
                    Dim mbArea As tblArea
                    Using bGroup As New Group(ConnectionKey)
                        mbGroup = bGroup.GetGroup(bGroup.GetGroupMember(line.SourceId).GroupId)
                    End Using
                    Using bArea As New Area(ConnectionKey)
                        mbArea = bArea.GetArea(mbGroup.Area)
                    End Using
                    ' Maps the area description to a fixed analysis code by exact, case-sensitive
                    ' match. Any other area writes the text "Source Not Found" instead of failing,
                    ' so such rows have to be caught downstream.
                    Select Case mbArea.AreaDsc
                        Case "Chichester" : InvoiceLineBuilder.Append("DM13,") 'there is no .ToString here
                        Case "Worthing" : InvoiceLineBuilder.Append("DM14,")  'there is no .ToString here
                        Case "Horsham" : InvoiceLineBuilder.Append("DM15,")  'there is no .ToString here
                        Case "Crawley" : InvoiceLineBuilder.Append("DM16,")  'there is no .ToString here
                        Case Else : InvoiceLineBuilder.Append("Source Not Found,")
                    End Select

                Else
                    'add cc1 value as ele fin code came from
                    InvoiceLineBuilder.Append(LineFin.Substring(comeIndex + 1) + ",")                               'Analysis Code 1
                End If

            Catch ex As Exception
                ' Same wrapping as in NewhamWriteInvoiceLine: the invoice number, the line number
                ' and the inner message are kept for diagnosis.
                Throw New Exception(String.Format("An error has occoured while writing invoice {0} line {1} - '{2}'", dtoInvoice.InvoiceNo, line.TransLineNo, ex.Message), ex)
            End Try
        Next
        Return InvoiceLineBuilder.ToString
    End Function

#End Region

#Region "Milton Keynes Teachers Co-Operative"

    ''' <summary>
    ''' Produces the same column layout as WestSussexWriteInvoiceLine, but leaves the school code,
    ''' cost centre and analysis columns blank and does no ledger or group lookups.
    ''' </summary>
    Public Function MiltonKeynesTeacherCoopWriteInvoiceLine(ByVal dtoInvoice As dtoInvoice) As String 'Customer Analysis (optional)
        Dim InvoiceLineBuilder As New System.Text.StringBuilder
        ' A one-based counter compared against the line count decides whether a break follows the
        ' row. With three lines, breaks follow rows 1 and 2 only, so the text ends without a
        ' newline, as in WestSussexWriteInvoiceLine.
        Dim iCount As Integer = 1
        For Each line In dtoInvoice.dtoInvoiceLineList
            Try
                Select Case dtoInvoice.dtoDebtor.Classification
                    Case dtoDebtor.eClassificationType.Immediate_Family 'ImmediateFamily
                        InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.Title & " " & dtoInvoice.dtoDebtor.FirstName & " " & dtoInvoice.dtoDebtor.LastName + ",")
                    Case Else
                        'means is not ether immediate family nor parent contact
                        InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.ContactName + ",")
                End Select
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.Email.Replace(",", "") + ",")                        'email of each line
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.AddressLine1.Replace(",", "") + ",")                 'AddressLine1
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.AddressLine2.Replace(",", "") + ",")                'AddressLine2
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.Town.Replace(",", "") + ",")                         'Town
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.County.Replace(",", "") + ",")                       'County
                InvoiceLineBuilder.Append(dtoInvoice.dtoDebtor.PostCode.Replace(",", "") + ",")                     'Postcode
                'invoice level
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(dtoInvoice.InvoiceNo.ToString + ",")                                      'InvoiceNO 
                InvoiceLineBuilder.Append(",")
                InvoiceLineBuilder.Append(Format(dtoInvoice.TransDate, "dd/MM/yyyy") + ",")                         'InvoiceDate
                InvoiceLineBuilder.Append(Format(dtoInvoice.DueDate, "dd/MM/yyyy") + ",")                           'InvoiceDueDate
                ' Here the column holds the whole invoice's TransValue, so it repeats on every row
                ' while Amount below carries each line's own value.
                InvoiceLineBuilder.Append(dtoInvoice.TransValue.ToString + ",")                                     'Invoice total inc vat
                InvoiceLineBuilder.Append(",")                                                                      'cr/db - only use for credit note
                InvoiceLineBuilder.Append(TextValueClean(line.Narrative, ",", " ") + ",")                           'Invoice comments
                InvoiceLineBuilder.Append("1,")                                                                     'Qty
                InvoiceLineBuilder.Append(line.LineValue.ToString + ",")                                            'Amount
                InvoiceLineBuilder.Append("0,")                                                                     'Discount
                InvoiceLineBuilder.Append(",")                                                                      'School Code
                InvoiceLineBuilder.Append("No VAT,")                                                                'VAT Code
                ' The VAT rate is a fixed "0" to match the "No VAT" code, whereas the West Sussex
                ' layout leaves this column empty.
                InvoiceLineBuilder.Append("0,")                                                                     'VAT Rate
                InvoiceLineBuilder.Append(",")                                                                      '"Agresso Account Code" - leave blank 
                InvoiceLineBuilder.Append(",")                                                                      'Cost Centre
                InvoiceLineBuilder.Append(",")                                                                      'Analysis Code 1
                InvoiceLineBuilder.Append(",")                                                                      'Posting Period
                ' Must run after the row's fields are written and before iCount is incremented, or
                ' the last row would also get a break.
                If iCount < dtoInvoice.dtoInvoiceLineList.Count Then
                    InvoiceLineBuilder.AppendLine("")
                End If
                iCount = iCount + 1
            Catch ex As Exception
                ' Failures are wrapped with the invoice number and line number, as in the other
                ' line builders.
                Throw New Exception(String.Format("An error has occoured while writing invoice {0} line {1} - '{2}'", dtoInvoice.InvoiceNo, line.TransLineNo, ex.Message), ex)
            End Try
        Next
        Return InvoiceLineBuilder.ToString
    End Function

#End Region

#Region "Essential"

    ''' <summary>
    ''' Writes one row per invoice line, and each row holds both the header fields and the detail
    ''' fields. When ReqType equals the BySchoolId filter, the fixed customer code "ESD001" replaces
    ''' the debtor's account number.
    ''' </summary>
    Private Sub EdsentialWriteInvoice(ByVal sw As StreamWriter, ByVal dtoInvoice As dtoInvoice, ByVal ReqType As Integer)
        Dim ii As Integer = 0
        For Each dtoInv In dtoInvoice.dtoInvoiceLineList
            Dim roInvoiceBuilder As New System.Text.StringBuilder
            ' The same ReqType test is repeated for the detail customer code further down, so both
            ' customer fields in a row always agree.
            If ReqType = Dashboard.InvoiceRunModel.enumInvoiceFilter.BySchoolId Then
                'Customer Code (external Code from ledger)
                roInvoiceBuilder.Append("ESD001" + ",")

            Else
                'Customer Code (external Code from ledger)
                roInvoiceBuilder.Append(dtoInvoice.dtoDebtor.AccountNo.ToString + ",")
            End If
            'Ledger Prefix
            roInvoiceBuilder.Append("" + ",")
            'Account Set
            roInvoiceBuilder.Append("" + ",")
            'Division 
            roInvoiceBuilder.Append("" + ",")
            'Account Analysis
            roInvoiceBuilder.Append("" + ",")
            'Invoice Date
            roInvoiceBuilder.Append(dtoInvoice.DueDate.ToString("dd/MM/yyyy") + ",")
            'Net Value
            roInvoiceBuilder.Append(dtoInv.GoodsValue.ToString + ",")
            'Tax Value
            roInvoiceBuilder.Append("" + ",")
            'Delivery Ref
            roInvoiceBuilder.Append("" + ",")
            'Order Date
            roInvoiceBuilder.Append("" + ",")
            'Order
            roInvoiceBuilder.Append(dtoInvoice.TransDate.ToString("dd/MM/yyyy") + ",")
            'Due Date
            roInvoiceBuilder.Append("" + ",")
            ' Serves as the prefix of the system reference. The same text is written as a literal
            ' in the Department column.
            Dim ref = "MUS"

            'System Reference
            Dim strInvoiceNo As New System.Text.StringBuilder
            ' The invoice number is zero-padded to six digits after the prefix, so 1234 becomes
            ' "MUS001234". A number of six or more digits makes maxlength zero or negative, the
            ' loop does not run, and the number is written unpadded.
            Dim InvoiceNoLength As Integer = dtoInvoice.InvoiceNo.ToString.Length
            Dim maxlength = 6 - InvoiceNoLength
            strInvoiceNo.Append(ref)
            For i = 1 To maxlength
                strInvoiceNo.Append("0")
            Next
            strInvoiceNo.Append(dtoInvoice.InvoiceNo.ToString)
            ' The padded reference is also reused in the Reference column with " - " and the line
            ' number, for example "MUS001234 - 3", which makes each row's reference unique within
            ' the invoice.
            roInvoiceBuilder.Append(strInvoiceNo.ToString + ",")

            'Reference
            roInvoiceBuilder.Append(strInvoiceNo.ToString + " - " + dtoInv.TransLineNo.ToString + ",")

            'Tax Point
            roInvoiceBuilder.Append("" + ",")

            'Tax Type
            roInvoiceBuilder.Append("4" + ",")

            'Tax Point Date
            roInvoiceBuilder.Append(DateTime.Now.ToString("dd/MM/yyyy") + ",")

            'Tax Exempt Reason
            roInvoiceBuilder.Append("" + ",")

            'Tax Line
            roInvoiceBuilder.Append("" + ",")

            'Order Number
            roInvoiceBuilder.Append(dtoInv.VATValue.ToString + ",")

            'Delivery Customer Line
            roInvoiceBuilder.Append("" + ",")

            'Doc Order Number
            roInvoiceBuilder.Append("" + ",")

            'Ref 4
            roInvoiceBuilder.Append("" + ",")

            'Retention Voucher
            roInvoiceBuilder.Append("" + ",")

            '----------------------------------详细行的记录------------------------------
            If ReqType = Dashboard.InvoiceRunModel.enumInvoiceFilter.BySchoolId Then
                'Customer Code (external Code from ledger)
                roInvoiceBuilder.Append("ESD001" + ",")

            Else
                'Customer Code (external Code from ledger)
                roInvoiceBuilder.Append(dtoInvoice.dtoDebtor.AccountNo.ToString + ",")
            End If
            'Sales Nominal
            roInvoiceBuilder.Append("SAL" + ",")

            'Department
            roInvoiceBuilder.Append("MUS" + ",")

            'Item Text
            roInvoiceBuilder.Append(dtoInv.Narrative.ToString + ",")

            'Account Detail
            roInvoiceBuilder.Append("" + ",")

            'Sales Order Number
            roInvoiceBuilder.Append("" + ",")

            'Sales Order Line Number
            roInvoiceBuilder.Append("" + ",")

            'Sales Project No
            roInvoiceBuilder.Append("" + ",")

            'Sales Project Item Code
            roInvoiceBuilder.Append("" + ",")

            'Unit Of Sale
            roInvoiceBuilder.Append("" + ",")

            'Quantity
            roInvoiceBuilder.Append("" + ",")

            'Tax Code
            Dim VATCode = GetVATCodeByVATValue(dtoInv.TransId, dtoInv.TransLineNo)
            ' GetVATCodeByVATValue is called with the line's transaction id and line number, so
            ' each row gets its own tax code.
            roInvoiceBuilder.Append(VATCode + ",")

            'Net Amount
            Dim NetAmount As Double = 0
            ' A negative goods value is written alone, without VAT. Otherwise VAT is added, so
            ' goods 100 with VAT 20 gives 120. Tax Amount is then written as a fixed 0.
            If dtoInv.GoodsValue < 0 Then
                NetAmount = dtoInv.GoodsValue 'if credit note the amount should be  less than 0
            Else
                NetAmount = dtoInv.GoodsValue + dtoInv.VATValue
            End If

            ' Double.ToString uses the current culture and prints no trailing zeros, so 120.50
            ' comes out as "120.5".
            roInvoiceBuilder.Append(NetAmount.ToString + ",")

            'Tax Amount
            roInvoiceBuilder.Append("0" + ",")

            'Allocation Amount
            roInvoiceBuilder.Append("0" + ",")

            'Project Item Quantity
            roInvoiceBuilder.Append("" + ",")

            'Project Rate
            roInvoiceBuilder.Append("" + ",")

            'Project Item Units Modified
            roInvoiceBuilder.Append("" + ",")

            'Source Text
            roInvoiceBuilder.Append("" + ",")

            'Source Scheme
            roInvoiceBuilder.Append("" + ",")

            'Item Attribute
            roInvoiceBuilder.Append("" + ",")

            'Sales Order No
            roInvoiceBuilder.Append("" + ",")

            'Project Wip Item Id
            roInvoiceBuilder.Append("" + ",")

            'Cis Tax Amount
            roInvoiceBuilder.Append("" + ",")

            'Project Item Id
            roInvoiceBuilder.Append("" + ",")

            'Response
            roInvoiceBuilder.Append("" + ",")

            'Fees Project No
            roInvoiceBuilder.Append("" + ",")

            'Fees Amount
            roInvoiceBuilder.Append("" + ",")


            ' The row ends with a comma after the last field. Each line is written as soon as it
            ' is built, so rows already written stay in the stream if a later line throws.
            sw.WriteLine(roInvoiceBuilder.ToString)
        Next

    End Sub

#End Region

#Region "Melrozo"

    ''' <summary>
    ''' Melrozo rows are per pupil, not per line. Lines are merged by pupil first name, and
    ''' their goods and VAT are summed.
    ''' </summary>
    Private Sub MelrozoWriteInvoice(ByVal sw As StreamWriter, ByVal dtoinvoice As dtoInvoice)
        ' Holds one entry per distinct pupil first name, in the order each name first appears.
        ' Goods and VAT are added into the matching entry.
        Dim PupilList As New List(Of MelrozoExternalSyncInvoiceItem)
        For Each dtoInLine In dtoinvoice.dtoInvoiceLineList
            ' Ends True when no entry matched and a new one must be added, and False when an
            ' existing entry took the values. The inner loop leaves it False only by exiting on a
            ' match.
            Dim ExistFat As Boolean = False
            Dim PupilFirstName As String = ""
            ' Lines without a pupil are grouped under an empty name, so all such lines merge into
            ' one row.
            If dtoInLine.dtoPupil Is Nothing Then
                PupilFirstName = ""
            Else
                PupilFirstName = dtoInLine.dtoPupil.FirstName
            End If
            If PupilList.Count = 0 Then
                ExistFat = True
            Else
                For Each Fat In PupilList
                    ' Matching uses the first name only, so two pupils who share a first name on
                    ' the same invoice are merged into one row. For example, lines Amy 20 (VAT 4),
                    ' Ben 15 and Amy 10 give Amy 30 with VAT 4, and Ben 15.
                    If Fat.PupilFirstName = PupilFirstName Then
                        ExistFat = False

                        Fat.GoodsValue = Fat.GoodsValue + dtoInLine.GoodsValue
                        Fat.VATValue = Fat.VATValue + dtoInLine.VATValue
                        Exit For
                    Else
                        ExistFat = True
                    End If
                Next
            End If
            If ExistFat = True Then
                Dim Fat As New MelrozoExternalSyncInvoiceItem
                Fat.GoodsValue = dtoInLine.GoodsValue
                Fat.VATValue = dtoInLine.VATValue
                Fat.PupilFirstName = PupilFirstName
                PupilList.Add(Fat)
            End If
        Next

        For Each Fat In PupilList
            ' An entry whose goods total to zero, for example a charge cancelled by an equal
            ' credit, writes no row at all.
            If Fat.GoodsValue <> 0 Then
                Dim roInvoiceBuilder As New System.Text.StringBuilder
                ' Three leading empty columns come before the contact details. The debtor fields
                ' are written with commas stripped, while the email at the end of the row is
                ' written without stripping.
                roInvoiceBuilder.Append(",")
                roInvoiceBuilder.Append(",")
                roInvoiceBuilder.Append(",")
                roInvoiceBuilder.Append(Replace(dtoinvoice.dtoDebtor.Title, ",", "") + ",")    'Contact Title 
                roInvoiceBuilder.Append(Replace(dtoinvoice.dtoDebtor.FirstName, ",", "") + ",")         'Contact First name
                roInvoiceBuilder.Append(Replace(dtoinvoice.dtoDebtor.LastName, ",", "") + ",")             'Contact Surname
                roInvoiceBuilder.Append(Replace(dtoinvoice.dtoDebtor.AddressLine1, ",", "") + ",")      'Street 1
                roInvoiceBuilder.Append(Replace(dtoinvoice.dtoDebtor.AddressLine2, ",", "") + ",")              'Street 2
                roInvoiceBuilder.Append(Replace(dtoinvoice.dtoDebtor.Town, ",", "") + ",")                 'Town
                roInvoiceBuilder.Append(Replace(dtoinvoice.dtoDebtor.PostCode, ",", "") + ",")                   'Postcode
                roInvoiceBuilder.Append("INVOICE FOR INFORMATION ONLY Monthly payment to Melrozo Music School for Instrumental Tuition,")                 'Lesson Code
                roInvoiceBuilder.Append(Replace(Fat.PupilFirstName, ",", "") + ",")                 'Pupil Name
                roInvoiceBuilder.Append(Fat.GoodsValue.ToString("F2") + ",")                 'Invoice Line Amount Ex VAT 
                ' The VAT flag is "Yes" only for a positive VAT total, so zero or negative VAT
                ' writes "No".
                If Fat.VATValue > 0 Then
                    roInvoiceBuilder.Append("Yes,")                 'VAT? Y/N
                Else
                    roInvoiceBuilder.Append("No,")
                End If
                ' Using the Amy example, this gives 30.00 ex VAT, "Yes" and an invoice value of
                ' 34.00. Both amounts are written with two decimals.
                Dim InvoiceValue As Decimal = Fat.GoodsValue + Fat.VATValue
                roInvoiceBuilder.Append(InvoiceValue.ToString("F2") + ",")                 'Invoice Value 
                roInvoiceBuilder.Append(dtoinvoice.dtoDebtor.Email)                 'Email Address
                sw.WriteLine(roInvoiceBuilder.ToString)
            End If
        Next

    End Sub

#End Region

#Region "Doncaster"

    ''' <summary>
    ''' Writes a type-1 header row for the invoice, then one type-2 row per line. An invoice with no
    ''' lines still gets its header row.
    ''' </summary>
    Private Sub DoncasterWriteInvoice(ByVal sw As StreamWriter, ByVal dtoinvoice As dtoInvoice)
        Dim LineBuilder As New System.Text.StringBuilder
        LineBuilder.Append("1,")
        LineBuilder.Append(dtoinvoice.dtoDebtor.AccountNo + ",")

        ' The custom format pads the integer part to twelve digits with two decimals, so 45.5
        ' becomes "000000000045.50". This fixed-width amount format is used for both the header
        ' total and each line value.
        LineBuilder.Append(Format(dtoinvoice.TransValue, "000000000000.00") + ",")

        ' The invoice heading goes through TextValueClean before it is written. The header row
        ' then ends with three empty fields.
        LineBuilder.Append(TextValueClean(dtoinvoice.InvoiceHeading) + ",")
        LineBuilder.Append("" + ",")
        LineBuilder.Append("" + ",")
        LineBuilder.Append("")
        sw.WriteLine(LineBuilder.ToString)
        Using bLedger As New LedgerCode(Common.ConnectionKey)
            For Each dtoInv In dtoinvoice.dtoInvoiceLineList
                ' Replaces the header builder, so each line row starts empty.
                LineBuilder = New System.Text.StringBuilder
                LineBuilder.Append("2,")

                LineBuilder.Append(dtoinvoice.dtoDebtor.AccountNo + ",")
                LineBuilder.Append("" + ",")
                LineBuilder.Append("" + ",")
                LineBuilder.Append(TextValueClean(dtoInv.Narrative) + ",")
                LineBuilder.Append(Format(dtoInv.LineValue, "000000000000.00") + ",")
                ' Every line row carries the debtor's SchoolFinancialCode, not a per-line ledger
                ' code. No comma follows it, so this is the last field of the row.
                LineBuilder.Append(dtoinvoice.dtoDebtor.SchoolFinancialCode + "")

                sw.WriteLine(LineBuilder.ToString)
            Next
        End Using


    End Sub

#End Region


End Class
