Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The adjustment's debtor lookup as its getter loads it (DLAdjustmentViewModel.Debtor_DebtorLK,
''' .Designer): through DebtorLoader, with the signed-in user's debtor proxy.
''' </summary>
Partial Public Class DLAdjustmentViewModel

    ''' <summary>
    ''' The debtor proxy of the database the signed-in user works in (the master's when UseMaster).
    ''' </summary>
    Public ReadOnly Property LoggedInDataProxy As DebtorProxy
        Get
            Return New DebtorProxy(UseMaster, False)
        End Get
    End Property

    ''' <summary>
    ''' Reads the lookup of Debtor through DataProxy; a lookup already held for Debtor is kept, and
    ''' after a failed read the error is shown and the previous lookup stays.
    ''' </summary>
    Private Async Function LoadDebtorLKAsync(Debtor As Guid, DataProxy As DebtorProxy) As Task
        If m_Debtor_DebtorLK IsNot Nothing AndAlso m_Debtor_DebtorLK.ID = Debtor Then Exit Function
        Dim Reply = Await DataProxy.DebtorLookupItemAsync(Debtor)
        If Not Reply.Success Then
            BaseViewModel.DisplayErrorMessage("Lookup Debtor", Reply.ErrorContext, Nothing)
            Exit Function
        End If
        m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = Reply.Model}
        RaisePropertyChanged(NameOf(Debtor_DebtorLK))
        RaisePropertyChanged(NameOf(Debtor_DisplayName))
        LookupPopulated(NameOf(Debtor_DebtorLK))
    End Function

    ''' <summary>
    ''' Drops the debtor lookup.
    ''' </summary>
    Private Sub ClearDebtorLK()
        m_Debtor_DebtorLK = Nothing
        RaisePropertyChanged(NameOf(Debtor_DebtorLK))
    End Sub

End Class

''' <summary>
''' Loads a document's debtor lookup.
''' </summary>
Public NotInheritable Class DebtorLoader

    ''' <summary>
    ''' Loads the lookup of Debtor through DataProxy (LoadLookup); with no debtor (Guid.Empty) the
    ''' lookup is dropped (ClearLookup).
    ''' </summary>
    Public Shared Function Load(Debtor As Guid, DataProxy As DebtorProxy, LoadLookup As Func(Of Guid, DebtorProxy, Task), ClearLookup As Action) As Task
        If Debtor = Guid.Empty Then
            ClearLookup()
            Return Task.CompletedTask
        End If
        Return LoadLookup(Debtor, DataProxy)
    End Function

End Class
