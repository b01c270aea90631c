Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKDLJournalViewModel

    ''' <summary>
    ''' The journal's lookup row read again by its key (the row's TransID); the journal has no
    ''' dependants, so IncludeDependantsMask asks for nothing more. After a failed read the row
    ''' held stays and the reply tells why.
    ''' </summary>
    Public Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Return Await UpdateDataAsync(New DLJournalProxy)
    End Function

    ''' <summary>
    ''' The lookup row read again through DLJournalProxy (after the journal was saved through it).
    ''' A row with no key yet (a journal not yet saved) has nothing to read; a row the cache does
    ''' not hold (yet) leaves the one held.
    ''' </summary>
    Public Async Function UpdateDataAsync(DLJournalProxy As DLJournalProxy) As Task(Of ServerReplyContext)
        If LKDLJournalModel Is Nothing OrElse LKDLJournalModel.TransID = Guid.Empty Then Return New ServerReplyContext
        Dim Reply = Await DLJournalProxy.DLJournalLookupItemAsync(LKDLJournalModel.TransID)
        If Reply.Success AndAlso Reply.Model IsNot Nothing Then LKDLJournalModel = Reply.Model
        Return Reply.ToServerReplyContext
    End Function

End Class
