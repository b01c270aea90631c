' Turns invoice and debtor data objects into text records for external finance systems, in three
' formats: fixed-width Telford records, Oxford comma-separated rows and Oxford XML fragments. The
' Telford header and line builders return strings that share one column layout, and each fills a
' different set of columns. The Oxford writers write straight to a StreamWriter the caller
' supplies, so the caller decides the order of debtor and invoice output and any wrapping around
' the XML fragments. Two lookups run SQL through GetSqlResultString to return an activity type or
' a VAT code description as a string.
Imports Tortenix.DataObject.ExternalSync


Partial Public Class ExternalSync
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IExternalSync)


#Region "Invoices"

#Region "Telford"


    ' Fixed width text record for the invoice header
    Private Function TelfordInvoiceHeader(ByVal dtoInvoice As dtoInvoice, ByVal BatchNo As Integer) As String
        ' Builds the record by appending fixed-width blocks in order, so a field's position
        ' depends on the widths of every block before it. Most blocks are blank padding, and the
        ' debtor account number appears twice. Changing any width moves every later field;
        ' TelfordInvoiceLine uses the same sequence of widths.
        Dim sbHeader As New System.Text.StringBuilder

        ' The column widths here match TelfordInvoiceLine block for block; that method writes its
        ' constant "R9239" into this 25-wide column.
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(160))
        sbHeader.Append(Space(2))
        sbHeader.Append(Space(20))
        sbHeader.Append(" ")
        ' The value is padded with spaces and then cut to exactly 25 characters: "AB123" becomes
        ' "AB123" followed by 20 spaces, and a 30-character account keeps only its first 25.
        sbHeader.Append((dtoInvoice.dtoDebtor.AccountNo + Space(25)).Substring(0, 25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(255))
        sbHeader.Append(Space(255))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(35))
        ' The batch number goes into the same 25-wide column in both the header and the line
        ' records, which places them in one batch.
        sbHeader.Append((BatchNo.ToString + Space(25)).Substring(0, 25))
        sbHeader.Append("TW" + Space(23))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(8))
        sbHeader.Append(Space(1))
        sbHeader.Append(Space(20))
        sbHeader.Append("GBP" + Space(22))
        sbHeader.Append(Space(255))
        sbHeader.Append(Space(255))
        sbHeader.Append(Space(255))
        sbHeader.Append(Space(50))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(8))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(20))
        sbHeader.Append(Space(20))
        sbHeader.Append(Space(50))
        sbHeader.Append(Space(20))
        sbHeader.Append(Space(100))
        sbHeader.Append(Space(25))
        sbHeader.Append("0" + Space(3))
        sbHeader.Append(Space(12))
        sbHeader.Append(Space(120))
        ' The heading passes through TextValueClean before it is padded or cut to the 120-wide
        ' column; the line record leaves this column blank.
        sbHeader.Append((TextValueClean(dtoInvoice.InvoiceHeading) + Space(120)).Substring(0, 120))
        sbHeader.Append(Space(10))
        sbHeader.Append((dtoInvoice.dtoDebtor.AccountNo + Space(25)).Substring(0, 25))
        sbHeader.Append(Space(50))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(255))
        sbHeader.Append(Space(8))
        sbHeader.Append(Space(8))
        ' Zero-pads the invoice number to 15 characters, so 1234 becomes 000000000001234. The same
        ' field in each line record ties the lines to this header.
        sbHeader.Append(Format(dtoInvoice.InvoiceNo, "000000000000000"))
        sbHeader.Append(Space(2))
        sbHeader.Append(Space(2))
        sbHeader.Append(Space(4))
        sbHeader.Append(Space(6))
        sbHeader.Append(Space(40))
        sbHeader.Append(Space(40))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(8))
        sbHeader.Append(Space(8))
        sbHeader.Append(Space(20))
        sbHeader.Append(Space(60))
        sbHeader.Append("N")
        sbHeader.Append(Space(50))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(8))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(100))
        sbHeader.Append(Space(100))
        sbHeader.Append(Space(100))
        sbHeader.Append(Space(100))
        sbHeader.Append("42")
        sbHeader.Append(Space(3))
        sbHeader.Append(Space(255))
        sbHeader.Append(Space(20))
        sbHeader.Append(Space(20))
        sbHeader.Append(Space(15))
        sbHeader.Append("SA" + Space(23))
        sbHeader.Append(Space(25))
        sbHeader.Append(Space(15))
        ' The caller gets a single unterminated string, with no line break added.
        Return sbHeader.ToString
    End Function

    ' Fixed width text record for an invoice line
    Private Function TelfordInvoiceLine(ByVal InvoiceLine As dtoInvoiceLine, ByVal dtoInvoice As dtoInvoice, ByVal BatchNo As Integer)
        ' Uses the same column widths as TelfordInvoiceHeader, but fills the value, narrative,
        ' ledger and line-number columns instead of the account and heading columns. Each call
        ' looks up the ledger code for the line.
        Dim sbLine As New System.Text.StringBuilder

        ' The literal is padded to 25 characters, which is the width of the header's first blank
        ' column.
        sbLine.Append("R9239" + Space(20))
        sbLine.Append(Space(25))
        sbLine.Append(Space(160))
        sbLine.Append(Space(2))
        ' The line value's default ToString is written into three separate 20-wide columns (here,
        ' below and near the end), so it is cut to 20 characters each time.
        sbLine.Append((InvoiceLine.LineValue.ToString + Space(20)).Substring(0, 20))
        sbLine.Append("1")
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(255))
        ' The narrative goes through TextValueClean and is then padded or cut to 255 characters.
        sbLine.Append((TextValueClean(InvoiceLine.Narrative) + Space(255)).Substring(0, 255))
        ' Writes the ledger code description found by GetLedgerCode, not the ID, cut to 25
        ' characters.
        sbLine.Append((GetLedgerCode(InvoiceLine.LedgerCodeID).LedgerCodeDsc + Space(25)).Substring(0, 25))
        sbLine.Append(Space(4))
        sbLine.Append(Space(4))
        sbLine.Append(Space(4))
        sbLine.Append(Space(4))
        sbLine.Append(Space(4))
        sbLine.Append(Space(4))
        sbLine.Append(Space(4))
        sbLine.Append(Space(35))
        sbLine.Append((BatchNo.ToString + Space(25)).Substring(0, 25))
        sbLine.Append("TW" + Space(23))
        sbLine.Append(Space(25))
        sbLine.Append(Space(8))
        sbLine.Append(Space(1))
        sbLine.Append((InvoiceLine.LineValue.ToString + Space(20)).Substring(0, 20))
        sbLine.Append(Space(25))
        sbLine.Append(Space(255))
        sbLine.Append(Space(255))
        sbLine.Append(Space(255))
        sbLine.Append(Space(50))
        sbLine.Append(Space(25))
        sbLine.Append(Space(8))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append("LCAB" + Space(21))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append("0000" + Space(21))
        sbLine.Append(Space(25))
        sbLine.Append("Z99" + Space(22))
        sbLine.Append("LCAB" + Space(21))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(20))
        sbLine.Append(Space(20))
        sbLine.Append(Space(50))
        sbLine.Append(Space(20))
        sbLine.Append(Space(100))
        sbLine.Append(Space(25))
        ' The line number has only 4 characters: 7 becomes "7" plus three spaces, and 12345 is cut
        ' to "1234".
        sbLine.Append((InvoiceLine.TransLineNo.ToString + Space(4)).Substring(0, 4))
        sbLine.Append(Space(12))
        sbLine.Append(Space(120))
        sbLine.Append(Space(120))
        sbLine.Append(Space(10))
        sbLine.Append(Space(25))
        sbLine.Append(Space(50))
        sbLine.Append(Space(25))
        sbLine.Append(Space(255))
        sbLine.Append(Space(8))
        sbLine.Append(Space(8))
        sbLine.Append(Format(dtoInvoice.InvoiceNo, "000000000000000"))
        sbLine.Append(Space(2))
        sbLine.Append(Space(2))
        sbLine.Append(Space(4))
        sbLine.Append(Space(6))
        sbLine.Append(Space(40))
        sbLine.Append(Space(40))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append("0" + Space(7))
        sbLine.Append(Space(8))
        sbLine.Append(Space(20))
        sbLine.Append(Space(60))
        sbLine.Append("N")
        sbLine.Append(Space(50))
        sbLine.Append(Space(25))
        sbLine.Append(Space(25))
        sbLine.Append(Space(8))
        sbLine.Append(Space(25))
        sbLine.Append(Space(100))
        sbLine.Append(Space(100))
        sbLine.Append(Space(100))
        sbLine.Append(Space(100))
        sbLine.Append("42")
        sbLine.Append(Space(3))
        sbLine.Append(Space(255))
        ' The repeated value is followed by the literal "100", padded to 20 characters.
        sbLine.Append((InvoiceLine.LineValue.ToString + Space(20)).Substring(0, 20))
        sbLine.Append("100" + Space(17))
        sbLine.Append(Space(15))
        sbLine.Append("SA" + Space(23))
        sbLine.Append(Space(25))
        sbLine.Append(Space(15))
        Return sbLine.ToString

    End Function


    ''' <summary>
    ''' Accepts either a pupil billing period ID or a pupil tuition detail ID, and returns the
    ''' activity type reached through tuition detail, activity plan, activity and activity group.
    ''' Each half of the UNION tests one kind of ID, and UNION removes a duplicate result when both
    ''' halves find the same type.
    ''' </summary>
    Public Function GetActivityTypeBySourceID(ByVal SourceId As Guid) As String
        Dim sbStatement As New Text.StringBuilder
        ' First branch: SourceId is matched as a PupilBillingPeriod, and only tuition details
        ' whose dates overlap that billing period take part.
        sbStatement.Append("select top 1 ")
        sbStatement.Append(" tblActivityType.ActivityType ")
        sbStatement.Append("from ")
        sbStatement.Append("tblPupil inner join tblPupilTuition ")
        sbStatement.Append("on	tblPupil.PupilId = tblPupilTuition.PupilId ")
        sbStatement.Append("inner join tblPupilBillingPeriod ")
        sbStatement.Append("on	tblPupilTuition.PupilTuitionId = tblPupilBillingPeriod.PupilTuitionId ")
        sbStatement.Append("inner join tblBillingperiod ")
        sbStatement.Append("on	 tblPupilBillingPeriod.BillingPeriod = tblBillingPeriod.BillingPeriod ")
        sbStatement.Append("Inner join tblPupilTuitionDetail ")
        sbStatement.Append("on	tblPupilTuition.PupilTuitionID = tblPupilTuitionDetail.PupilTuitionID ")
        sbStatement.Append("and ")
        ' Overlap test: a billing period from 1 to 31 January matches a detail that starts on 15
        ' January with no end date. A detail that ended the previous December fails, because
        ' FromDate is later than its EndDate.
        sbStatement.Append("(tblBillingPeriod.FromDate <= tblPupilTuitionDetail.EndDate or tblPupilTuitionDetail.EndDate is null) ")
        sbStatement.Append("and ")
        sbStatement.Append("tblBillingPeriod.ToDate >= tblPupilTuitionDetail.StartDate ")
        sbStatement.Append("inner join tblActivityPlan ")
        sbStatement.Append("on	tblPupilTuitionDetail.ActivityPlan = tblActivityPlan.ActivityPlan ")
        sbStatement.Append("inner join tblActivity ")
        sbStatement.Append("on	tblActivityPlan.Activity = tblActivity.Activity ")
        sbStatement.Append("inner join tblActivityGroup ")
        sbStatement.Append("on	tblActivity.ActivityGroup = tblActivityGroup.ActivityGroup ")
        sbStatement.Append("inner join tblActivityType ")
        sbStatement.Append("on	tblActivityGroup.ActivityType = tblActivityType.ActivityType ")
        sbStatement.Append("where ")
        sbStatement.Append(String.Format("tblPupilBillingPeriod.PupilBillingPeriod = '{0}'", SourceId))
        ' Second branch: SourceId is matched directly as a PupilTuitionDetail, with no
        ' billing-period date filter.
        sbStatement.Append("union ")
        sbStatement.Append("select top 1 ")
        sbStatement.Append(" tblActivityType.ActivityType  ")
        sbStatement.Append("from ")
        sbStatement.Append("tblPupil inner join tblPupilTuition ")
        sbStatement.Append("on	tblPupil.PupilId = tblPupilTuition.PupilId ")
        sbStatement.Append("inner join tblPupilTuitionDetail ")
        sbStatement.Append("on	tblPupilTuition.PupilTuitionId = tblPupilTuitionDetail.PupilTuitionId ")
        sbStatement.Append("inner join tblActivityPlan ")
        sbStatement.Append("on	tblPupilTuitionDetail.ActivityPlan = tblActivityPlan.ActivityPlan ")
        sbStatement.Append("inner join tblActivity ")
        sbStatement.Append("on	tblActivityPlan.Activity = tblActivity.Activity ")
        sbStatement.Append("inner join tblActivityGroup ")
        sbStatement.Append("on	tblActivity.ActivityGroup = tblActivityGroup.ActivityGroup ")
        sbStatement.Append("inner join tblActivityType ")
        sbStatement.Append("on	tblActivityGroup.ActivityType = tblActivityType.ActivityType ")
        sbStatement.Append("where ")
        ' The GUID is inserted as a quoted string literal through String.Format.
        sbStatement.Append(String.Format("tblPupilTuitionDetail.PupilTuitionDetail = '{0}'", SourceId))

        ' GetSqlResultString turns the query result into the string returned to the caller.
        Dim sqlresultStr As String = GetSqlResultString(sbStatement.ToString)
        Return sqlresultStr
    End Function

    ''' <summary>
    ''' Despite the method name, the lookup is by invoice line, identified by TransID and
    ''' TransLineNo. It returns the description of that line's VAT code, not a code chosen from a
    ''' value.
    ''' </summary>
    Public Function GetVATCodeByVATValue(ByVal TransID As Guid, ByVal TransLineNo As Integer) As String
        Dim sbStatement As New Text.StringBuilder
        ' The line number is also inserted as a quoted literal, so SQL Server compares it after
        ' converting the type.
        sbStatement.Append(String.Format("select top 1 v.VATCodeDsc from tblDLInvoiceLine d inner join tblVATCode v on v.VATCODE = d.VATCode where d.TransID = '{0}' and d.TransLineNo = '{1}'", TransID, TransLineNo))

        Dim sqlresultStr As String = GetSqlResultString(sbStatement.ToString)
        Return sqlresultStr
    End Function

#End Region

#Region "Oxford"
#Region "Oxford Legacy Flat File"
    ''' <summary>
    ''' Writes one CSV row for each invoice line, and an invoice with no lines writes nothing. The
    ''' debtor, heading and fixed constants are repeated on every row.
    ''' </summary>
    Private Sub OxfordWriteInvoice(ByVal sw As IO.StreamWriter, ByVal dtoInvoice As DataObject.ExternalSync.dtoInvoice)
        ' Each row ends with WriteLine, so the line order in the list becomes the row order in the
        ' file.
        For Each InvoiceLine As dtoInvoiceLine In dtoInvoice.dtoInvoiceLineList
            Dim sbLine As New System.Text.StringBuilder
            sbLine.Append("ZS05,") 'DocType
            sbLine.Append("LA01,")
            sbLine.Append("5,")
            sbLine.Append("D1,")
            sbLine.Append(dtoInvoice.dtoDebtor.AccountNo & ",") 'Ref
            sbLine.Append(",")
            sbLine.Append(CsvField(dtoInvoice.InvoiceHeading) & ",")
            sbLine.Append("400552,")
            sbLine.Append("1,") 'Qty
            ' The row value includes VAT: goods 10.00 plus VAT 2.00 is written as "12.00",
            ' formatted to two decimals.
            Dim dc As Decimal = InvoiceLine.GoodsValue + InvoiceLine.VATValue
            sbLine.Append(dc.ToString("0.00") & ",") 'Value
            sbLine.Append("EP0796,") 'costcode
            ' The narrative is the last field, so no comma follows it. The heading and narrative
            ' go through CsvField, but the account number is written as it is.
            sbLine.Append(CsvField(InvoiceLine.Narrative))
            sw.WriteLine(sbLine.ToString)
        Next
    End Sub

    ''' <summary>
    ''' Writes one 16-column CSV row for a debtor. Most columns are left empty, and the name and
    ''' address fields are quoted by CsvField when needed.
    ''' </summary>
    Private Sub OxfordWriteDebtor(ByVal sw As IO.StreamWriter, ByVal dtoDebtor As DataObject.ExternalSync.dtoDebtor)
        Dim stbDebtor As New System.Text.StringBuilder
        stbDebtor.Append(dtoDebtor.AccountNo & ",") ' External Customer number
        stbDebtor.Append(",") ' Account
        stbDebtor.Append(",") ' Payment
        stbDebtor.Append(",") ' currency
        stbDebtor.Append(",") ' sort
        ' The full name joins title, first name and last name with single spaces. An empty title
        ' still leaves the leading space.
        stbDebtor.Append(CsvField(dtoDebtor.Title & " " & dtoDebtor.FirstName & " " & dtoDebtor.LastName) & ",") ' name
        stbDebtor.Append(",") ' title
        ' The short name is the first initial plus the last name, so "John" and "Smith" give "J
        ' Smith".
        stbDebtor.Append(CsvField(dtoDebtor.FirstName.Substring(0, 1) & " " & dtoDebtor.LastName) & ",")
        stbDebtor.Append(",") ' System
        stbDebtor.Append(CsvField(dtoDebtor.AddressLine1) & ",") ' street
        stbDebtor.Append(CsvField(dtoDebtor.AddressLine2) & ",") ' street2
        stbDebtor.Append(CsvField(dtoDebtor.Town) & ",") 'Street 3
        stbDebtor.Append(CsvField(dtoDebtor.County) & ",") 'street4
        stbDebtor.Append(CsvField(dtoDebtor.PostCode) & ",") 'Postcode
        stbDebtor.Append("GB,") 'Country
        stbDebtor.Append("EN") 'Language
        sw.WriteLine(stbDebtor.ToString) 'Write a debtor line
    End Sub

    ' Quotes a comma-separated field when it holds a comma, quote or line break
    Friend Shared Function CsvField(ByVal value As String) As String
        ' Nothing becomes an empty field rather than a null in the concatenated row.
        If value Is Nothing Then Return ""
        ' Only commas, double quotes, carriage returns and line feeds cause quoting; any other
        ' text is returned unchanged.
        If value.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) > -1 Then
            ' Doubles each embedded quote and wraps the whole value in quotes, so a, "b" becomes
            ' "a, ""b""".
            Return """" & value.Replace("""", """""") & """"
        End If
        Return value
    End Function
#End Region
#Region "Oxford XML Integration"


    ''' <summary>
    ''' Writes one CUSTOMER element line by line, with no XML declaration or root, so the caller
    ''' supplies the surrounding document. Free-text values go through Truncate with a per-element
    ''' limit and then through XmlText.
    ''' </summary>
    Private Sub OxfordWriteXMLDebtor(ByVal sw As IO.StreamWriter, ByVal dtoDebtor As DataObject.ExternalSync.dtoDebtor)
        sw.WriteLine("<CUSTOMER>")
        sw.WriteLine("  <Source_Customer_No>" & XmlText(Truncate(dtoDebtor.AccountNo, 20)) & "</Source_Customer_No>")
        'CU updating an existing customer record
        'CC creating a new customer record
        Dim TransactionType As String = "CU"
        ' A debtor with no LastExportDate is treated as new, and every other debtor as an update.
        If dtoDebtor.LastExportDate Is Nothing Then
            TransactionType = "CC"
        End If
        sw.WriteLine("  <Transact>" & TransactionType & "</Transact>")
        '   Account group information
        Dim CustomerAccountGrp As String = ""
        ' Only classifications 1, 3 and 4 are mapped. Any other value writes an empty account
        ' group element, and the next Select leaves the corporate group empty in the same way.
        Select Case dtoDebtor.Classification
            Case 1
                CustomerAccountGrp = "H003" 'Schools
            Case 3
                CustomerAccountGrp = "H002" 'Individuals
            Case 4
                CustomerAccountGrp = "H004" 'OPL

        End Select
        sw.WriteLine("  <Customer_Account_Grp>" & CustomerAccountGrp & "</Customer_Account_Grp>")
        Dim CorporateGroup As String = ""
        Select Case dtoDebtor.Classification
            Case 1
                CorporateGroup = dtoDebtor.SchoolFinancialCode
            Case 3
                CorporateGroup = "E096"
            Case 4
                CorporateGroup = "S900"

        End Select
        sw.WriteLine("  <Corporate_Group>" & XmlText(Truncate(CorporateGroup, 20)) & "</Corporate_Group>")
        sw.WriteLine("  <Title>" & XmlText(Truncate(dtoDebtor.Title, 15)) & "</Title>")
        ' Individuals get their first and last name in Name1, and every other classification uses
        ' ContactName.
        If dtoDebtor.Classification = 3 Then
            ' Individual
            sw.WriteLine("  <Name1>" & XmlText(Truncate(dtoDebtor.FirstName & " " & dtoDebtor.LastName, 40)) & "</Name1>")
        Else
            sw.WriteLine("  <Name1>" & XmlText(Truncate(dtoDebtor.ContactName, 40)) & "</Name1>")

        End If
        sw.WriteLine("  <House_No_Street>" & XmlText(Truncate(dtoDebtor.AddressLine1, 60)) & "</House_No_Street>") 'address 1
        sw.WriteLine("  <STR_SUPPL1>" & XmlText(Truncate(dtoDebtor.AddressLine2, 40)) & "</STR_SUPPL1>") ' address 2
        sw.WriteLine("  <District></District>")
        sw.WriteLine("  <City>" & XmlText(Truncate(dtoDebtor.Town, 40)) & "</City>")
        'We need a region code so convert 
        Dim RegionCode = ""
        ' The county is mapped to a region code through oxfordRegionDict. A county that is not in
        ' the dictionary writes an empty Region element instead of the county text.
        If oxfordRegionDict.ContainsKey(dtoDebtor.County) Then
            RegionCode = oxfordRegionDict(dtoDebtor.County)
        End If
        sw.WriteLine("  <Region>" & XmlText(RegionCode) & "</Region>")

        sw.WriteLine("  <Postal_Code>" & XmlText(Truncate(dtoDebtor.PostCode, 10)) & "</Postal_Code>")
        sw.WriteLine("  <Country_Key>GB</Country_Key>")
        sw.WriteLine("  <Country>British</Country>")
        'Bank information not sent
        sw.WriteLine("  <PO_Box></PO_Box>")
        sw.WriteLine("  <Date_of_Birth></Date_of_Birth>")
        Dim TelNo = ""
        ' Only Nothing is replaced with "0"; an empty string is written as an empty element.
        If dtoDebtor.LandLine1 Is Nothing Then
            TelNo = "0"
        Else
            TelNo = dtoDebtor.LandLine1
        End If
        sw.WriteLine("  <Tel_Number>" & XmlText(Truncate(TelNo, 16)) & "</Tel_Number>")
        ' Unlike the other text fields, the email is escaped but not passed through Truncate.
        sw.WriteLine("  <SMTP_Address>" & XmlText(dtoDebtor.Email) & "</SMTP_Address>")
        sw.WriteLine("</CUSTOMER>")
    End Sub

    ' Escapes text for use as XML element content
    Private Function XmlText(ByVal value As String) As String
        ' SecurityElement.Escape replaces <, >, &, " and ' with XML entities and returns Nothing
        ' for Nothing, which the callers' & concatenation turns into empty text.
        Return System.Security.SecurityElement.Escape(value)
    End Function

    ''' <summary>
    ''' Writes one InvAdjIncomingMessage: a Header, then one Item for each invoice line, then a Text
    ''' block. All three repeat the invoice number as Invoice_Reference, which links them together.
    ''' </summary>
    Private Sub OxfordWriteXMLInvoice(ByVal sw As IO.StreamWriter, ByVal dtoInvoice As DataObject.ExternalSync.dtoInvoice)
        sw.WriteLine("<InvAdjIncomingMessage>")
        sw.WriteLine("  <Header>")
        ' The invoice number is written as text through Truncate, without XmlText.
        sw.WriteLine("      <Invoice_Reference>" & Truncate(dtoInvoice.InvoiceNo.ToString, 16) & "</Invoice_Reference>")
        Dim DocumentType As String = ""
        ' Document_Type is always written empty.
        sw.WriteLine("      <Document_Type>" & DocumentType & "</Document_Type>")
        ' The header amount comes from TransValue and is not recalculated from the line values
        ' written below.
        sw.WriteLine("      <Amount>" & Format(dtoInvoice.TransValue, "0.00") & "</Amount>")
        sw.WriteLine("      <SAP_CustID></SAP_CustID>")
        sw.WriteLine("      <Source_CustID>" & XmlText(Truncate(dtoInvoice.dtoDebtor.AccountNo.ToString, 20)) & "</Source_CustID>")
        sw.WriteLine("      <Header_Text>" & XmlText(Truncate(dtoInvoice.InvoiceHeading, 25)) & "</Header_Text>")
        sw.WriteLine("  </Header>")
        For Each InvoiceLine As dtoInvoiceLine In dtoInvoice.dtoInvoiceLineList
            sw.WriteLine("  <Item>")
            sw.WriteLine("      <Invoice_Reference>" & Truncate(dtoInvoice.InvoiceNo.ToString, 16) & "</Invoice_Reference>")
            Dim PostingKey As String = ""
            ' A zero line value counts as positive and gets "S"; only negative values get "H". The
            ' amount below keeps its sign, so -12.5 is written as "-12.50".
            If InvoiceLine.LineValue >= 0 Then
                PostingKey = "S"
            Else
                PostingKey = "H"
            End If

            sw.WriteLine("      <Posting_Key>" & PostingKey & "</Posting_Key>")
            Dim Glaccount As String = "7010"
            ' Both narrative checks use a case-sensitive substring search and are independent of
            ' each other, so one line can change both its GL account and its cost centre.
            If InvoiceLine.Narrative.IndexOf("CMS transport") > -1 Then
                Glaccount = "7082"
            End If
            sw.WriteLine("      <GL_Account>" & Glaccount & "</GL_Account>")
            sw.WriteLine("      <Amount>" & Format(InvoiceLine.LineValue, "0.00") & "</Amount>")
            Dim Costcenter As String = "EP0796"
            ' Lines without this phrase keep the default cost centre, which is the same value the
            ' CSV rows use.
            If InvoiceLine.Narrative.IndexOf("Oxfordshire Youth Music Theatre") > -1 Then
                Costcenter = "EP0799"
            End If
            sw.WriteLine("      <Cost_Center>" & Costcenter & "</Cost_Center>")
            sw.WriteLine("      <Profit_Center></Profit_Center>")
            sw.WriteLine("      <Text>" & XmlText(Truncate(InvoiceLine.Narrative, 50)) & "</Text>")
            sw.WriteLine("      <Purchasing_Document></Purchasing_Document>")
            sw.WriteLine("      <Purchasing_Doc_Item></Purchasing_Doc_Item>")
            sw.WriteLine("      <Tax_Code>A0</Tax_Code>")
            sw.WriteLine("  </Item>")
        Next
        ' The footnotes are placed in a single trailing Text block, cut to 40 characters and
        ' escaped.
        sw.WriteLine("  <Text>")
        sw.WriteLine("      <Invoice_Reference>" & Truncate(dtoInvoice.InvoiceNo.ToString, 16) & "</Invoice_Reference>")
        sw.WriteLine("      <Additional_Text>" & XmlText(Truncate(dtoInvoice.FootNotes, 40)) & "</Additional_Text>")
        sw.WriteLine("  </Text>")
        sw.WriteLine("</InvAdjIncomingMessage>")
    End Sub

#End Region
#End Region
#End Region

End Class
