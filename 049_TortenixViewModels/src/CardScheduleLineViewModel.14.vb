' Fetches and caches a display lookup for each of four nullable card transaction references on a
' schedule line, one method per reference, all following the same pattern. Each method asks a
' CardTransactionProxy for the item only when its reference has a value and the cached lookup is
' missing or points at a different ID. A successful reply replaces the cached lookup view model
' and then notifies bindings. A failed reply shows an error and leaves the earlier cache in place.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core

Partial Public Class CardScheduleLineViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region " Lookups "

    Public Async Function EnsureCardTransaction1_CardTransactionLKLoaded() As Task

        ' Skips the server call when the reference is empty or already cached: with
        ' CardTransaction1 = 5 and a cached ID of 5 nothing happens, but changing it to 7 fetches
        ' again. Clearing the reference leaves the old lookup cached.
        If Me.CardTransaction1.HasValue AndAlso (m_CardTransaction1_CardTransactionLK Is Nothing OrElse (m_CardTransaction1_CardTransactionLK.ID <> Me.CardTransaction1)) Then
            Dim proxy As New CardTransactionProxy
            Dim reply As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(Me.CardTransaction1.Value, False)
            ' On failure the field is not touched and no change events are raised, so any previous
            ' lookup stays visible.
            If reply.Success = False Then
                DisplayErrorMessage("Lookup CardTransaction", reply.ErrorContext, Nothing)
            Else
                ' The field is assigned before the notifications so that handlers reading the
                ' lookup or display name properties see the new item.
                Me.m_CardTransaction1_CardTransactionLK = New LKCardTransactionViewModel With {.LKCardTransactionModel = reply.Model}
                RaisePropertyChanged(NameOf(CardTransaction1_CardTransactionLK))
                RaisePropertyChanged(NameOf(CardTransaction1_DisplayName))
                ' Runs only after both property notifications, so anything reacting to it finds
                ' the lookup already populated.
                LookupPopulated(NameOf(CardTransaction1_CardTransactionLK))
            End If
        End If

    End Function

    Public Async Function EnsureCardTransaction2_CardTransactionLKLoaded() As Task

        ' Same guard as the first reference, applied to CardTransaction2 and its own cached lookup
        ' field.
        If Me.CardTransaction2.HasValue AndAlso (m_CardTransaction2_CardTransactionLK Is Nothing OrElse (m_CardTransaction2_CardTransactionLK.ID <> Me.CardTransaction2)) Then
            Dim proxy As New CardTransactionProxy
            Dim reply As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(Me.CardTransaction2.Value, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup CardTransaction", reply.ErrorContext, Nothing)
            Else
                Me.m_CardTransaction2_CardTransactionLK = New LKCardTransactionViewModel With {.LKCardTransactionModel = reply.Model}
                RaisePropertyChanged(NameOf(CardTransaction2_CardTransactionLK))
                RaisePropertyChanged(NameOf(CardTransaction2_DisplayName))
                LookupPopulated(NameOf(CardTransaction2_CardTransactionLK))
            End If
        End If

    End Function

    Public Async Function EnsureCardTransaction3_CardTransactionLKLoaded() As Task

        ' Same guard, applied to CardTransaction3 and its cached lookup.
        If Me.CardTransaction3.HasValue AndAlso (m_CardTransaction3_CardTransactionLK Is Nothing OrElse (m_CardTransaction3_CardTransactionLK.ID <> Me.CardTransaction3)) Then
            Dim proxy As New CardTransactionProxy
            Dim reply As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(Me.CardTransaction3.Value, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup CardTransaction", reply.ErrorContext, Nothing)
            Else
                Me.m_CardTransaction3_CardTransactionLK = New LKCardTransactionViewModel With {.LKCardTransactionModel = reply.Model}
                RaisePropertyChanged(NameOf(CardTransaction3_CardTransactionLK))
                RaisePropertyChanged(NameOf(CardTransaction3_DisplayName))
                LookupPopulated(NameOf(CardTransaction3_CardTransactionLK))
            End If
        End If

    End Function

    Public Async Function EnsureCardTransaction4_CardTransactionLKLoaded() As Task

        ' Same guard, applied to CardTransaction4 and its cached lookup.
        If Me.CardTransaction4.HasValue AndAlso (m_CardTransaction4_CardTransactionLK Is Nothing OrElse (m_CardTransaction4_CardTransactionLK.ID <> Me.CardTransaction4)) Then
            Dim proxy As New CardTransactionProxy
            Dim reply As ServerLKModelReplyContext(Of LKCardTransactionModel) = Await proxy.CardTransactionLookupItemAsync(Me.CardTransaction4.Value, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup CardTransaction", reply.ErrorContext, Nothing)
            Else
                Me.m_CardTransaction4_CardTransactionLK = New LKCardTransactionViewModel With {.LKCardTransactionModel = reply.Model}
                RaisePropertyChanged(NameOf(CardTransaction4_CardTransactionLK))
                RaisePropertyChanged(NameOf(CardTransaction4_DisplayName))
                LookupPopulated(NameOf(CardTransaction4_CardTransactionLK))
            End If
        End If

    End Function

#End Region

End Class
