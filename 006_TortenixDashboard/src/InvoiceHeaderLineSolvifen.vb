''' <summary>
''' Line supporting the Invoice header only
''' </summary>
''' <remarks></remarks>
Friend Class InvoiceHeaderLineSolvifen
    Inherits HeaderLineBaseSolvifen

#Region " Contructor "
    Public Sub New()
        ' Invoices are written with type "INVOICE" and status "OUTST".
        MyBase.New("INVOICE", "OUTST")
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Invoice Date set on Invoice
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property InvoiceDate As DateTime
        Set(ByVal value As DateTime)
            TransDate = value
        End Set
    End Property

    ''' <summary>
    ''' Invoice Number
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property InvoiceNo As Integer
        Set(ByVal value As Integer)
            TransNo = value
        End Set
    End Property

    ''' <summary>
    ''' Invoice Net Total (excluding vat)
    ''' </summary>
    ''' <remarks></remarks>
    Public WriteOnly Property InvoiceTotal() As Double
        Set(ByVal Value As Double)
            ' Outstanding is reset to the full total on every set, so a 120.00 invoice writes
            ' 120.00 in the BACS column.
            TransTotal = Value

            ' The initial outstanding is the total Amount
            Outstanding = Value
        End Set
    End Property

#End Region

End Class
