Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' What the refund's read calls (DLRefundViewModel.GetItemAsync, .2.2): its loading
''' flag, its linked lists and its load-complete step, the record read through its lookup, and its
''' lines read by the refund's TransID.
''' </summary>
Partial Public Class DLRefundViewModel

    ''' <summary>
    ''' True while the refund's record is being read.
    ''' </summary>
    Public Property IsLoading As Boolean

    ''' <summary>
    ''' Sets up the refund's linked lists for the dependants IncludeDependantsMask names: the mask
    ''' is kept for the reads that follow.
    ''' </summary>
    Private Sub LinkedInit(IncludeDependantsMask As Integer)
        Me.IncludeDependantsMask = IncludeDependantsMask
    End Sub

    ''' <summary>
    ''' The refund is loaded with its lines: everything bound to it is read again.
    ''' </summary>
    Private Sub ActionsLoadComplete()
        RaisePropertyChanged(String.Empty)
    End Sub

End Class

Partial Public Class LKDLRefundViewModel

    ''' <summary>
    ''' The record of the refund TransID, read through DLRefundProxy; Nothing when it is not read.
    ''' </summary>
    Public Async Function LoadLKItem(TransID As Guid) As Task(Of DLRefundModel)
        Dim Reply = Await New DLRefundProxy(False, False).GetDLRefundModelAsync(TransID, 0)
        Return If(Reply.Success, Reply.Model, Nothing)
    End Function

End Class

Partial Public Class DLRefundLineViewModelCollection

    ''' <summary>
    ''' Loads the lines of the refund TransID in place of those listed.
    ''' </summary>
    Public Function LoadAsync(TransID As Guid) As Task(Of ServerReplyContext)
        Return GetLookupByTransIDAsync(TransID, True)
    End Function

End Class
