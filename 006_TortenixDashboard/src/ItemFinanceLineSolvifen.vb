' Writes one ledger posting line headed DLMGLS, holding the quoted transaction number, the line
' number, the ledger code, seven empty analysis columns and the value as a currency amount. It
' does not derive from the detail line base, so callers set TransNo, LineNo, LedgerShortCode and
' TransValue themselves before calling WriteLine.
Imports System.IO

''' <summary>
''' Line supporting the financial information
''' </summary>
''' <remarks></remarks>
Friend Class ItemFinanceLineSolvifen

    Friend Property LineNo As Integer
    Friend Property TransNo As Integer

    Friend Property TransValue As Double

    ''' <summary>
    ''' This second setter also stores into TransValue, so a credit amount ends up in the same GROSS
    ''' AMOUNT column.
    ''' </summary>
    Protected Friend WriteOnly Property CreditValue() As Double
        Set(ByVal Value As Double)
            TransValue = Value
        End Set
    End Property

    Friend Property LedgerShortCode As String

#Region " IO - Write Line "
    Friend Sub WriteLine(ByVal streamWriter As StreamWriter, ByVal delimiter As String, ByVal formatCurrency As String, ByVal formatDateTime As String)
        Dim line As New OutputFileLine(delimiter)

        With line
            ' A null format is passed on to the line as an empty string rather than Nothing.
            .FormatCurrency = If(String.IsNullOrEmpty(formatCurrency), String.Empty, formatCurrency)
            .FormatDateTime = If(String.IsNullOrEmpty(formatDateTime), String.Empty, formatDateTime)

            .AddWrapSpeechMarks("DLMGLS", 6)            ' CUSTOM HEADER
            .AddWrapSpeechMarks(TransNo, 16)            ' trans no           
            .Add(LineNo, 4)                             ' LINE NO          
            ' The entry type is fixed at 1 for every line, whatever the sign of TransValue.
            .Add("1", 4)                                ' ENTRY TYPE 1 = DR 2 = CR    
            .AddWrapSpeechMarks(LedgerShortCode, 8)     ' CODE
            .AddWrapSpeechMarks(String.Empty, 6)        ' sdcamden_codestate
            .AddWrapSpeechMarks(String.Empty, 6)        ' sdcamden_anal1
            .AddWrapSpeechMarks(String.Empty, 6)        ' sdcamden_anal2
            .AddWrapSpeechMarks(String.Empty, 6)        ' sdcamden_anal3
            .AddWrapSpeechMarks(String.Empty, 6)        ' sdcamden_anal4
            .AddWrapSpeechMarks(String.Empty, 6)        ' sdcamden_anal5
            .AddWrapSpeechMarks(String.Empty, 6)        ' sdcamden_anal6                  
            .AddCurrency(TransValue)                    ' GROSS AMOUNT

        End With

        ' Write the line
        streamWriter.WriteLine(line.GetLine)
    End Sub


#End Region

End Class
