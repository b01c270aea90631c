''' <summary>
''' Writes one invoice line in the Dratevo layout. Header, distribution and line sections together
''' supply its values.
''' </summary>
Friend Class InvoiceLineDratevo
    Inherits LineBaseDratevo

#Region " Constructors "
    Public Sub New(ByVal invoiceHeaderSectionDratevo As InvoiceHeaderSectionDratevo,
                   ByVal invoiceDistributionSectionDratevo As InvoiceDistributionSectionDratevo,
                   ByVal formatCurrency As String,
                   ByVal formatDateTime As String,
                   isNewCustomer As Boolean)
        MyBase.New(isNewCustomer)

        mInvoiceHeaderSectionDratevo = invoiceHeaderSectionDratevo
        mInvoiceDistributionSectionDratevo = invoiceDistributionSectionDratevo
        mFormatCurrency = formatCurrency
        mFormatDateTime = formatDateTime
    End Sub
#End Region


#Region " Header & Distribution "
    Private mInvoiceHeaderSectionDratevo As InvoiceHeaderSectionDratevo
    Private mInvoiceDistributionSectionDratevo As InvoiceDistributionSectionDratevo

    Public ReadOnly Property HeaderSection() As InvoiceHeaderSectionDratevo
        Get
            Return mInvoiceHeaderSectionDratevo
        End Get
    End Property
    Public ReadOnly Property DistributionSection() As InvoiceDistributionSectionDratevo
        Get
            Return mInvoiceDistributionSectionDratevo
        End Get
    End Property
#End Region

#Region " Line "
    Private mInvoiceLineSection As InvoiceLineSectionDratevo

    ''' <summary>
    ''' This must be set before WriteLine. If it is left unset, reading LineNarrative throws and the
    ''' line is not written.
    ''' </summary>
    Public WriteOnly Property InvoiceLineSection() As InvoiceLineSectionDratevo
        Set(ByVal Value As InvoiceLineSectionDratevo)
            mInvoiceLineSection = Value
        End Set
    End Property
#End Region

#Region " Output Formatting "
    Private mFormatCurrency As String
    Private mFormatDateTime As String
#End Region

#Region " Write Invoice "
    Public Sub WriteLine(ByVal streamWriter As System.IO.StreamWriter, ByVal delimiter As String)
        ' Any exception is caught here. Nothing is written for this record, and the caller is not
        ' told.
        Try
            Dim line As New OutputFileLine(delimiter)

            With line
                .FormatCurrency = mFormatCurrency
                .FormatDateTime = mFormatDateTime

                .Add("MUSIC SERVICE", 50)   ' Doc Type: TRANSACTION_TYPE
                ' The invoice date also serves as the GL date.
                .AddDateTime(mInvoiceHeaderSectionDratevo.InvoiceDate)   ' GL Date: GL_DATE
                .Add("Exempt", 50)   ' Tax ID : TAX_REGIME_CODE
                .Add("GBP", 15)   ' Currency code: CURRENCY_CODE
                .Add("Music Service", 20)   ' Business unit: BUSINESS_UNIT_ID
                .Add(String.Empty, 0)   ' Sales Person
                ' Built like the debtor line's account ID, so the invoice refers to the same
                ' customer.
                .Add(String.Format("{0}{1}", PrefixMusSvc, ExtractAccountNo(mInvoiceHeaderSectionDratevo.AccountNo)), 30)  ' Cust Account ID: CUSTOMER_ACCOUNT_ID
                .Add(String.Format("{0}{1}", PrefixMusSvc, BuildAddressRef(mInvoiceHeaderSectionDratevo.AccountNo, mInvoiceHeaderSectionDratevo.PostCode)), 30)  ' Account site use ID: CUSTOMER_SITE_USE_ID
                .Add(String.Empty, 30)   ' Contact Id
                .Add(String.Empty, 30)   ' Notes
                .Add(String.Format("{0}{1}", PrefixMusSvc, mInvoiceHeaderSectionDratevo.InvoiceNumber), 30)   ' Trans no  : INVOICE_NO
                .Add(String.Empty, 240)  ' Our Ref : OUR_REFERENCE
                ' Terms depend only on the invoice month; see PaymentTerms.
                .Add(mInvoiceHeaderSectionDratevo.PaymentTerms, 30)   ' PAYMENT_TERMS
                .Add(String.Empty, 30)   ' TERM_ID

                .Add("12167", 30)   ' VENDOR_CODE
                .Add(String.Empty, 150)   ' Vendors Ref
                .Add(String.Empty, 150)   ' Contact Name

                .Add("Dratevo Music Service,", 150)   ' Supp Address line 1 SDC_ADDRESS_LINE1
                .Add("01632 960000", 150)   ' Supp Address line 2 SDC_ADDRESS_LINE2
                .Add(String.Empty, 150)   ' Supp Address line 3 SDC_ADDRESS_LINE3 
                .Add(String.Empty, 150)   ' Supp Address line 4 SDC_ADDRESS_LINE4

                .Add(mInvoiceLineSection.LineNarrative, 240)  ' Invoice Descr: NARRATIVE
                ' Quantity is fixed at 1.00 below, so this net amount is the whole line value.
                .AddCurrency(mInvoiceLineSection.LineTotal)  ' NET_AMOUNT 
                .Add("1.00", 4)  ' Qty: QUANTITY
                .Add(String.Empty, 30)  ' Unit of measure: UNIT_OF_MEASURE
                .Add(String.Empty, 150)  ' Tax Code: TAX_CODE_ID
                .Add(String.Empty, 150)  ' Ship to Cust: SHIP_TO_CUSTOMER_ACCOUNT_ID
                .Add(String.Empty, 150)  ' Ship to site use: SHIP_TO_CUSTOMER_SITE_USE_ID
                .Add(String.Empty, 150)  ' Ship to ID: SHIP_TO_CONTACT_ID

                .Add("Children & Young Peoples Services,", 150)  ' SDC_ADDRESS1
                .Add(String.Empty, 150)  ' SDC_ADDRESS2
                ' This is the distribution section's own total, kept apart from the line total
                ' written as NET_AMOUNT.
                .AddCurrency(mInvoiceDistributionSectionDratevo.LineTotal)         ' SDC_AMOUNT
                .Add("10", 10)  ' SDC_COMPANY
                .Add("076001", 10)  ' SDC_COST_CENTRE
                .Add("720217", 10) ' SDC_ACCOUNT
                .Add("0000000", 10) ' SDC_ANALYSIS
                .Add("0000", 10) ' SDC_PROGRESS_CODE

                .Add(String.Empty, 150)  ' SDC_SPARE1

                .Add(String.Empty, 150)
                .Add(String.Empty, 150)
                .Add(String.Empty, 150)
                .Add(String.Empty, 150)
                .Add(String.Empty, 150)

                ' Every line from this class is flagged as an invoice.
                .Add("Y", 1)  ' Create as Invoice?
            End With

            ' Write the line
            streamWriter.WriteLine(line.GetLine)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
            Stop
            Throw
        End Try
    End Sub


#End Region

End Class
