Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Loads the lookup row a view model joins to, named by its table and its key columns.
''' </summary>
Public Module JoinLoader

    ''' <summary>
    ''' The lookup of the row of that table whose key column holds the given value (Keys: one row of
    ''' column name and value), read through the table's proxy; Nothing when it can't be read, so a
    ''' later call tries again. tblInvoice: the invoice lookup by its InvoiceTransID.
    ''' </summary>
    Public Async Function EnsureLKLoaded(Of T As Class)(TableName As String, Keys As Object(,)) As Task(Of T)
        Select Case TableName
            Case "tblInvoice"
                Dim Reply = Await New DLInvoiceProxy(False, False).DLInvoiceLookupItemAsync(CType(Keys(0, 1), Guid))
                If Not Reply.Success OrElse Reply.Model Is Nothing Then Return Nothing
                Return TryCast(New LKDLInvoiceViewModel With {.LKDLInvoiceModel = Reply.Model}, T)
        End Select
        Return Nothing
    End Function

End Module
