' Fetches lookup items for a group member's debtor and its six term invoice-line references from
' the server, and caches each one in its own field on the view model. Each Lookup method follows
' the same steps: skip if the cached item already matches the current ID, call the proxy, report
' any failure, then store the result, raise change notifications and call LookupPopulated. The
' cached fields are shared with the rest of the partial class, which exposes them through the
' matching LK and DisplayName properties. EnsureDebtor_DebtorLKLoadedAsync is the public entry
' point shown here for the debtor lookup.
#Region "  Imports  "

Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Utilities

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.TransferHelpers

#End Region
Partial Public Class GroupMemberViewModel

  ''' <summary>
  ''' Loads the debtor lookup for Debtor; with no debtor set there is nothing to load.
  ''' </summary>
  Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As Task
    ' The HasValue guard matters because LookupDebtor reads Debtor.Value when nothing is cached,
    ' and Value on an empty nullable throws.
    If Me.Debtor.HasValue Then Await Me.LookupDebtor(Me.Debtor.Value)
  End Function

  ''' <summary>
  ''' Fetches the debtor lookup item for the current Debtor property and caches it in
  ''' m_Debtor_DebtorLK.
  ''' </summary>
  Protected Async Function LookupDebtor(ByVal DebtorID As Guid) As Task
    ' The ID comparison is lifted to a nullable Boolean. If the cached ID is A and Debtor is A, it
    ' yields False, so the method returns. If Debtor is B, it yields True and the item is
    ' refetched. If Debtor is Nothing, it yields Nothing, which GetValueOrDefault turns into
    ' False, so an existing cached item is kept.
    If Not Me.m_Debtor_DebtorLK Is Nothing _
   AndAlso Not (Me.m_Debtor_DebtorLK.ID <> Me.Debtor).GetValueOrDefault() Then
      Return
    End If

    ' A new proxy is created on every call and takes the view model's UseMaster setting.
    Dim DDL As DebtorProxy = New DebtorProxy(Me.UseMaster, False)
    ' The request uses the Debtor property itself, so the fetched item always matches the ID that
    ' the cache check compared against.
    Dim ReplyContext As ServerLKModelReplyContext(Of LKDebtorModel) = Await DDL.DebtorLookupItemAsync(Me.Debtor.Value)
    ' On failure the error is shown to the user, and the previous cached item and property values
    ' stay unchanged, with no notifications raised.
    If Not ReplyContext.Success Then
      BaseViewModel.DisplayErrorMessage("Lookup Debtor", ReplyContext.ErrorContext, Nothing)
      Return
    End If

    ' The field is set before the notifications so that handlers which read Debtor_DebtorLK or
    ' Debtor_DisplayName see the new item.
    Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = ReplyContext.Model}
    RaisePropertyChanged(NameOf(Debtor_DebtorLK))
    RaisePropertyChanged(NameOf(Debtor_DisplayName))

    ' Called only after a successful fetch and after both notifications have been raised.
    LookupPopulated(NameOf(Debtor_DebtorLK))

  End Function


  ''' <summary>
  ''' Same cache, fetch, notify sequence as LookupDebtor, but keyed on Term1InvoiceLineID and stored
  ''' in m_Term1InvoiceLineID_DLInvoiceLineLK.
  ''' </summary>
  Protected Async Function LookupTerm1InvoiceLine(ByVal InvLineID As Guid) As Task
    ' If the cached line has ID X and Term1InvoiceLineID is X or Nothing, the method returns
    ' early. Any other ID triggers a new fetch.
    If Not Me.m_Term1InvoiceLineID_DLInvoiceLineLK Is Nothing _
   AndAlso Not (Me.m_Term1InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term1InvoiceLineID).GetValueOrDefault() Then
      Return
    End If

    Dim DLIL As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
    ' When nothing is cached, this reads Term1InvoiceLineID.Value, so callers need that property
    ' set first.
    Dim ReplyContext As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await DLIL.DLInvoiceLineLookupItemAsync(Me.Term1InvoiceLineID.Value)
    If Not ReplyContext.Success Then
      BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", ReplyContext.ErrorContext, Nothing)
      Return
    End If

    ' The new item replaces any earlier cached line for this term, then both dependent properties
    ' are notified.
    Me.m_Term1InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = ReplyContext.Model}
    RaisePropertyChanged(NameOf(Term1InvoiceLineID_DLInvoiceLineLK))
    RaisePropertyChanged(NameOf(Term1InvoiceLineID_DisplayName))

    LookupPopulated(NameOf(Term1InvoiceLineID_DLInvoiceLineLK))

  End Function


  ''' <summary>
  ''' Term2 variant: keyed on Term2InvoiceLineID and cached in m_Term2InvoiceLineID_DLInvoiceLineLK,
  ''' with the same early return and precondition.
  ''' </summary>
  Protected Async Function LookupTerm2InvoiceLine(ByVal InvLineID As Guid) As Task
    If Not Me.m_Term2InvoiceLineID_DLInvoiceLineLK Is Nothing _
   AndAlso Not (Me.m_Term2InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term2InvoiceLineID).GetValueOrDefault() Then
      Return
    End If

    Dim DLIL As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
    Dim ReplyContext As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await DLIL.DLInvoiceLineLookupItemAsync(Me.Term2InvoiceLineID.Value)
    If Not ReplyContext.Success Then
      BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", ReplyContext.ErrorContext, Nothing)
      Return
    End If

    Me.m_Term2InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = ReplyContext.Model}
    RaisePropertyChanged(NameOf(Term2InvoiceLineID_DLInvoiceLineLK))
    RaisePropertyChanged(NameOf(Term2InvoiceLineID_DisplayName))

    LookupPopulated(NameOf(Term2InvoiceLineID_DLInvoiceLineLK))

  End Function


  ''' <summary>
  ''' Term3 variant of the same cache and fetch sequence, keyed on Term3InvoiceLineID.
  ''' </summary>
  Protected Async Function LookupTerm3InvoiceLine(ByVal InvLineID As Guid) As Task
    If Not Me.m_Term3InvoiceLineID_DLInvoiceLineLK Is Nothing _
   AndAlso Not (Me.m_Term3InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term3InvoiceLineID).GetValueOrDefault() Then
      Return
    End If

    Dim DLIL As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
    Dim ReplyContext As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await DLIL.DLInvoiceLineLookupItemAsync(Me.Term3InvoiceLineID.Value)
    If Not ReplyContext.Success Then
      BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", ReplyContext.ErrorContext, Nothing)
      Return
    End If

    Me.m_Term3InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = ReplyContext.Model}
    RaisePropertyChanged(NameOf(Term3InvoiceLineID_DLInvoiceLineLK))
    RaisePropertyChanged(NameOf(Term3InvoiceLineID_DisplayName))

    LookupPopulated(NameOf(Term3InvoiceLineID_DLInvoiceLineLK))

  End Function


  ''' <summary>
  ''' Term4 variant, keyed on Term4InvoiceLineID and cached in its own field.
  ''' </summary>
  Protected Async Function LookupTerm4InvoiceLine(ByVal InvLineID As Guid) As Task
    If Not Me.m_Term4InvoiceLineID_DLInvoiceLineLK Is Nothing _
   AndAlso Not (Me.m_Term4InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term4InvoiceLineID).GetValueOrDefault() Then
      Return
    End If

    Dim DLIL As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
    Dim ReplyContext As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await DLIL.DLInvoiceLineLookupItemAsync(Me.Term4InvoiceLineID.Value)
    If Not ReplyContext.Success Then
      BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", ReplyContext.ErrorContext, Nothing)
      Return
    End If

    Me.m_Term4InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = ReplyContext.Model}
    RaisePropertyChanged(NameOf(Term4InvoiceLineID_DLInvoiceLineLK))
    RaisePropertyChanged(NameOf(Term4InvoiceLineID_DisplayName))

    LookupPopulated(NameOf(Term4InvoiceLineID_DLInvoiceLineLK))

  End Function


  ''' <summary>
  ''' Term5 variant; a failed fetch leaves m_Term5InvoiceLineID_DLInvoiceLineLK as it was.
  ''' </summary>
  Protected Async Function LookupTerm5InvoiceLine(ByVal InvLineID As Guid) As Task
    If Not Me.m_Term5InvoiceLineID_DLInvoiceLineLK Is Nothing _
   AndAlso Not (Me.m_Term5InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term5InvoiceLineID).GetValueOrDefault() Then
      Return
    End If

    Dim DLIL As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
    Dim ReplyContext As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await DLIL.DLInvoiceLineLookupItemAsync(Me.Term5InvoiceLineID.Value)
    If Not ReplyContext.Success Then
      BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", ReplyContext.ErrorContext, Nothing)
      Return
    End If

    Me.m_Term5InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = ReplyContext.Model}
    RaisePropertyChanged(NameOf(Term5InvoiceLineID_DLInvoiceLineLK))
    RaisePropertyChanged(NameOf(Term5InvoiceLineID_DisplayName))

    LookupPopulated(NameOf(Term5InvoiceLineID_DLInvoiceLineLK))

  End Function


  ''' <summary>
  ''' Term6 variant, keyed on Term6InvoiceLineID; it reads Term6InvoiceLineID.Value when nothing is
  ''' cached.
  ''' </summary>
  Protected Async Function LookupTerm6InvoiceLine(ByVal InvLineID As Guid) As Task
    If Not Me.m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing _
   AndAlso Not (Me.m_Term6InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term6InvoiceLineID).GetValueOrDefault() Then
      Return
    End If

    Dim DLIL As DLInvoiceLineProxy = New DLInvoiceLineProxy(Me.UseMaster, False)
    Dim ReplyContext As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await DLIL.DLInvoiceLineLookupItemAsync(Me.Term6InvoiceLineID.Value)
    If Not ReplyContext.Success Then
      BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", ReplyContext.ErrorContext, Nothing)
      Return
    End If

    Me.m_Term6InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = ReplyContext.Model}
    RaisePropertyChanged(NameOf(Term6InvoiceLineID_DLInvoiceLineLK))
    RaisePropertyChanged(NameOf(Term6InvoiceLineID_DisplayName))

    ' As in the other lookups, LookupPopulated receives the name of the LK property that was just
    ' filled.
    LookupPopulated(NameOf(Term6InvoiceLineID_DLInvoiceLineLK))

  End Function

End Class
