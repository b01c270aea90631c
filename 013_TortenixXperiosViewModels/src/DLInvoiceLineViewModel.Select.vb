Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel

    ''' <summary>
    ''' The line's trace of its load steps (Level 2: each step), to the debug listeners.
    ''' </summary>
    Private Sub Xlog(Level As Integer, Message As String)
        System.Diagnostics.Debug.WriteLine(String.Format("DLInvoiceLineViewModel [{0}] {1}", Level, Message))
    End Sub

    ''' <summary>
    ''' The line's record read by its ID through DLInvoiceLineProxy; on success it becomes the line's
    ''' record and the reply carries the proxy it was read through, under the proxy's type name. A
    ''' line the server does not hold is reported as not found, and the line keeps its record.
    ''' </summary>
    Private Async Function DBSelectSingleAsync(ID As Guid, IncludeDependantsMask As Integer) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        Dim Proxy As New DLInvoiceLineProxy(UseMaster, False)
        Dim Reply = Await Proxy.GetDLInvoiceLineModelAsync(ID)
        If Reply.Success AndAlso Reply.Model Is Nothing Then
            Reply.Success = False
            Reply.ErrorContext = New ErrorContext(String.Format("DLInvoiceLine with ID {0} not found", ID), "", "")
        End If
        Dim Result = Reply.ToServerReplyContext()
        If Result.Success Then
            ItemModel = Reply.Model
            Result(NameOf(DLInvoiceLineProxy)) = Proxy
        End If
        Return Result
    End Function

    ''' <summary>
    ''' The line's record (ID its key) saved through DLInvoiceLineProxy; the proxy's reply is returned.
    ''' </summary>
    Private Async Function DBUpdateAsync(ID As Guid) As Task(Of ServerReplyContext)
        Return Await New DLInvoiceLineProxy(UseMaster, False).UpdateDLInvoiceLineModelAsync(ItemModel)
    End Function

    ''' <summary>
    ''' The line shown again over the record just read through DLInvoiceLineProxy: its values are
    ''' set up again and, freshly read, it is not modified.
    ''' </summary>
    Public Async Function UpdateDataAsync(DLInvoiceLineProxy As DLInvoiceLineProxy) As Task
        Me.InitialiseViewModel()
        Modified = False
        Await Task.CompletedTask
    End Function

End Class
