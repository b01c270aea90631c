' Loads, on demand, the contact activity item lookup behind three nullable keys on a card schedule
' line: the third and fourth failed-transaction emails and the success email. Each method fetches
' through a new ContactActivityItemProxy only when its key is set and the cached lookup is missing
' or holds another ID, so repeat calls for an unchanged key make no server call. A successful
' reply replaces that method's own cached field, raises change notifications, then calls
' LookupPopulated. A failed reply shows an error and leaves the cache alone.
Imports System

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class CardScheduleLineViewModel
  Inherits ListModifyItemBaseViewModel

  Public Async Function EnsureCardTransaction3FailedEmail_ContactActivityItemLKLoaded() As Task
    ' The key is nullable and read with .Value below, so with no key the load is skipped and any
    ' cached lookup is kept.
    If Me.CardTransaction3FailedEmail.HasValue AndAlso ((Me.m_CardTransaction3FailedEmail_ContactActivityItemLK Is Nothing) OrElse (Me.m_CardTransaction3FailedEmail_ContactActivityItemLK.ID <> Me.CardTransaction3FailedEmail)) Then
      Dim CardTransaction3FailedEmail_ContactActivityItemProxy As New ContactActivityItemProxy
      Dim CardTransaction3FailedEmail_ContactActivityItemResults As ServerLKModelReplyContext(Of LKContactActivityItemModel)

      CardTransaction3FailedEmail_ContactActivityItemResults = Await CardTransaction3FailedEmail_ContactActivityItemProxy.ContactActivityItemLookupItemAsync(Me.CardTransaction3FailedEmail.Value, False)


      ' Exiting here happens before the cached field is touched, so the old lookup (or Nothing)
      ' stays, no change events fire, and a later call retries because the ID check still fails.
      If Not CardTransaction3FailedEmail_ContactActivityItemResults.Success Then
        DisplayErrorMessage("Lookup ContactActivityItem", CardTransaction3FailedEmail_ContactActivityItemResults.ErrorContext)
        Exit Function
      End If

      ' The field is set before notifying so handlers reading the lookup property see the new
      ' item; its ID now matches the key, making later calls no-ops until the key changes.
      Me.m_CardTransaction3FailedEmail_ContactActivityItemLK = New LKContactActivityItemViewModel With {.LKContactActivityItemModel = CardTransaction3FailedEmail_ContactActivityItemResults.Model}
      Me.RaisePropertyChanged("CardTransaction3FailedEmail_ContactActivityItemLK")

      Me.RaisePropertyChanged("CardTransaction3FailedEmail_DisplayName")

      ' LookupPopulated runs last, after both notifications, and gets the lookup property name
      ' rather than the key name.
      Me.LookupPopulated("CardTransaction3FailedEmail_ContactActivityItemLK")

    End If
  End Function

  Public Async Function EnsureCardTransaction4FailedEmail_ContactActivityItemLKLoaded() As Task
    ' Same test as above: with key 7 and a cached ID of 7 nothing loads, while key 8 against
    ' cached ID 7 loads again.
    If Me.CardTransaction4FailedEmail.HasValue AndAlso ((Me.m_CardTransaction4FailedEmail_ContactActivityItemLK Is Nothing) OrElse (Me.m_CardTransaction4FailedEmail_ContactActivityItemLK.ID <> Me.CardTransaction4FailedEmail)) Then
      Dim CardTransaction4FailedEmail_ContactActivityItemProxy As New ContactActivityItemProxy
      Dim CardTransaction4FailedEmail_ContactActivityItemResults As ServerLKModelReplyContext(Of LKContactActivityItemModel)

      CardTransaction4FailedEmail_ContactActivityItemResults = Await CardTransaction4FailedEmail_ContactActivityItemProxy.ContactActivityItemLookupItemAsync(Me.CardTransaction4FailedEmail.Value, False)


      ' On failure the fourth-email cache keeps its earlier value and nothing is notified.
      If Not CardTransaction4FailedEmail_ContactActivityItemResults.Success Then
        DisplayErrorMessage("Lookup ContactActivityItem", CardTransaction4FailedEmail_ContactActivityItemResults.ErrorContext)
        Exit Function
      End If

      Me.m_CardTransaction4FailedEmail_ContactActivityItemLK = New LKContactActivityItemViewModel With {.LKContactActivityItemModel = CardTransaction4FailedEmail_ContactActivityItemResults.Model}
      Me.RaisePropertyChanged("CardTransaction4FailedEmail_ContactActivityItemLK")

      Me.RaisePropertyChanged("CardTransaction4FailedEmail_DisplayName")

      Me.LookupPopulated("CardTransaction4FailedEmail_ContactActivityItemLK")

    End If
  End Function

  Public Async Function EnsureCardTransactionSuccessEmail_ContactActivityItemLKLoaded() As Task
    ' With no success-email key, loading is skipped and any cached item is kept.
    If Me.CardTransactionSuccessEmail.HasValue AndAlso ((Me.m_CardTransactionSuccessEmail_ContactActivityItemLK Is Nothing) OrElse (Me.m_CardTransactionSuccessEmail_ContactActivityItemLK.ID <> Me.CardTransactionSuccessEmail)) Then
      Dim CardTransactionSuccessEmail_ContactActivityItemProxy As New ContactActivityItemProxy
      Dim CardTransactionSuccessEmail_ContactActivityItemResults As ServerLKModelReplyContext(Of LKContactActivityItemModel)

      CardTransactionSuccessEmail_ContactActivityItemResults = Await CardTransactionSuccessEmail_ContactActivityItemProxy.ContactActivityItemLookupItemAsync(Me.CardTransactionSuccessEmail.Value, False)


      If Not CardTransactionSuccessEmail_ContactActivityItemResults.Success Then
        DisplayErrorMessage("Lookup ContactActivityItem", CardTransactionSuccessEmail_ContactActivityItemResults.ErrorContext)
        Exit Function
      End If

      Me.m_CardTransactionSuccessEmail_ContactActivityItemLK = New LKContactActivityItemViewModel With {.LKContactActivityItemModel = CardTransactionSuccessEmail_ContactActivityItemResults.Model}
      Me.RaisePropertyChanged("CardTransactionSuccessEmail_ContactActivityItemLK")

      Me.RaisePropertyChanged("CardTransactionSuccessEmail_DisplayName")

      Me.LookupPopulated("CardTransactionSuccessEmail_ContactActivityItemLK")

    End If
  End Function


End Class
