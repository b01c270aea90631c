Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy.FeatureTogglesDataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.DebtorViewModelCollection
Imports System.Runtime.CompilerServices

Partial Public Class ContactLedgerViewModelCollection
    Private Async Function PostReallocationAsync(PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)
        If PostTransactionViewModel Is Nothing Then Throw New ArgumentNullException

        Dim lEx = CheckForBreakAsync()

    End Function

End Class
