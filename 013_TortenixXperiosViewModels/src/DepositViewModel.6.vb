' Loads the debtor lookup by awaiting EnsureDebtor_DebtorLKLoadedAsync, adding no logic of its
' own.
Imports System.Reflection.Metadata
Imports System.Reflection.Metadata.Ecma335
Imports Azure.Core
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class DepositViewModel

    Private Async Function LoadDebtorLookupAsync() As Task
        ' Awaiting means callers resume only after that load finishes, and see any exception it
        ' throws.
        Await Me.EnsureDebtor_DebtorLKLoadedAsync()
    End Function
End Class
