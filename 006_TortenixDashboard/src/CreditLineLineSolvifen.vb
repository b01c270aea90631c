Imports System.IO
Friend Class CreditLineLineSolvifen
    Inherits ItemLineBaseSolvifen

#Region " Constructor "
    Public Sub New()
        MyBase.New()

        ' Set default(s)
        ChargeDescription = String.Empty
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Credit Net Total (excluding vat)
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend WriteOnly Property CreditValue() As Double
        Set(ByVal Value As Double)
            ' Sets TransValue, so the credit amount is written as both NET and GROSS AMOUNT.
            TransValue = Value
        End Set
    End Property

    Protected Friend Property CreditReason As String
    Protected Friend Property CreditLineNarrative As String

#End Region

#Region " IO - Write Line "
    ''' <summary>
    ''' This method has no exception handling, so errors reach the caller, unlike the header line.
    ''' </summary>
    Public Sub WriteLine(ByVal streamWriter As StreamWriter, ByVal delimiter As String, ByVal formatCurrency As String, ByVal formatDateTime As String)

        Dim line As New OutputFileLine(delimiter)
        Me.WriteCommon(line, formatCurrency, formatDateTime)

        With line

            ' These two fields hold the credit reason and narrative. Invoice lines leave them
            ' blank.
            .AddWrapSpeechMarks(Me.CreditReason, 40)          ' BASICALLY A NOTES FIELD
            .AddWrapSpeechMarks(CreditLineNarrative, 100)     ' We want to record WHY we made the credit note

        End With

        ' Write the line
        streamWriter.WriteLine(line.GetLine)

    End Sub

#End Region

End Class
