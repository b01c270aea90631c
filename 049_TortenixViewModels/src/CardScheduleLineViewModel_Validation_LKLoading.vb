' Loads lookup view models on demand for four nullable ID properties of a card schedule line, and
' is compiled only when APP_TYPE is not LIVE_DESKTOP_ADMIN. Each Ensure method checks its own
' cached lookup field against the current ID and calls the matching data proxy only when the cache
' is empty or stale. On success it wraps the reply model, raises change notifications and then
' calls LookupPopulated. The methods share no state with one another and may be awaited in any
' order.
Imports Tortenix.Models

Partial Public Class CardScheduleLineViewModel

#If APP_TYPE <> "LIVE_DESKTOP_ADMIN" Then

#Region "CardTransaction Lookup properties"

#Region "CardTransactionManual ..."

#Region "CardTransactionLK"

  ''' <summary>
  ''' Await this before reading CardTransactionManual_CardTransactionLK, because the cached field is
  ''' filled only here and only after the reply arrives.
  ''' </summary>
  Async Function EnsureCardTransactionManual_CardTransactionLKLoaded() As Task

    ' If CardTransactionManual has no value, the lookup is skipped, so an existing cached entry is
    ' kept.
    If Me.CardTransactionManual.HasValue AndAlso (Me.m_CardTransactionManual_CardTransactionLK Is Nothing OrElse Me.m_CardTransactionManual_CardTransactionLK.ID <> Me.CardTransactionManual) Then
      ' For example, with CardTransactionManual = 42 and a cached ID of 17 the lookup is fetched
      ' again; with a cached ID of 42 nothing runs and no notifications are raised.
      Dim client As New DataProxy.CardTransactionProxy
      Dim reply = Await client.CardTransactionLookupItemAsync(Me.CardTransactionManual.Value, False)
      If reply.Success = False Then
        ' On failure the stale or empty cache is left as it was, so a later call retries the same
        ' lookup.
        DisplayErrorMessage("Lookup CardTransaction", reply.ErrorContext, Nothing)
      Else
        ' The field is assigned before any notification so that handlers reading the lookup or the
        ' display name see the new model.
        Me.m_CardTransactionManual_CardTransactionLK = New LKCardTransactionViewModel With {.LKCardTransactionModel = reply.Model}
        Me.RaisePropertyChanged("CardTransactionManual_CardTransactionLK")
        ' The display name is raised with the lookup so that bindings on either one refresh from
        ' the same reply.
        Me.RaisePropertyChanged("CardTransactionManual_DisplayName")
        ' LookupPopulated runs last, after both notifications, and is passed the lookup property's
        ' name.
        Me.LookupPopulated("CardTransactionManual_CardTransactionLK")
      End If
    End If

  End Function

#End Region

#End Region

#Region "CardTransactionNoticeEmail ..."

#Region "ContactActivityItemLK"

  Async Function EnsureCardTransactionNoticeEmail_ContactActivityItemLKLoaded() As Task

    ' The same rule holds here: no ID means no call, and a cached item whose ID matches is reused.
    If Me.CardTransactionNoticeEmail.HasValue AndAlso (Me.m_CardTransactionNoticeEmail_ContactActivityItemLK Is Nothing OrElse Me.m_CardTransactionNoticeEmail_ContactActivityItemLK.ID <> Me.CardTransactionNoticeEmail) Then
      Dim client As New DataProxy.ContactActivityItemProxy
      Dim reply = Await client.ContactActivityItemLookupItemAsync(Me.CardTransactionNoticeEmail.Value, False)
      If reply.Success = False Then
        ' On an error the existing cached ContactActivityItem lookup is kept as it was.
        DisplayErrorMessage("Lookup ContactActivityItem", reply.ErrorContext, Nothing)
      Else
        Me.m_CardTransactionNoticeEmail_ContactActivityItemLK = New LKContactActivityItemViewModel With {.LKContactActivityItemModel = reply.Model}
        Me.RaisePropertyChanged("CardTransactionNoticeEmail_ContactActivityItemLK")
        Me.RaisePropertyChanged("CardTransactionNoticeEmail_DisplayName")
        Me.LookupPopulated("CardTransactionNoticeEmail_ContactActivityItemLK")
      End If
    End If

  End Function

#End Region

#End Region

#Region "CardTransaction1FailedEmail ..."

#Region "ContactActivityItemLK"

  Async Function EnsureCardTransaction1FailedEmail_ContactActivityItemLKLoaded() As Task

    ' This uses the same ContactActivityItem proxy as the notice email, but it caches into its own
    ' field, so the two IDs are checked independently.
    If Me.CardTransaction1FailedEmail.HasValue AndAlso (Me.m_CardTransaction1FailedEmail_ContactActivityItemLK Is Nothing OrElse Me.m_CardTransaction1FailedEmail_ContactActivityItemLK.ID <> Me.CardTransaction1FailedEmail) Then
      Dim client As New DataProxy.ContactActivityItemProxy
      Dim reply = Await client.ContactActivityItemLookupItemAsync(Me.CardTransaction1FailedEmail.Value, False)
      If reply.Success = False Then
        DisplayErrorMessage("Lookup ContactActivityItem", reply.ErrorContext, Nothing)
      Else
        Me.m_CardTransaction1FailedEmail_ContactActivityItemLK = New LKContactActivityItemViewModel With {.LKContactActivityItemModel = reply.Model}
        Me.RaisePropertyChanged("CardTransaction1FailedEmail_ContactActivityItemLK")
        Me.RaisePropertyChanged("CardTransaction1FailedEmail_DisplayName")
        Me.LookupPopulated("CardTransaction1FailedEmail_ContactActivityItemLK")
      End If
    End If

  End Function

#End Region

#End Region

#Region "CardTransaction2FailedEmail ..."

#Region "ContactActivityItemLK"

  Async Function EnsureCardTransaction2FailedEmail_ContactActivityItemLKLoaded() As Task

    ' This is checked separately from the 1FailedEmail lookup, so equal IDs still produce two
    ' proxy calls when neither cache holds a match.
    If Me.CardTransaction2FailedEmail.HasValue AndAlso (Me.m_CardTransaction2FailedEmail_ContactActivityItemLK Is Nothing OrElse Me.m_CardTransaction2FailedEmail_ContactActivityItemLK.ID <> Me.CardTransaction2FailedEmail) Then
      Dim client As New DataProxy.ContactActivityItemProxy
      Dim reply = Await client.ContactActivityItemLookupItemAsync(Me.CardTransaction2FailedEmail.Value, False)
      If reply.Success = False Then
        DisplayErrorMessage("Lookup ContactActivityItem", reply.ErrorContext, Nothing)
      Else
        Me.m_CardTransaction2FailedEmail_ContactActivityItemLK = New LKContactActivityItemViewModel With {.LKContactActivityItemModel = reply.Model}
        Me.RaisePropertyChanged("CardTransaction2FailedEmail_ContactActivityItemLK")
        Me.RaisePropertyChanged("CardTransaction2FailedEmail_DisplayName")
        ' As in the other methods, this runs only after a successful reply, never on the error
        ' path.
        Me.LookupPopulated("CardTransaction2FailedEmail_ContactActivityItemLK")
      End If
    End If

  End Function

#End Region

#End Region

#End Region

#End If

End Class
