Imports Tortenix.Xperios.Core

''' <summary>
''' The line as the invoice's line list saves it (DLInvoiceLineViewModelCollection.UpdateListAsync):
''' deleted, inserted or updated.
''' </summary>
Partial Public Class DLInvoiceLineModel

    ''' <summary>
    ''' True for a line marked deleted.
    ''' </summary>
    Public ReadOnly Property IsDeleteRequired As Boolean
        Get
            Return IsDeleted()
        End Get
    End Property

    ''' <summary>
    ''' The day the line was first saved: Nothing for a line added and not yet saved, else its
    ''' transaction date.
    ''' </summary>
    Public ReadOnly Property CreationDate As Date
        Get
            If IsAdded() Then Return Nothing
            Return TransDate
        End Get
    End Property

End Class
