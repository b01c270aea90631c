' Loads and caches lookup view models for the Debtor and Booker keys, each fetched by value
' through a proxy built with UseMaster. Each method skips the server call while its cached
' lookup's ID matches the current key. On success it stores the result, raises change
' notifications and calls LookupPopulated; otherwise it shows an error message.
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModel



    Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task

        ' Loads the debtor lookup as the other activity view models do; a lookup already held for this Debtor is kept.
        If Me.Debtor Is Nothing Then Exit Function
        ' Comparing the cached ID with the current Debtor value makes a changed Debtor force a
        ' fresh fetch, while a failed fetch leaves the older lookup in place.
        If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso Me.m_Debtor_DebtorLK.ID = Me.Debtor.Value Then Exit Function
        Dim oResponse As ServerLKModelReplyContext(Of LKDebtorModel) = Await New DebtorProxy(Me.UseMaster, False).DebtorLookupItemAsync(Me.Debtor.Value)
        If Not oResponse.Success Then
            Call BaseViewModel.DisplayErrorMessage("Lookup Debtor", oResponse.ErrorContext, Nothing)
        Else
            Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = oResponse.Model}
            RaisePropertyChanged("Debtor_DebtorLK")
            Me.LookupPopulated("Debtor_DebtorLK")
        End If

    End Function



    Public Overridable Async Function EnsureBooker_ContactLKLoadedAsync() As Task

        Dim bContactCodeChanged As Boolean
        Dim oSLMRC As ServerLKModelReplyContext(Of LKContactModel)

        If Not (Me.m_Booker_ContactLK Is Nothing) Then
            bContactCodeChanged = (Not (Me.m_Booker_ContactLK.ID = Me.Booker))
            If (bContactCodeChanged) Then
                ' Clearing the cache here means a failed fetch below leaves no lookup at all,
                ' rather than one for the previous Booker.
                Me.m_Booker_ContactLK = Nothing

            Else
                Return

            End If

        End If

        Dim oContactProxy As New ContactProxy(Me.UseMaster, False)
        oSLMRC = Await oContactProxy.ContactLookupItemAsync(Booker.Value)
        If Not (oSLMRC.Success) Then
            DisplayErrorMessage("Lookup Contact",
                                oSLMRC.ErrorContext,
                                Nothing)
        Else
            Me.m_Booker_ContactLK = New LKContactViewModel With {
                .LKContactModel = oSLMRC.Model
            }
            RaisePropertyChanged("Booker_ContactLK")
            ' Booker_DisplayName is raised as well, so bindings to it refresh together with the
            ' lookup.
            RaisePropertyChanged("Booker_DisplayName")
            LookupPopulated("Booker_ContactLK")
        End If

    End Function

End Class
