''' <summary>
''' Base for the invoice and credit detail lines. A subclass creates the OutputFileLine, calls
''' WriteCommon before adding its own two notes columns, and then writes the line, so these shared
''' columns always come first. They are the DLMDTL marker, the quoted TransNo, the line number, the
''' quoted ChargeDescription, a quantity of 1, an empty VAT code, TransValue as the net amount, a
''' VAT rate of 0, TransValue again as the gross amount, and a fixed 0.00. A null currency or date
''' format is passed on as an empty string.
''' </summary>
Friend MustInherit Class ItemLineBaseSolvifen
    Inherits Object

#Region " Constructor "
    Public Sub New()
        MyBase.New()

    End Sub
#End Region

#Region " Properties "

#Region " Invoice No "
    Friend Property TransNo As Integer
#End Region

#Region " Trans Value "
    ''' <summary>
    ''' Net line value 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Property TransValue As Double

#End Region

#Region " Dashnet Account Code "
    Friend Property AccountNo As String
#End Region

#Region " Line No "
    Friend Property LineNo As Integer
#End Region

#Region " Charge Description (Trans Description) "
    Friend Property ChargeDescription As String
#End Region

#End Region

#Region " IO - Write Line "
    Public Sub WriteCommon(ByRef line As OutputFileLine, ByVal formatCurrency As String, ByVal formatDateTime As String)

        With line
            .FormatCurrency = If(String.IsNullOrEmpty(formatCurrency), String.Empty, formatCurrency)
            .FormatDateTime = If(String.IsNullOrEmpty(formatDateTime), String.Empty, formatDateTime)

            .AddWrapSpeechMarks("DLMDTL", 6)
            .AddWrapSpeechMarks(TransNo, 16)                        ' Trans No only - NO SUB ACC CODE - 
            .Add(LineNo, 4)                                         ' LINE NO              
            .AddWrapSpeechMarks(ChargeDescription, 100)             ' sdcamden_notes / EXTENDED DESC (100 CHARS LONG)
            .Add("1", 15)                                           ' QUANTITY
            .AddWrapSpeechMarks(String.Empty, 4)                    ' VAT CODE
            .AddCurrency(TransValue)                                ' NET AMOUNT
            .Add("0", 3)                                            ' VAT RATE               
            .AddCurrency(TransValue)                                ' GROSS AMOUNT     
            .Add("0.00", 15)                                        ' Exclude STOCK RECORD NUMBER
        End With

    End Sub

#End Region

End Class
