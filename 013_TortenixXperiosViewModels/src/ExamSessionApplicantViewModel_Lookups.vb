' Loads and caches lookup view models for the applicant's related records, and holds the
' applicant's related invoice list. Each Ensure method reloads only when the cached lookup is
' missing or its ID differs from the field. On a successful fetch it wraps the returned model in a
' new lookup view model, raises change notifications for the lookup and its display name, and then
' calls LookupPopulated. On a failed fetch it shows an error and leaves the cache as it was. The
' Load methods simply await the matching Ensure method.
Option Explicit On

Imports Tortenix.Xperios.Models

Partial Public Class ExamSessionApplicantViewModel

#Region "Looked Up By (Booker_ContactLK)"
  Public Async Function EnsureBooker_ContactLKLoadedAsync() As System.Threading.Tasks.Task
    ' Skips the fetch when a cached lookup exists and ID <> Booker is not True. For example,
    ' cached ID 5 with Booker 5 exits, while Booker 7 reloads. If either value is Nothing, the
    ' comparison is Nothing, GetValueOrDefault gives False, and the method exits. When no lookup
    ' is cached, Booker must have a value for the .Value call below.
    If Me.m_Booker_ContactLK IsNot Nothing AndAlso Not (Me.m_Booker_ContactLK.ID <> Me.Booker).GetValueOrDefault() Then Exit Function
    Dim contact_contactproxy As New DataProxy.ContactProxy(Me.UseMaster, False)
    ' Better practice to get the ENTIRE record from the related 'post' table.
    Dim contact_lkcontact_modelreplycontext As ServerLKModelReplyContext(Of LKContactModel) = Await contact_contactproxy.ContactLookupItemAsync(Me.Booker.Value)

    ' On failure the error is displayed and m_Booker_ContactLK keeps its previous instance.
    If Not contact_lkcontact_modelreplycontext.Success Then
      ' Failed to lookup contact.  Report error.
      DisplayErrorMessage("Lookup Contact", contact_lkcontact_modelreplycontext.ErrorContext, Nothing)
    Else
      ' A new view model replaces the cached one instead of updating it. Both property names are
      ' raised so that bindings on the lookup and on the display name refresh, and LookupPopulated
      ' runs only after those notifications.
      Me.m_Booker_ContactLK = New LKContactViewModel
      Me.m_Booker_ContactLK.LKContactModel = contact_lkcontact_modelreplycontext.Model
      Me.RaisePropertyChanged("Booker_ContactLK")
      Me.RaisePropertyChanged("Booker_DisplayName")
      Me.LookupPopulated("Booker_ContactLK")
    End If

  End Function
#End Region

#Region "Looked Up By (Debtor_DebtorLK)"
Private m_Debtor_DebtorLK As LKDebtorViewModel
  Public Property Debtor_DebtorLK() As LKDebtorViewModel
    Get
      ' We cache the lookup and only re-load it if the lookup's ID is not equal to the field ID.
      Return Me.m_Debtor_DebtorLK
    End Get
    Set(ByVal Value As LKDebtorViewModel)

      ' Assigning the same instance again is ignored, so no duplicate change notifications are
      ' raised.
      If Me.m_Debtor_DebtorLK Is Value Then Exit Property
      Me.m_Debtor_DebtorLK = Value
      Me.RaisePropertyChanged("Debtor_DebtorLK")
      Me.RaisePropertyChanged("Debtor_DisplayName")

    End Set
  End Property

Public Async Function EnsureDebtor_DebtorLKLoadedAsync() As System.Threading.Tasks.Task
  ' Uses the same skip rule as the booker lookup: an existing cache whose ID matches Debtor, or a
  ' comparison involving Nothing, returns without a server call.
  If Me.m_Debtor_DebtorLK IsNot Nothing AndAlso Not (Me.m_Debtor_DebtorLK.ID <> Me.Debtor).GetValueOrDefault() Then Return
  Dim debtor_debtorproxy As New DataProxy.DebtorProxy(Me.UseMaster, False)
  ' Better practice to get the ENTIRE record from the related 'post' table.
  Dim debtor_lkdebtor_context As ServerLKModelReplyContext(Of LKDebtorModel) = Await debtor_debtorproxy.DebtorLookupItemAsync(Me.Debtor.Value)
  If Not debtor_lkdebtor_context.Success Then
    ' Failed to lookup debtor.  Report error.
    DisplayErrorMessage("Lookup Debtor", debtor_lkdebtor_context.ErrorContext, Nothing)
  Else
    Me.m_Debtor_DebtorLK = New LKDebtorViewModel
    Me.m_Debtor_DebtorLK.LKDebtorModel = debtor_lkdebtor_context.Model
    Me.RaisePropertyChanged("Debtor_DebtorLK")
    Me.RaisePropertyChanged("Debtor_DisplayName")
    Me.LookupPopulated("Debtor_DebtorLK")
  End If
