Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Utilities

Partial Public Class DLRefundViewModel

    ''' <summary>
    ''' Loading is restricted to DLREFUND ledger entries, so other entry types are not loaded into
    ''' this view model.
    ''' </summary>
    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        Dim cmdreply = Await EnsureLedgerItemLoadedAsync(New LedgerEntryTypeEnum() {LedgerEntryTypeEnum.DLREFUND})
        Return cmdreply
    End Function

    ''' <summary>
    ''' No command is handled here. Every Param, including the toolbar keys, falls to Case Else and
    ''' gets a reply from GetCommandReply(False).
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

        Select Case Param
            Case Else
                Dim CR As CommandReplyContext = CommandReplyContext.GetCommandReply(False)
                Return CR
        End Select

    End Function

End Class
