''' <summary>
''' Holds the header values that InvoiceLineDratevo writes, and picks the payment terms text from
''' the invoice month. January, May and October give two instalments, February, June and November
''' give one, and every other month gives three.
''' </summary>
Friend Class InvoiceHeaderSectionDratevo
    Public AccountNo As String
    Public InvoiceNumber As Integer
    Public InvoiceDate As DateTime
    Public PostCode As String

    Friend Function PaymentTerms() As String

        Select Case InvoiceDate.Month
                ' In months 1 & 5 & 10 we have 2
            Case 1, 5, 10
                Return "2 Ins 15th Mth"

                ' In month 2 & 6 & 11 we only have 1 payment
            Case 2, 6, 11
                Return "1Mth 15NextMth"

            Case Else
                Return "3 Ins 15th Mth"

        End Select

    End Function

End Class