End Function
#End Region

#Region "Looked Up By (InvoiceTransID_DLInvoiceLK)"
Public m_InvoiceTransID_DLInvoiceLK As LKDLInvoiceViewModel

  Public Async Function LoadInvoiceTransID_DLInvoiceLKAsync() As System.Threading.Tasks.Task
    Await Me.EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()
  End Function

  ''' <summary>
  ''' Loads the invoice behind InvoiceTransID. Does nothing without an invoice; on failure the
  ''' cached lookup stays as it was.
  ''' </summary>
  Public Async Function EnsureInvoiceTransID_DLInvoiceLKLoadedAsync() As System.Threading.Tasks.Task
    If Me.InvoiceTransID Is Nothing Then Return
    Dim LK As New LKDLInvoiceViewModel
    ' No ID comparison is made here, so every call fetches again. The result is assigned through
    ' the property only when the load succeeds.
    If (Await LK.EnsureItemLoadedAsync(Me.InvoiceTransID.Value)).Success Then Me.InvoiceTransID_DLInvoiceLK = LK
  End Function
#End Region

#Region "Looked Up By (ExamSessionGrade_ExamSessionGradeLK)"
  Private m_ExamSessionGrade_ExamSessionGradeLK As LKExamSessionGradeViewModel

  ''' <summary>
  ''' Wrappers like this one exist only to await the matching Ensure method.
  ''' </summary>
  Public Async Function LoadExamSessionGrade_ExamSessionGradeLKAsync() As System.Threading.Tasks.Task
    Await Me.EnsureExamSessionGrade_ExamSessionGradeLKLoadedAsync()
  End Function

#End Region

#Region "Looked Up By (ExamSessionTimeSlot_ExamSessionTimeSlotLK)"
  Private m_ExamSessionTimeSlot_ExamSessionTimeSlotLK As LKExamSessionTimeSlotViewModel

  Public Async Function LoadExamSessionTimeSlot_ExamSessionTimeSlotLKAsync() As System.Threading.Tasks.Task
    Await Me.EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync()
  End Function

#End Region

#Region "Looked Up By (PupilID_PupilLK)"
  Private m_PupilID_PupilLK As LKPupilViewModel

  Public Async Function LoadPupilID_PupilLKAsync() As System.Threading.Tasks.Task
    Await Me.EnsurePupilID_PupilLKLoadedAsync()
  End Function

#End Region

#Region "Related Invoices"
' This manages the loading and storage of the invoices for the exam session applicant.

Public m_RelatedInvoices As ObjectModel.ObservableCollection(Of IContactLedgerViewModel)
  Public Property RelatedInvoices As ObjectModel.ObservableCollection(Of IContactLedgerViewModel)
    Get
      Return Me.m_RelatedInvoices
    End Get
    Set(ByVal value As ObjectModel.ObservableCollection(Of IContactLedgerViewModel))
      ' Replacing the collection with the same instance raises no notification.
      If Me.m_RelatedInvoices Is value Then Exit Property
      Me.m_RelatedInvoices = value
      Me.RaisePropertyChanged(NameOf(RelatedInvoices))
    End Set
  End Property

  ''' <summary>
  ''' RelatedInvoices must be set by the time the load returns. The first invoice becomes the parent
  ''' collection's current ledger item, and an empty list sets it to Nothing, clearing the
  ''' selection.
  ''' </summary>
  Public Async Function LoadRelatedInvoicesAsync() As Task
    Await Me.LoadLookupDLInvoiceAsync()
    Me.ParentCollection.ContactLedgerViewModelCollection.CurrentListViewModel = Me.RelatedInvoices.FirstOrDefault
  End Function

#End Region

End Class
