''' <summary>
''' Writes one control record per transaction: the account and transaction numbers in quotes, the
''' date and total in caller-supplied formats, and a literal "1".
''' </summary>
Friend Class ItemControlLineSolvifen

    Property AccountNo As String
    Property TransDate As Date
    Property TransNo As Integer

    ''' <summary>
    ''' InvoiceValue and CreditValue both set TransTotal, so whichever is set last is the amount
    ''' written.
    ''' </summary>
    Protected Friend WriteOnly Property InvoiceValue As Double
        Set(value As Double)
            TransTotal = value
        End Set
    End Property

    Protected Friend WriteOnly Property CreditValue As Double
        Set(value As Double)
            TransTotal = value
        End Set
    End Property

    Private Property TransTotal As Double

    Friend Sub WriteLine(streamWriter As IO.StreamWriter, delimiter As String, formatCurrency As String, formatDateTime As String)
        Dim line As New OutputFileLine(delimiter)
        With line
            ' A null format becomes empty, which gives "{0:}" and default formatting instead of a
            ' Trim on Nothing.
            .FormatCurrency = If(String.IsNullOrEmpty(formatCurrency), String.Empty, formatCurrency)
            .FormatDateTime = If(String.IsNullOrEmpty(formatDateTime), String.Empty, formatDateTime)
            .AddWrapSpeechMarks(AccountNo, 9)
            .AddWrapSpeechMarks(TransNo, 16)
            .AddDateTime(TransDate)
            .Add("1", 15)
            .AddCurrency(TransTotal)
        End With
        streamWriter.WriteLine(line.GetLine)
    End Sub

End Class
