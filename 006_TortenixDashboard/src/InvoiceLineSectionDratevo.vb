''' <summary>
''' Supplies the NARRATIVE and NET_AMOUNT fields of a Dratevo invoice line.
''' </summary>
Friend Class InvoiceLineSectionDratevo
    Public LineNarrative As String
    Public LineTotal As Double
End Class
