Friend Class InvoiceHeaderLineDordevex

    Public Sub New()

    End Sub

#Region "Invoice Records"

#Region "SAPFI2 Header Record"

    'Field Size	    Field Name	    FromCol	    ToCol	    Notes
    '1	            Type            	1	            Literally 'H' for header
    '4	            Doc Type            2	    5	        uses ZOR
    '4	            Business Area       6	    9	        uses 1000
    '2	            Tortenix Site Code   10	    11	        10
    '2	            Contract Code       12	    13	        10
    '4	            Cost Centre         14	    17	        C006
    '3	            Debit/credit indicator (S/H)    18	20	Spaces
    '35	        Reference Number	21	    55	        Spaces - not used by Music Service due to line item classification
    '35	        Header Text Line 1	56	    90	        Spaces see Note 1
    '12	        Invoice Date ddmmyyyy	91	102	        Spaces - not used by Music Service due to generic data structure
    '10	        Debtor Code	103	112	                    The internal Tortenix Debtor code / id that is the key to the debtor accounts table entry
    Property CustomerNo As String
    '10	        Purchase Order Number	113	122	        Spaces
    '2	        Debtor Discount Set	123	124	            Spaces
    '6	        Payment Terms	125	130	                Spaces - not used by Music Service due to generic data structure
    '4	        Debtor Sales Group	131	134	            Spaces
    '1	        Payment Indicator	135	135	            Spaces
    '35	        Debtor Name	136	170	                    Spaces      Derived from debtor address line 1
    '12	        Debtor Phone	171	182	                Spaces  Derived from debtor telephone field

    Public Sub WriteLine(streamWriter As IO.StreamWriter, delimiter As String)
        ' Any failure is caught here and the header is not written. A CustomerNo of Nothing
        ' reaching the width check is one such failure.
        Try
            Dim line As New OutputFileLine(delimiter)
            With line
                ' Every value except CustomerNo is a constant, so the headers in a file differ
                ' only in the debtor code.
                .Add("H", 1) 'Type
                ' Values are not padded, so without a delimiter the columns in the table above
                ' hold only when each value fills its width. "ZOR" is 3 of 4 characters, which
                ' moves Business Area one column left.
                .Add("ZOR", 4) 'Doc Type
                .Add("1000", 4) 'Business Area
                .Add("10", 2) 'Site Code
                .Add("10", 2) 'Contract Code
                .Add("C006", 4) 'Cost Centre
                .Add(String.Empty, 3) 'S_H
                .Add(String.Empty, 35) 'ReferenceNo
                .Add(String.Empty, 35) 'HeaderText
                .Add(String.Empty, 12) 'InvoiceDate
                ' Debtor codes longer than 10 characters are cut to 10.
                .Add(CustomerNo, 10) 'Debtor Code
                .Add(String.Empty, 10) 'OrderNo
                .Add(String.Empty, 2) 'DebtorDiscountSet
                .Add(String.Empty, 6) 'PaymentTerms
                .Add(String.Empty, 4) 'DebtorSalesGroup
                .Add(String.Empty, 1) 'PaymentIndicator
                .Add("Music Service", 35) 'Debtor Name
                .Add("01632960000", 12) 'Debtor Phone
            End With
            streamWriter.WriteLine(line.GetLine)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
            Stop
            Throw
        End Try
    End Sub

#End Region

#End Region

End Class
