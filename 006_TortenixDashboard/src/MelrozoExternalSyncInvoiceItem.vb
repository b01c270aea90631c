''' <summary>
''' Carries a pupil's first name with goods and VAT amounts.
''' </summary>
Public Class MelrozoExternalSyncInvoiceItem
    Public Property PupilFirstName As String
    Public Property GoodsValue As Decimal
    Public Property VATValue As Decimal
End Class
