''' <summary>
''' Writes one invoice line-item record. It holds type "I", fixed product, unit and business-area
''' codes, an "Invoice No" reference, quantity 1, and InvoiceValue formatted with the caller's
''' currency pattern. The record ends with nine delimiter characters. Any exception is logged and
''' rethrown.
''' </summary>
Friend Class InvoiceDetailLineDordevex

    Property InvoiceNo As String
    Property InvoiceValue As Double

    Public Sub WriteLine(streamWriter As IO.StreamWriter, delimiter As String, formatCurrency As String)
        Try
            Dim line As New OutputFileLine(delimiter)
            With line
                .FormatCurrency = formatCurrency
                .Add("I", 1)
                .Add("10158", 18) 'Product Code
                .Add(String.Format("Invoice No {0}", InvoiceNo), 40) 'Reference Number
                .Add("1", 17) 'Unit Quantity
                ' The amount has no width limit, unlike the text fields.
                .AddCurrency(InvoiceValue)
                .Add("10417", 10) 'Unit
                .Add(String.Empty, 12)
                .Add(String.Empty, 24) 'Description Line 1
                .Add("1000", 4) 'Business Area
                .AddBlankColumns(9)
            End With
            streamWriter.WriteLine(line.GetLine)
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
            Stop
            Throw
        End Try
    End Sub

End Class
