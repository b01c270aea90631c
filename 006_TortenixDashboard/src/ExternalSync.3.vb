Imports Tortenix.CoreV4
Imports Tortenix.DataObject.ExternalSync
Imports Tortenix.IDataAccess

Partial Public Class ExternalSync
    Inherits DashboardWCFClientBase(Of IExternalSync)

#Region "Invoice"

#Region "Jallevo"
    ''' <summary>
    ''' Writes a detail line for an invoice, Jallevo AMS
    ''' </summary>
    ''' <param name="SeqInvoiceNo">The invoice sequencial trans id</param>
    ''' <param name="InvoiceTransNo">Pd_Invoice.ExternalSageRef</param>
    ''' <param name="InvoiceLineNo">Pd_Invoice.Pd_InvoiceLine.SequenceNo</param>
    ''' <param name="SequenceNo">Pd_Invoice.ExternalSageRef</param>
    ''' <param name="transDate">Date of the invoice</param>
    ''' <param name="invoiceLine">Dto of the invoice line</param>
    ''' <returns>contents of the line</returns>
    Private Function GalroTroCreateInvoiceLine(ByVal SeqInvoiceNo As Integer, ByVal InvoiceTransNo As Integer, ByVal InvoiceLineNo As Integer, ByVal SequenceNo As Integer, ByVal transDate As Date, ByVal invoiceLine As dtoInvoiceLine, ByVal DebtorAccountNo As String, ByVal Narr1 As String, ByVal FInancialYearString As String) As String
        ' Builds one fixed-width record with no separators. Each Append adds exactly its field's
        ' width, so a field's position is the sum of the widths before it. Changing any width
        ' shifts every later field.
        Dim sb As New Text.StringBuilder
        With invoiceLine
            sb.Append("1") ' NFR5SOURCE
            sb.Append(Space(8)) ' ANALREF1
            sb.Append(Space(20)) ' ANALREF2
            sb.Append(Space(160)) ' DESC1
            sb.Append(Space(2)) ' TAXCODE
            ' Only the first line (SequenceNo 0) carries the value. Later lines fill the same 17
            ' columns with spaces, so the record length stays the same.
            If SequenceNo = 0 Then
                ' The amount goes out in pence. CInt rounds halves to even and throws
                ' OverflowException above Integer.MaxValue pence. For goods 12.50 and VAT 2.50
                ' this writes 1500 padded to 00000000000001500. For a negative total the minus
                ' sign comes first, giving -0000000000001500.
                sb.Append(CInt((.GoodsValue + .VATValue) * 100).ToString("00000000000000000;-0000000000000000")) ' DETAILVALUE
            Else
                sb.Append(Space(17)) ' DETAILVALUE
            End If
            sb.Append("1") ' EXCHRATE
            ' Pads or cuts the account to exactly 8 characters. An empty or Nothing account gives
            ' 8 spaces, because concatenating Nothing yields an empty string.
            sb.Append(Mid(DebtorAccountNo & "        ", 1, 8)) ' OURREF1
            sb.Append(Space(30)) ' OURREF2
            sb.Append(Space(35)) ' BFNO
            ' Trailing spaces inside these literals are part of the field width, which is 15 here.
            ' The same holds for MUSIC, D525, GEL and Z_MSM below. Trimming them shifts every
            ' later column.
            sb.Append("R9248AC01      ") ' NOMCODE
            sb.Append(Space(2)) ' DEPTCODE1
            sb.Append(Space(2)) ' DEPTCODE2
            sb.Append(Space(2)) ' DEPTCODE3
            sb.Append(Space(2)) ' DEPTCODE4
            sb.Append(Space(2)) ' DEPTCODE5
            sb.Append(Space(2)) ' DEPTCODE6
            sb.Append(Space(2)) ' DEPTCODE7
            sb.Append(Space(35)) ' LCURCODE
            sb.Append("MUSIC       ") ' OCURCODE
            sb.Append("WA") ' AUDITREF1
            sb.Append(Space(2)) ' AUDITREF2
            sb.Append(Space(17)) ' DUEAMOUNT
            sb.Append(Space(1)) ' SETTLEDISC
            sb.Append(Space(17)) ' WORKOUTPNY
            sb.Append("GBP") ' PNYCURCODE
            sb.Append(Space(60)) ' USERDEFN1
            sb.Append(Space(60)) ' USERDEFN2
            sb.Append(Space(255)) ' USERDEFN3
            sb.Append(Space(50)) ' UDEFSTR1
            sb.Append(Space(3)) ' UPRIORITY
            sb.Append(Space(17)) ' UDEFVAL1
            sb.Append(Space(8)) ' UDEFSTR2
            sb.Append(Space(8)) ' UDEFDATE1
            sb.Append("D525    ") ' BUDACCOUNT
            sb.Append(Space(8)) ' BUDDATE
            sb.Append(Space(8)) ' BUDEXPIRE
            ' This unlabelled 8-character filler still holds a position in the layout.
            sb.Append(Space(8))
            sb.Append(Space(12)) ' BUDMATCH
            sb.Append(Space(4)) ' FRPERIOD
            sb.Append(Space(4)) ' FRREF
            sb.Append("D525        ") ' CRBUDACC
            sb.Append(Space(12)) ' ORIGDUEAMT1
            sb.Append(Space(12)) ' ORIGDUEAMT2
            sb.Append(Space(12)) ' ORIGDUEAMT3
            sb.Append(Space(12)) ' ORIGDUEAMT4
            sb.Append(Space(12)) ' ORIGDUEAMT5
            sb.Append(Space(12)) ' ORIGDUEAMT6
            sb.Append(Space(17)) ' RFNLCURCODE
            sb.Append(Space(17)) ' USERACTMEM1
            sb.Append(Space(17)) ' USERACTMEM2
            ' This field has no fixed width. It is 10 characters plus the length of
            ' FInancialYearString, and it grows again when InvoiceTransNo needs more than six
            ' digits. Every column after it moves by the same amount. For InvoiceTransNo 42 it
            ' starts MS|000042| and the year string follows.
            sb.Append("MS|" & Format(InvoiceTransNo, "000000") & "|" & FInancialYearString) ' ACCNARR1
            sb.Append(Space(6)) ' ACCNARR3
            ' Zero-padded to four digits. Line numbers of 10000 or more print in full and widen
            ' the record.
            sb.Append(Format(InvoiceLineNo, "0000")) ' ACCNARR4
            sb.Append(Space(4)) ' ACCNARR5
            sb.Append(Space(120)) ' ACCNARR2
            sb.Append(Space(120)) ' AMLDESC1
            sb.Append(Space(10)) ' AMLCODE1
            sb.Append(Space(8)) ' AMLDATE
            sb.Append(Space(50)) ' AMLTEXT
            sb.Append(Space(3)) ' AMLPRIORITY
            sb.Append(Space(120)) ' AMLDESC2
            sb.Append(Space(17)) ' USERACTMEM3
            sb.Append(Space(17)) ' USERACTMEM4
            ' Right-aligned in 9 characters. Longer numbers are not truncated and push later
            ' fields along.
            sb.Append(SeqInvoiceNo.ToString.PadLeft(9, " ")) ' INVOICENUM
            sb.Append(Space(4)) ' TAXINCNOM
            sb.Append(Space(2)) ' NOMTYPE
            sb.Append(Space(2)) ' DOTYPE
            sb.Append(Space(8)) ' UDEFSTR3
            sb.Append(Space(30)) ' UDEFSTR4
            sb.Append(Space(40)) ' UDEFSTR5
            sb.Append(Space(12)) ' EANCODE
            sb.Append("GEL     ") ' SOURCE1
            sb.Append("Z_MSM   ") ' TRANSTYPE
            ' Zero-padded to eight digits, so 3 becomes 00000003.
            sb.Append(Format(SequenceNo, "00000000")) ' ITEMNO
            sb.Append(Space(8)) ' DOCUMENTNO
            sb.Append(Space(20)) ' STOCKCODE
            ' The narrative is padded or cut to exactly 60 characters.
            sb.Append(Mid(Narr1 & Space(60), 1, 60)) ' STKDESC
            sb.Append("N") ' SRVCDISDFLT
            sb.Append(Space(50)) ' UDEFSTR6
            sb.Append(Space(2)) ' PRODCOMBNO
            sb.Append(Space(2)) ' SOPSTATUS
            sb.Append(Space(8)) ' SOPORDERNO
            sb.Append(Space(2)) ' PLINENO
            sb.Append(Space(12)) ' ORIGTRANQTY
            sb.Append(Space(12)) ' CURRTRANQTY
            sb.Append(Space(12)) ' BALOUTSTANDING
            sb.Append(Space(12)) ' FULLTRANQTY
            sb.Append("42") ' SSRVCTYPE
            sb.Append(Space(3)) ' SSRVCRATENO
            sb.Append(Space(50)) ' KEYSERIALNO
            sb.Append(Space(17)) ' SRVCCHARGE
            sb.Append(Space(9)) ' DESPACCOUNT
            sb.Append("SO") ' DESPMETHOD
            sb.Append(Space(4)) ' DESPZONE
            sb.Append(Space(15)) ' DESPWEIGHT

        End With
        Return sb.ToString
    End Function
