Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Loads the debtor whose ID is in Debtor and stores it in Debtor_DebtorLK. The getter below
    ''' only starts it when Debtor has a value.
    ''' </summary>
    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
        '===============Build Sql Query Cmd=============================
        Dim DebtorID As Guid = Me.Debtor
        ' GetSysViewSQL must end where a WHERE clause can still be appended, because the ID filter
        ' is added straight after it.
        Dim script As String = LKDebtorViewModel.GetSysViewSQL
        ' Guid.ToString gives the hyphenated 36-character form, which is quoted here as a string
        ' literal to match the ID column.
        script &= $"
WHERE {_ClassName}.[ID] = '{DebtorID.ToString}'"
        '===============Execute Sql Query Cmd===========================
        Dim datatable = Await ExecuteCmdAsync($"{script}", , XperiosDataProxy.PrincipleDBID)
        '===============Set Sys View Model==============================
        If datatable.Rows.Count < 1 Then
            ' With no matching row, debug builds stop here. Release builds leave the cached debtor
            ' as it was, so dependent fields stay empty or stale.
            Debug.Assert(False)
            Exit Function
        End If
        ' This assigns through the property, not the field. When the loaded ID equals Debtor, the
        ' setter leaves the Modified flags alone, so a plain load does not mark the record as
        ' changed.
        Debtor_DebtorLK = New LKDebtorViewModel(Me)
        ' Only the first row is used. The ID filter is expected to return at most one.
        Debtor_DebtorLK.SetPropsFromDataRow(datatable.Rows(0))
    End Function

End Class
