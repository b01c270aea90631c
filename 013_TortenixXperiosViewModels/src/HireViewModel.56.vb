' Fills the cached lookup objects behind a hire's foreign keys: three term invoice lines, the
' hires it was transferred and progressed from, and its pupil. Each change handler asks a server
' proxy for the lookup item only when no lookup is cached or the cached one's ID differs from the
' current key. On success it wraps the reply model in a lookup view model and stores it in the
' backing field. It then raises change notifications for the lookup and its display name, and
' calls LookupPopulated. The load and ensure helpers await these handlers so callers can be sure a
' lookup is present before reading it.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ClientServices

#End Region

#Region "Hire ViewModel "

Partial Public Class HireViewModel

#Region " Overloaded Properties "

  ''' <summary>
  ''' Fetches the term 4 invoice line for Term4InvoiceLineID, reusing the cached lookup when it
  ''' already matches so no server round trip is made.
  ''' </summary>
  Private Async Function OnTerm4InvoiceLineIDChanged() As Task
    If Me.m_Term4InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse Me.m_Term4InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term4InvoiceLineID Then
      Dim Proxy As New DataProxy.DLInvoiceLineProxy(Me.UseMaster, False)
      ' Reads the key's Value, so the key must hold a value whenever this line is reached.
      Dim LookupReply As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await Proxy.DLInvoiceLineLookupItemAsync(Me.Term4InvoiceLineID.Value)
      ' On failure the error is shown and the earlier cached lookup, if any, is kept, so no change
      ' notifications are raised.
      If Not LookupReply.Success Then
        BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", LookupReply.ErrorContext, Nothing)
      Else
        Me.m_Term4InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = LookupReply.Model}
        ' The lookup and the display name derived from it are both announced, so bindings on
        ' either refresh, before LookupPopulated is told which lookup was filled.
        RaisePropertyChanged("Term4InvoiceLineID_DLInvoiceLineLK")
        RaisePropertyChanged("Term4InvoiceLineID_DisplayName")
        LookupPopulated("Term4InvoiceLineID_DLInvoiceLineLK")
      End If
    End If
  End Function

  ''' <summary>
  ''' Same cache check, fetch and notify sequence as the term 4 handler, applied to
  ''' Term5InvoiceLineID and its backing field.
  ''' </summary>
  Private Async Function OnTerm5InvoiceLineIDChanged() As Task
    If Me.m_Term5InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse Me.m_Term5InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term5InvoiceLineID Then
      Dim Proxy As New DataProxy.DLInvoiceLineProxy(Me.UseMaster, False)
      Dim LookupReply As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await Proxy.DLInvoiceLineLookupItemAsync(Me.Term5InvoiceLineID.Value)
      If Not LookupReply.Success Then
        BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", LookupReply.ErrorContext, Nothing)
      Else
        Me.m_Term5InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = LookupReply.Model}
        RaisePropertyChanged("Term5InvoiceLineID_DLInvoiceLineLK")
        RaisePropertyChanged("Term5InvoiceLineID_DisplayName")
        LookupPopulated("Term5InvoiceLineID_DLInvoiceLineLK")
      End If
    End If
  End Function

  ''' <summary>
  ''' Same sequence for Term6InvoiceLineID, which Term6InvoiceLineID_DLInvoiceLineLKLoadAsync
  ''' awaits.
  ''' </summary>
  Private Async Function OnTerm6InvoiceLineIDChanged() As Task
    If Me.m_Term6InvoiceLineID_DLInvoiceLineLK Is Nothing OrElse Me.m_Term6InvoiceLineID_DLInvoiceLineLK.ID <> Me.Term6InvoiceLineID Then
      Dim Proxy As New DataProxy.DLInvoiceLineProxy(Me.UseMaster, False)
      Dim LookupReply As ServerLKModelReplyContext(Of LKDLInvoiceLineModel) = Await Proxy.DLInvoiceLineLookupItemAsync(Me.Term6InvoiceLineID.Value)
      If Not LookupReply.Success Then
        BaseViewModel.DisplayErrorMessage("Lookup DLInvoiceLine", LookupReply.ErrorContext, Nothing)
      Else
        Me.m_Term6InvoiceLineID_DLInvoiceLineLK = New LKDLInvoiceLineViewModel With {.LKDLInvoiceLineModel = LookupReply.Model}
        RaisePropertyChanged("Term6InvoiceLineID_DLInvoiceLineLK")
        RaisePropertyChanged("Term6InvoiceLineID_DisplayName")
        LookupPopulated("Term6InvoiceLineID_DLInvoiceLineLK")
      End If
    End If
  End Function

  ''' <summary>
  ''' TransferedFrom refers to another hire, so the lookup goes through HireProxy and is stored as a
  ''' hire lookup.
  ''' </summary>
  Private Async Function OnTransferedFromChanged() As Task
    If Me.m_TransferedFrom_HireLK Is Nothing OrElse Me.m_TransferedFrom_HireLK.ID <> Me.TransferedFrom Then
      Dim Proxy As New DataProxy.HireProxy(Me.UseMaster, False)
      Dim LookupReply As ServerLKModelReplyContext(Of LKHireModel) = Await Proxy.HireLookupItemAsync(Me.TransferedFrom.Value)
      If Not LookupReply.Success Then
        BaseViewModel.DisplayErrorMessage("Lookup Hire", LookupReply.ErrorContext, Nothing)
      Else
        Me.m_TransferedFrom_HireLK = New LKHireViewModel With {.LKHireModel = LookupReply.Model}
        RaisePropertyChanged("TransferedFrom_HireLK")
        RaisePropertyChanged("TransferedFrom_DisplayName")
        LookupPopulated("TransferedFrom_HireLK")
      End If
    End If
  End Function

  ''' <summary>
  ''' Same hire lookup as TransferedFrom, kept in its own backing field so the two links never
  ''' overwrite each other.
  ''' </summary>
  Private Async Function OnProgressedFromChanged() As Task
    If Me.m_ProgressedFrom_HireLK Is Nothing OrElse Me.m_ProgressedFrom_HireLK.ID <> Me.ProgressedFrom Then
      Dim Proxy As New DataProxy.HireProxy(Me.UseMaster, False)
      Dim LookupReply As ServerLKModelReplyContext(Of LKHireModel) = Await Proxy.HireLookupItemAsync(Me.ProgressedFrom.Value)
      If Not LookupReply.Success Then
        BaseViewModel.DisplayErrorMessage("Lookup Hire", LookupReply.ErrorContext, Nothing)
      Else
        Me.m_ProgressedFrom_HireLK = New LKHireViewModel With {.LKHireModel = LookupReply.Model}
        RaisePropertyChanged("ProgressedFrom_HireLK")
        RaisePropertyChanged("ProgressedFrom_DisplayName")
        LookupPopulated("ProgressedFrom_HireLK")
      End If
    End If
  End Function

  ''' <summary>
  ''' Pupil lookup through PupilProxy, following the same cache check and notify order.
  ''' </summary>
  Private Async Function OnPupilIDChanged() As Task
    If Me.m_PupilID_PupilLK Is Nothing OrElse Me.m_PupilID_PupilLK.ID <> Me.PupilID Then
      Dim Proxy As New DataProxy.PupilProxy(Me.UseMaster, False)
      Dim LookupReply As ServerLKModelReplyContext(Of LKPupilModel) = Await Proxy.PupilLookupItemAsync(Me.PupilID.Value)
      If Not LookupReply.Success Then
        BaseViewModel.DisplayErrorMessage("Lookup Pupil", LookupReply.ErrorContext, Nothing)
      Else
        Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = LookupReply.Model}
        RaisePropertyChanged("PupilID_PupilLK")
        RaisePropertyChanged("PupilID_DisplayName")
        LookupPopulated("PupilID_PupilLK")
      End If
    End If
  End Function

#End Region

  ''' <summary>
  ''' The term 6 invoice line of Term6InvoiceLineID read (the getter's and
  ''' EnsureTerm6InvoiceLineID_DLInvoiceLineLKLoadedAsync's load), awaiting the lookup above; True
  ''' once a line is held.
  ''' </summary>
  Private Async Function Term6InvoiceLineID_DLInvoiceLineLKLoadAsync() As Task(Of Boolean)
    Await OnTerm6InvoiceLineIDChanged()
    ' A failed fetch leaves any earlier line in place, so this can still return True with that
    ' earlier line.
    Return m_Term6InvoiceLineID_DLInvoiceLineLK IsNot Nothing
  End Function

  Public Async Function EnsureProgressedFrom_HireLKLoadedAsync() As Task
    ' The HasValue guard keeps an empty key from reaching the handler's Value read; with no key,
    ' nothing is fetched.
    If Me.ProgressedFrom.HasValue Then Await OnProgressedFromChanged()
  End Function

#Region " Ensure Item Loaded "

  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    ' The parent collection's lookups are awaited first, so they are loaded before the item itself
    ' is requested; the item request's reply is what is returned.
    Dim LookupsLoaded As Boolean = Await Me.ParentCollection.LoadLookupsAsync
    Return Await Me.GetItemAsync()
  End Function

#End Region

End Class

#End Region
