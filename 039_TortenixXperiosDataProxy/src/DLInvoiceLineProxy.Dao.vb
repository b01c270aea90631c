Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The invoice lines' data access as a line's subsidy lookup reads it (DLInvoiceLineViewModel.
''' SubsidyTransLineID_DLInvoiceLineLK).
''' </summary>
Partial Public Class DLInvoiceLineProxy

    Public Shared ReadOnly Property Dao As New DLInvoiceLineDao

End Class

''' <summary>
''' Reads of one invoice line's lookup row, through DLInvoiceLineProxy.
''' </summary>
Public Class DLInvoiceLineDao

    ''' <summary>
    ''' The lookup row of the line TransLineID, read from the master's database when UseMaster;
    ''' Success only when the row is found.
    ''' </summary>
    Public Async Function GetAsync(UseMaster As Boolean, TransLineID As Guid?) As Task(Of DaoReply(Of LKDLInvoiceLineModel))
        Dim Reply = Await New DLInvoiceLineProxy(UseMaster, False).DLInvoiceLineLookupItemAsync(TransLineID.Value)
        Return New DaoReply(Of LKDLInvoiceLineModel) With {.Success = Reply.Success AndAlso Reply.Model IsNot Nothing, .ErrorContext = Reply.ErrorContext, .Data = Reply.Model}
    End Function

End Class

''' <summary>
''' A data access read: whether it found the row, why not, and the row.
''' </summary>
Public Class DaoReply(Of T)
    Public Property Success As Boolean
    Public Property ErrorContext As ErrorContext
    Public Property Data As T
End Class