#End Region

#Region "Cymedor Borough"
    ''' <summary>
    ''' Writes a detail line for an invoice - sageline50
    ''' </summary>
    ''' <param name="SeqInvoiceNo">The invoice reference</param>
    ''' <param name="InvoiceLineNo">Pd_Invoice.Pd_InvoiceLine.SequenceNo</param>
    ''' <param name="SequenceNo">Pd_Invoice.ExternalSageRef</param>
    ''' <param name="transDate">Date of the invoice</param>
    ''' <param name="invoiceLine">Dto of the invoice</param>
    ''' <returns>contents of the line</returns>
    Private Function CymedorBoroughCreateInvoiceLine(ByVal SeqInvoiceNo As Integer, ByVal InvoiceLineNo As Integer, ByVal SequenceNo As Integer, ByVal transDate As Date, ByVal invoiceLine As dtoInvoiceLine, ByVal DebtorAccountNo As String, ByVal Narr1 As String, ByVal FInancialYearString As String) As String
        Dim sb As New Text.StringBuilder
        With invoiceLine
            ' Only the first line of an invoice (SequenceNo 0) carries the source code, value,
            ' nominal code, date code and charge. Continuation lines blank those fields at the
            ' same widths. Both branches must produce the same total length, so a width changed in
            ' one branch has to be changed in the other.
            If SequenceNo = 0 Then
                sb.Append("8112" + Space(21)) ' NFR5SOURCE varchar(25)
                sb.Append(Space(25)) 'ANALREF1 varchar(25)
                sb.Append(Space(160)) ' DESC1 varchar(160)
                sb.Append(Space(2)) ' TAXCODE varchar(2)
                sb.Append(CInt((.GoodsValue + .VATValue) * 100).ToString("00000000000000000000;-0000000000000000000")) ' DETAILVALUE numeric(20,0)
                sb.Append("1") 'EXCHRATE numeric(20,0)
                sb.Append(Space(25)) 'OURREF1 varchar(25)
                sb.Append(Space(25)) 'OURREF2 varchar(25)
                sb.Append(Space(255)) 'LCURCODE varchar(255)
                sb.Append(Space(255)) 'OCURCODE varchar(255)
                sb.Append("R9248AC01" + Space(16)) 'NOMCODE varchar(25)
                sb.Append(Space(4)) 'DEPTCODE1 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE2 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE3 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE4 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE5 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE6 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE7 varchar(4)
                sb.Append(Space(35)) 'BFNO varchar(35)
                sb.Append("MUSIC" + Space(20)) 'AUDITREF1 varchar(25)
                sb.Append("B1" + Space(23)) 'AUDITREF2 varchar(25)
                sb.Append(Space(25)) 'DUEAMOUNT varchar(25)
                sb.Append(Space(8)) 'SETTLEDISC varchar(8)
                sb.Append(Space(1)) 'WORKOUTPNY numeric(20, 0)
                ' The pence value is written a second time, again 20 wide. Continuation lines
                ' leave this slot blank.
                sb.Append(CInt((.GoodsValue + .VATValue) * 100).ToString("00000000000000000000;-0000000000000000000")) 'BFNO varchar(35)
                sb.Append(Space(25)) 'UDEFSTR1 varchar(25)
                sb.Append(Space(255)) 'UDEFSTR2 varchar(255)
                sb.Append(Space(255)) 'UDEFSTR3 varchar(255)
                sb.Append(Space(255)) 'UDEFSTR4 varchar(255)
                sb.Append(Space(50)) 'UDEFVAL1 numeric(20, 0)
                sb.Append(Space(25)) 'UDEFNUM2 numeric(3, 0)
                sb.Append(Space(8)) 'UDEFDATE1 datetime
                sb.Append(Space(25)) 'BUDACCOUNT varchar(25)
                sb.Append(Space(25)) 'BUDDATE datetime
                sb.Append("44086" + Space(20)) 'BUDEXPIRE datetime
                sb.Append(Space(25)) 'BUDMATCH
                sb.Append(Space(25)) 'FRPERIOD numeric(3, 0)
                sb.Append(Space(25)) 'FRREF numeric(20, 0)
                sb.Append(Space(25)) 'CRBUDACC varchar(25)
                sb.Append(Space(25)) 'ORIGDUEAMT1 varchar(25)
                sb.Append(Space(25)) 'ORIGDUEAMT2 numeric(20, 0)
                sb.Append(Space(25)) 'ORIGDUEAMT3 numeric(20, 0)
                sb.Append(Space(25)) 'ORIGDUEAMT4
                sb.Append(Space(25)) 'ORIGDUEAMT5
                sb.Append(Space(25)) 'ORIGDUEAMT6
                sb.Append(Space(25)) 'RFNLCURCODE
                sb.Append(Space(25)) 'USERACTMEM1
                sb.Append(Space(25)) 'USERACTMEM2
                ' These unlabelled fillers (20, 20, 50, 20 and 100) still hold their places in the
                ' layout. Positions follow from the widths appended, not from the trailing labels.
                sb.Append(Space(20))
                sb.Append(Space(20))
                sb.Append(Space(50))
                sb.Append(Space(20))
                sb.Append(Space(100))
                sb.Append(Space(25)) 'ACCNARR1 varchar(25)
                sb.Append(Format(InvoiceLineNo, "0000")) 'ACCNARR3 numeric(3, 0)
                sb.Append(Space(12)) 'ACCNARR4 numeric(3, 0)
                sb.Append(Space(120)) 'ACCNARR5
                sb.Append(Space(120)) 'ACCNARR2 varchar(120)
                sb.Append(Space(10)) 'AMLDESC1 varchar(160)
                sb.Append(Space(25)) 'AMLCODE1 char(2)
                sb.Append(Space(50)) 'AMLDATE datetime
                sb.Append(Space(25)) 'AMLTEXT varchar(60)
                sb.Append(Space(255)) 'AMLPRIORITY numeric(3, 0)
                sb.Append(Space(8)) 'AMLDESC2 varchar(160)
                sb.Append(Space(8)) 'USERACTMEM3 numeric(20, 0)
                ' TransId is zero-padded to 15 digits, the same in both branches.
                sb.Append(Format(.TransId, "000000000000000")) 'USERACTMEM4 numeric(20, 0)
                sb.Append(Space(2)) 'INVOICENUM varchar(25)
                sb.Append(Space(2)) 'TAXINCNOM numeric(3, 0)
                sb.Append(Space(4)) 'NOMTYPE varchar(2)
                sb.Append(Space(6)) 'DOTYPE varchar(2)
                sb.Append(Space(40)) 'UDEFSTR3 numeric(3,0)
                sb.Append(Space(40)) 'UDEFSTR4 numeric(20,0)
                sb.Append(Space(25)) 'UDEFSTR5 varchar(25)
                sb.Append(Space(25)) 'EANCODE varchar(25)
                sb.Append(Space(25))
                sb.Append(Format(SequenceNo, "00000000")) 'SOURCE1 varchar(25)
                sb.Append(Space(8)) 'TRANSTYPE varchar(25)
                sb.Append(Space(20)) 'ITEMNO numeric(3, 0)
                ' On the first line this 60-character slot is spaces. Continuation lines put Narr1
                ' here instead.
                sb.Append(Space(60)) 'DOCUMENTNO numeric(3, 0)
                sb.Append("N") 'STOCKCODE varchar(25)
                sb.Append(Space(50)) 'STKDESC numeric(20, 0)
                sb.Append("ON" + Space(23)) 'SRVCDISDFLT numeric(3, 0)
                sb.Append(Space(25)) 'UDEFSTR6 numeric(3, 0)
                sb.Append(Space(8)) 'PRODCOMBNO varchar(120)
                sb.Append(Space(25)) 'SOPSTATUS varchar(120)
                sb.Append(Space(100)) 'SOPORDERNO numeric(3, 0)
                sb.Append(Space(100)) 'PLINENO
                sb.Append(Space(100)) 'ORIGTRANQTY
                sb.Append(Space(100)) 'CURRTRANQTY
                sb.Append("42") 'BALOUTSTANDING numeric(3, 0) 'FULLTRANQTY varchar(25)
                sb.Append(Space(3)) 'SSRVCTYPE numeric(3, 0)
                sb.Append(Space(255)) 'SSRVCRATENO numeric(3, 0)
                sb.Append(Space(20)) 'KEYSERIALNO numeric(20, 0)
                sb.Append("100" + Space(17)) 'SRVCCHARGE numeric(20, 0)
                sb.Append(Space(15)) 'DESPACCOUNT varchar(25)
                sb.Append("SB" + Space(23)) 'DESPMETHOD numeric(3, 0)
                sb.Append(Space(25)) 'DESPZONE numeric(3, 0)
                sb.Append(Space(15))
            Else
                sb.Append(Space(25)) 'NFR5SOURCE varchar(25)
                sb.Append(Space(25)) 'ANALREF1 varchar(25)
                sb.Append(Space(160)) ' DESC1 varchar(160)
                sb.Append(Space(2)) ' TAXCODE varchar(2)
                sb.Append(Space(20)) ' DETAILVALUE numeric(20,0)
                sb.Append("0") 'EXCHRATE numeric(20,0)
                sb.Append(Space(25)) 'OURREF1 varchar(25)
                sb.Append(Space(25)) 'OURREF2 varchar(25)
                sb.Append(Space(255)) 'LCURCODE varchar(255)
                sb.Append(Space(255)) 'OCURCODE varchar(255)
                sb.Append(Space(25)) 'NOMCODE varchar(25)
                sb.Append(Space(4)) 'DEPTCODE1 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE2 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE3 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE4 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE5 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE6 varchar(4)
                sb.Append(Space(4)) 'DEPTCODE7 varchar(4)
                sb.Append(Space(35)) 'BFNO varchar(35)
                sb.Append("MUSIC" + Space(20)) 'AUDITREF1 varchar(25)
                sb.Append("B1" + Space(23)) 'AUDITREF2 varchar(25)
                sb.Append(Space(25)) 'DUEAMOUNT varchar(25)
                sb.Append(Space(8)) 'SETTLEDISC varchar(8)
                sb.Append(Space(1)) 'WORKOUTPNY numeric(20, 0)
                sb.Append(Space(20)) 'BFNO varchar(35)
                sb.Append(Space(25)) 'UDEFSTR1 varchar(25)
                sb.Append(Space(255)) 'UDEFSTR2 varchar(255)
                sb.Append(Space(255)) 'UDEFSTR3 varchar(255)
                sb.Append(Space(255)) 'UDEFSTR4 varchar(255)
                sb.Append(Space(50)) 'UDEFVAL1 numeric(20, 0)
                sb.Append(Space(25)) 'UDEFNUM2 numeric(3, 0)
                sb.Append(Space(8)) 'UDEFDATE1 datetime
                sb.Append(Space(25)) 'BUDACCOUNT varchar(25)
                sb.Append(Space(25)) 'BUDDATE datetime
                sb.Append(Space(25)) 'BUDEXPIRE datetime
                sb.Append(Space(25)) 'BUDMATCH
                sb.Append(Space(25)) 'FRPERIOD numeric(3, 0)
                sb.Append(Space(25)) 'FRREF numeric(20, 0)
                sb.Append(Space(25)) 'CRBUDACC varchar(25)
                sb.Append(Space(25)) 'ORIGDUEAMT1 varchar(25)
                sb.Append(Space(25)) 'ORIGDUEAMT2 numeric(20, 0)
                sb.Append(Space(25)) 'ORIGDUEAMT3 numeric(20, 0)
                sb.Append(Space(25)) 'ORIGDUEAMT4
                sb.Append(Space(25)) 'ORIGDUEAMT5
                sb.Append(Space(25)) 'ORIGDUEAMT6
                sb.Append(Space(25)) 'RFNLCURCODE
                sb.Append(Space(25)) 'USERACTMEM1
                sb.Append(Space(25)) 'USERACTMEM2
                sb.Append(Space(20))
                sb.Append(Space(20))
                sb.Append(Space(50))
                sb.Append(Space(20))
                sb.Append(Space(100))
                sb.Append(Space(25)) 'ACCNARR1 varchar(25)
                sb.Append(Format(InvoiceLineNo, "0000")) 'ACCNARR3 numeric(3, 0)
                sb.Append(Space(12)) 'ACCNARR4 numeric(3, 0)
                sb.Append(Space(120)) 'ACCNARR5
                sb.Append(Space(120)) 'ACCNARR2 varchar(120)
                sb.Append(Space(10)) 'AMLDESC1 varchar(160)
                sb.Append(Space(25)) 'AMLCODE1 char(2)
                sb.Append(Space(50)) 'AMLDATE datetime
                sb.Append(Space(25)) 'AMLTEXT varchar(60)
                sb.Append(Space(255)) 'AMLPRIORITY numeric(3, 0)
                sb.Append(Space(8)) 'AMLDESC2 varchar(160)
                sb.Append(Space(8)) 'USERACTMEM3 numeric(20, 0)
                sb.Append(Format(.TransId, "000000000000000")) 'USERACTMEM4 numeric(20, 0)
                sb.Append(Space(2)) 'INVOICENUM varchar(25)
                sb.Append(Space(2)) 'TAXINCNOM numeric(3, 0)
                sb.Append(Space(4)) 'NOMTYPE varchar(2)
                sb.Append(Space(6)) 'DOTYPE varchar(2)
                sb.Append(Space(40)) 'UDEFSTR3 numeric(3,0)
                sb.Append(Space(40)) 'UDEFSTR4 numeric(20,0)
                sb.Append(Space(25)) 'UDEFSTR5 varchar(25)
                sb.Append(Space(25)) 'EANCODE varchar(25)
                sb.Append(Space(25))
                sb.Append(Format(SequenceNo, "00000000")) 'SOURCE1 varchar(25)
                sb.Append(Space(8)) 'TRANSTYPE varchar(25)
                sb.Append(Space(20)) 'ITEMNO numeric(3, 0)
                sb.Append(Mid(Narr1 & Space(60), 1, 60)) 'DOCUMENTNO numeric(3, 0)
                sb.Append(Space(1)) 'STOCKCODE varchar(25)
                sb.Append(Space(50)) 'STKDESC numeric(20, 0)
                sb.Append(Space(25)) 'SRVCDISDFLT numeric(3, 0)
                sb.Append(Space(25)) 'UDEFSTR6 numeric(3, 0)
                sb.Append(Space(8)) 'PRODCOMBNO varchar(120)
                sb.Append(Space(25)) 'SOPSTATUS varchar(120)
                sb.Append(Space(100)) 'SOPORDERNO numeric(3, 0)
                sb.Append(Space(100)) 'PLINENO
                sb.Append(Space(100)) 'ORIGTRANQTY
                sb.Append(Space(100)) 'CURRTRANQTY
                sb.Append("42") 'BALOUTSTANDING numeric(3, 0) 'FULLTRANQTY varchar(25)
                sb.Append(Space(3)) 'SSRVCTYPE numeric(3, 0)
                sb.Append(Space(255)) 'SSRVCRATENO numeric(3, 0)
                sb.Append(Space(20)) 'KEYSERIALNO numeric(20, 0)
                sb.Append(Space(20)) 'SRVCCHARGE numeric(20, 0)
                sb.Append(Space(15)) 'DESPACCOUNT varchar(25)
                sb.Append("SB" + Space(23)) 'DESPMETHOD numeric(3, 0)
                sb.Append(Space(25)) 'DESPZONE numeric(3, 0)
                sb.Append(Space(15))
            End If
        End With
        Return sb.ToString
    End Function
#End Region

#Region "Ixvevex"
    ''' <summary>
    ''' Function Create a Hddrowheader for invoice sync - Ixvevex
    ''' </summary>
    ''' <param name="dtoInvoice"></param>
    ''' <param name="dtoInvoiceLine"></param>
    ''' <returns></returns>
    Private Function IxvevexWriteInvoiceLine(ByVal dtoInvoice As dtoInvoice, ByVal dtoInvoiceLine As dtoInvoiceLine) As String
        ' Builds one comma-separated row of 21 columns. Fields are not quoted, so commas are
        ' removed from text fields rather than escaped. A comma left in any field would move every
        ' later column.
        Try
            Dim sb As New Text.StringBuilder
            ' Commas are removed here because the narrative becomes its own column in the row.
            Dim descr As String = dtoInvoiceLine.Narrative.Replace(",", "")
            Dim invoiceNoFine As String = "000000" & dtoInvoice.dtoDebtor.AccountNo
            Dim LearnerName As String = ""
            Dim learnerDOB As Nullable(Of Date)
            ' When the line has no pupil, the name column and the date-of-birth column are left
            ' empty.
            If Not dtoInvoiceLine.dtoPupil Is Nothing Then
                LearnerName = dtoInvoiceLine.dtoPupil.FullName
                learnerDOB = dtoInvoiceLine.dtoPupil.DOB
            End If
            'Find the billing period id
            sb.Append(GetBillingPeriod(dtoInvoice.BillingPeriod).BillingPeriodDsc().Replace(",", "") & ",")
            ' Six zeros are prefixed and only the last six characters are kept, giving a fixed
            ' six-character reference. Account 1234 becomes MS001234, and an empty account becomes
            ' MS000000. An account longer than six characters keeps only its last six, so
            ' different accounts can share a reference.
            sb.Append("MS" & invoiceNoFine.Substring(invoiceNoFine.Length - 6, 6) & ",")
            sb.Append(LearnerName.Replace(",", "") & ",") 'Fullname
            If Not learnerDOB Is Nothing Then
                ' A "/" in a custom format string is replaced by the current culture's date
                ' separator. The output therefore reads dd/MM/yyyy only under cultures whose
                ' separator is "/".
                sb.Append(learnerDOB.Value.ToString("dd/MM/yyyy") & ",")
            Else
                sb.Append(",")
            End If
            ' This empty column keeps later columns in their positions; the same applies to the
            ' one before the postcode.
            sb.Append(",")
            sb.Append(descr.Replace(",", "") & ",")

            sb.Append(dtoInvoiceLine.LineValue.ToString & ",")
            sb.Append(dtoInvoice.TransValue.ToString & ",")
            ' Each debtor text field must be non-null, because calling Replace on Nothing throws
            ' NullReferenceException.
            sb.Append(dtoInvoice.dtoDebtor.Title.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.FirstName.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.LastName.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.AddressLine1.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.AddressLine2.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.Town.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.County.Replace(",", "") & ",")
            sb.Append(",")
            sb.Append(dtoInvoice.dtoDebtor.PostCode.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.Email.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.LandLine1.Replace(",", "") & ",")
            sb.Append(dtoInvoice.dtoDebtor.Mobile1.Replace(",", "") & ",")
            ' This is the last column, so it has no trailing comma.
            sb.Append(dtoInvoice.InvoiceNo.ToString)
            Return sb.ToString
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Ralroza"
    ''' <summary>
    ''' Function invoice sync Ralroza  writes the Invoice header
    ''' </summary>
    ''' <param name="dtoInvoice"></param>
    ''' <returns></returns>
    Private Function RalrozaInvoiceHeader(ByVal dtoInvoice As dtoInvoice) As String
        ' Header record for one invoice, fixed width with no separators. Only the debtor account
        ' and the invoice number vary; every other field is a constant or blank.
        Dim sb As New Text.StringBuilder
        sb.Append(Space(25)) 'NFR5SOURCE
        sb.Append("sysen" + Space(20)) 'NFRSYSCODE
        sb.Append(Space(160)) 'OURREF1
        sb.Append(Space(2)) 'FINYEAR
        sb.Append(Space(20)) 'TAXCODE
        sb.Append(" ")             'FINPERIOD
        ' The account is padded, then cut to 7 characters, and 18 spaces follow to fill 25
        ' characters. AB12 becomes AB12 followed by 21 spaces. Characters beyond the seventh are
        ' dropped.
        sb.Append(Mid(dtoInvoice.dtoDebtor.AccountNo & Space(8), 1, 7) & Space(18)) ' OURREF2 (account no)
        sb.Append("AP" + Space(23)) 'NOMCODE
        sb.Append(Space(255)) 'DEPTCODE1
        sb.Append(Space(255)) 'DEPTCODE2
        sb.Append(Space(25)) 'DEPTCODE3
        sb.Append("C1  ") 'DEPTCODE4
        sb.Append("B0  ") 'DEPTCODE5
        sb.Append(Space(4)) 'DEPTCODE6
        sb.Append(Space(4)) 'DEPTCODE7
        sb.Append(Space(4)) 'LCURCODE
        sb.Append(Space(4)) 'OCURCODE
        sb.Append(Space(4)) 'FREDDIE
        sb.Append(Space(35)) 'RECALC
        sb.Append("4444" + Space(21)) 'PRICEBAND
        sb.Append("EN" + Space(23)) 'USESTOCK
        sb.Append(Space(25)) ' STOCKUNIT
        sb.Append(Space(8)) 'CREATEDFROM
        sb.Append(Space(1)) 'STOCKLEVEL
        sb.Append(Space(20)) 'PRINTED
        sb.Append("GBP" + Space(22)) 'EXPCODE
        sb.Append(Space(255)) 'USERDEFN1
        sb.Append(Space(255)) 'USERDEFN2
        sb.Append(Space(255)) 'USERDEFN3
        sb.Append(Space(50)) 'PAYMETHOD
        sb.Append(Space(25)) 'CHQREF
        sb.Append(Space(8)) 'BACSDETAILS
        sb.Append("CAR" + Space(22)) 'FOB
        sb.Append("FOB" + Space(22)) 'UDEFNUM1
        sb.Append(Space(25)) 'UDEFNUM2
        sb.Append(Space(25)) 'UDEFNUM3
        sb.Append(Space(25)) 'UDEFNUM4
        sb.Append(Space(25)) 'UDEFNUM5
        sb.Append(Space(25)) 'UDEFNUM5
        sb.Append(Space(25)) 'UDEFNUM6
        sb.Append(Space(25))
        sb.Append("100" + Space(22)) 'EDISTATUS
        sb.Append("1000" + Space(21)) 'PAYMETHNO
        sb.Append(Space(25)) 'UDEFST1
        sb.Append(Space(25)) 'UDEFST2
        sb.Append(Space(25)) 'UDEFST3
        sb.Append(Space(25)) 'UDEFST4
        sb.Append(Space(25)) 'UDEFST5
        sb.Append(Space(20)) 'BPAYCRN
        sb.Append(Space(20)) 'DUEAMOUNT
        sb.Append(Space(50)) 'SETTLEDISC
        sb.Append(Space(20)) 'WORKOUTPNY
        ' The 15-character text plus 85 spaces fills a 100-character field.
        sb.Append("Import of order" + Space(85)) 'PNYCURCODE
        sb.Append(Space(25)) 'USERDEFN1
        sb.Append("0   ") 'USERDEFN2
        sb.Append(Space(12)) 'USERDEFN3
        sb.Append(Space(120)) 'DEFNSTRD1
        sb.Append(Space(120)) 'UPRIORITY
        sb.Append(Space(10)) 'UDEFVALD1
        sb.Append(Space(25)) 'VATPOINT
        sb.Append(Space(50)) 'AUDITREF1
        sb.Append("EN" + Space(23)) 'AUDITREF2
        sb.Append(Space(255)) 'DUEAMOUNT
        sb.Append(Space(8)) 'SETTLEDISC
        sb.Append(Space(8)) 'WORKOUTPNY
        ' The invoice number is zero-padded to 15 digits. Longer numbers are not truncated.
        sb.Append(Format(dtoInvoice.InvoiceNo, "000000000000000")) 'UDEFSTR2
        sb.Append("AK") 'UDEFSTR3
        sb.Append("  ") 'UDEFSTR4
        sb.Append(Space(4)) 'UDEFSTR5
        sb.Append(Space(6)) 'UDEFVAL1
        sb.Append(Space(40)) 'UDEFVAL2
        sb.Append(Space(40)) 'FINPERIODNO
        sb.Append(Space(25)) 'FINCREATEDBY
        sb.Append("sysen" + Space(20)) 'FINAPPROVEDBY
        sb.Append("usr" + Space(22)) 'CLASSNUM
        sb.Append(Space(8)) 'APPLYDATE
        sb.Append(Space(8)) 'FINSETTDATE
        sb.Append(Space(20)) 'INVOICENUM
        sb.Append(Space(60)) 'OUTSTANDING
        sb.Append("N") 'TAXINCNOM
        sb.Append(Space(50)) 'NOMTYPE
        sb.Append(Space(25)) 'DOTYPE
        sb.Append(Space(25)) 'UDEFSTR6
        sb.Append(Space(8)) 'UDEFVAL9
        sb.Append(Space(25)) 'UDEFNUM7
        sb.Append(Space(100)) 'UDEFNUM8
        sb.Append(Space(100)) 'FINANCIALTYP
        sb.Append(Space(100)) 'FINALISED
        sb.Append(Space(100)) 'AUTHORISE
        sb.Append("41") 'TRANSPORTNO
        sb.Append("   ") 'NETTWEIGHT
        sb.Append(Space(255)) 'PREFERCURR
        sb.Append(Space(20)) 'BACSDESC
        sb.Append(Space(20)) 'JOBFILTER
        sb.Append(Space(15)) 'JOBSTATUS
        sb.Append(Space(25)) 'TRANSID
        sb.Append(Space(25)) 'PAYMODE
        sb.Append(Space(15)) 'SUMMARYVAL
        Return sb.ToString
    End Function
#End Region
#End Region

End Class
