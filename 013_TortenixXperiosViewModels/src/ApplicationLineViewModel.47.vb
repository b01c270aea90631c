' Five async methods each make sure the lookup view model for one key property matches that key's
' current value. Each method checks its cached m_ field against the key, fetches the record
' through the matching data proxy when they differ, and wraps the returned model in a new LK view
' model. It then raises change notifications for the lookup and display-name properties and calls
' LookupPopulated. Callers should await the matching method before reading a lookup property,
' because a cache miss only reaches the server here.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "Properties"
  Public Async Function EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync() As System.Threading.Tasks.Task
    ' A fetch happens when nothing is cached or the cached ID differs from the key. With a cached
    ' ID of 5 and AuditionTimeSlot 7, 5 = 7 is False, False = False is True, so it refetches. With
    ' 7 and 7, the test is False and the cache is kept.
    If (
        (
          m_AuditionTimeSlot_AuditionTimeSlotLK _
          Is
          Nothing
        ) _
        OrElse
        (
          (
            m_AuditionTimeSlot_AuditionTimeSlotLK.ID _
            =
            AuditionTimeSlot
          ) _
          = _
          False
        )
      ) Then

      ' The proxy passes on this view model's UseMaster setting, so the lookup goes to the same
      ' source as the rest of the record.
      Dim m As New AuditionTimeSlotProxy(Me.UseMaster, False)

      ' AuditionTimeSlot.Value is read, so the key must hold a value whenever a fetch is
      ' attempted.
      Dim replyContext =
      Await m.
      AuditionTimeSlotLookupItemAsync(
        AuditionTimeSlot.Value
      )

      ' On failure the old cached lookup stays in place and no notifications are raised, so a
      ' later call tries the fetch again.
      If Not replyContext.Success Then
        DisplayErrorMessage(
          "Lookup AuditionTimeSlot",
          replyContext.ErrorContext,
          Nothing
        )
        Exit Function
      End If

      ' The cache is replaced with a new view model rather than updated in place, so bindings
      ' re-read both properties below.
      m_AuditionTimeSlot_AuditionTimeSlotLK =
      New LKAuditionTimeSlotViewModel() With
      {
        .LKAuditionTimeSlotModel = replyContext.Model
      }
      RaisePropertyChanged("AuditionTimeSlot_AuditionTimeSlotLK")
      RaisePropertyChanged("AuditionTimeSlot_DisplayName")

      ' LookupPopulated runs only after a successful fetch, and only after both notifications have
      ' been raised.
      LookupPopulated("AuditionTimeSlot_AuditionTimeSlotLK")
    End If

  End Function
  ''' <summary>
  ''' Follows the same pattern for Contact1ID, with its own cache field, so the two contacts are
  ''' refreshed independently.
  ''' </summary>
  Public Async Function EnsureContact1ID_ContactLKLoadedAsync() As System.Threading.Tasks.Task
    If (
        (
          m_Contact1ID_ContactLK _
          Is
          Nothing
        ) _
        OrElse
        (
          (
            m_Contact1ID_ContactLK.ID _
            =
            Contact1ID
          ) _
          = _
          False
        )
      ) Then

      Dim c As New ContactProxy(Me.UseMaster, False)

      Dim replyContext =
      Await c.
      ContactLookupItemAsync(
        Contact1ID.Value
      )

      If Not replyContext.Success Then
        DisplayErrorMessage(
          "Lookup Contact",
          replyContext.ErrorContext,
          Nothing
        )
        ' Leaves m_Contact1ID_ContactLK unchanged when the lookup fails.
        Exit Function
      End If

      m_Contact1ID_ContactLK =
      New LKContactViewModel() With
      {
        .LKContactModel = replyContext.Model
      }
      RaisePropertyChanged("Contact1ID_ContactLK")
      RaisePropertyChanged("Contact1ID_DisplayName")

      LookupPopulated("Contact1ID_ContactLK")
    End If

  End Function
  ''' <summary>
  ''' Follows the same pattern for Contact2ID. It uses a separate ContactProxy and cache, even when
  ''' both contact keys are equal.
  ''' </summary>
  Public Async Function EnsureContact2ID_ContactLKLoadedAsync() As System.Threading.Tasks.Task
    If (
        (
          m_Contact2ID_ContactLK _
          Is
          Nothing
        ) _
        OrElse
        (
          (
            m_Contact2ID_ContactLK.ID _
            =
            Contact2ID
          ) _
          = _
          False
        )
      ) Then

      Dim c As New ContactProxy(Me.UseMaster, False)

      Dim replyContext =
      Await c.
      ContactLookupItemAsync(
        Contact2ID.Value
      )

      If Not replyContext.Success Then
        DisplayErrorMessage(
          "Lookup Contact",
          replyContext.ErrorContext,
          Nothing
        )
        ' A failed lookup leaves the previous Contact2ID lookup and its display name in place.
        Exit Function
      End If

      m_Contact2ID_ContactLK =
      New LKContactViewModel() With
      {
        .LKContactModel = replyContext.Model
      }
      RaisePropertyChanged("Contact2ID_ContactLK")
      RaisePropertyChanged("Contact2ID_DisplayName")

      LookupPopulated("Contact2ID_ContactLK")
    End If

  End Function
  ''' <summary>
  ''' Follows the same pattern for InvoiceLineTransID, resolved through DLInvoiceLineProxy.
  ''' </summary>
  Public Async Function EnsureInvoiceLineTransID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
    If (
        (
          m_InvoiceLineTransID_DLInvoiceLineLK _
          Is
          Nothing
        ) _
        OrElse
        (
          (
            m_InvoiceLineTransID_DLInvoiceLineLK.ID _
            =
            InvoiceLineTransID
          ) _
          = _
          False
        )
      ) Then

      Dim d As New DLInvoiceLineProxy(Me.UseMaster, False)

      Dim replyContext =
      Await d.
      DLInvoiceLineLookupItemAsync(
        InvoiceLineTransID.Value
      )

      If Not replyContext.Success Then
        DisplayErrorMessage(
          "Lookup DLInvoiceLine",
          replyContext.ErrorContext,
          Nothing
        )
        Exit Function
      End If

      m_InvoiceLineTransID_DLInvoiceLineLK =
      New LKDLInvoiceLineViewModel() With
      {
        .LKDLInvoiceLineModel = replyContext.Model
      }
      ' The display-name notification uses the key's name, InvoiceLineTransID_DisplayName, not the
      ' DLInvoiceLine type name.
      RaisePropertyChanged("InvoiceLineTransID_DLInvoiceLineLK")
      RaisePropertyChanged("InvoiceLineTransID_DisplayName")

      LookupPopulated("InvoiceLineTransID_DLInvoiceLineLK")
    End If

  End Function
  ''' <summary>
  ''' Follows the same pattern for ExamSessionTimeSlot, resolved through ExamSessionTimeSlotProxy.
  ''' </summary>
  Public Async Function EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync() As System.Threading.Tasks.Task
    If (
        (
          m_ExamSessionTimeSlot_ExamSessionTimeSlotLK _
          Is
          Nothing
        ) _
        OrElse
        (
          (
            m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID _
            =
            ExamSessionTimeSlot
          ) _
          = _
          False
        )
      ) Then

      ' The local e holds the proxy for the lookup call below.
      Dim e As New ExamSessionTimeSlotProxy(Me.UseMaster, False)

      Dim replyContext =
      Await e.
      ExamSessionTimeSlotLookupItemAsync(
        ExamSessionTimeSlot.Value
      )

      If Not replyContext.Success Then
        DisplayErrorMessage(
          "Lookup ExamSessionTimeSlot",
          replyContext.ErrorContext,
          Nothing
        )
        Exit Function
      End If

      m_ExamSessionTimeSlot_ExamSessionTimeSlotLK =
      New LKExamSessionTimeSlotViewModel() With
      {
        .LKExamSessionTimeSlotModel = replyContext.Model
      }
      RaisePropertyChanged("ExamSessionTimeSlot_ExamSessionTimeSlotLK")
      RaisePropertyChanged("ExamSessionTimeSlot_DisplayName")

      ' Reports the lookup property's name, matching the first notification above.
      LookupPopulated("ExamSessionTimeSlot_ExamSessionTimeSlotLK")
    End If

  End Function
#End Region

End Class
