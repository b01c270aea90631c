''' <summary>
''' Holds the amount that InvoiceLineDratevo writes into the SDC_AMOUNT column.
''' </summary>
Friend Class InvoiceDistributionSectionDratevo
    Public LineTotal As Double
End Class
