' Loads the related lookup records and child item view models that an audition applicant view
' model needs for display. Three loaders each fetch one lookup by its key through a data proxy.
' Each caches the result in a backing field and raises change notifications so the bound lookup
' and display-name properties refresh. LoadAsync drives the full load: it first awaits
' EnsureItemLoadedAsync, which fills the item collection once from lookup models. It then awaits
' the parent collection's lookups, and finally either builds a new item collection or reloads
' every existing item. Every failure path shows an error message and returns the failing reply
' instead of continuing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantViewModel

  ''' <summary>
  ''' Because this is an Async Sub, callers cannot await it; the lookup field fills later, and bound
  ''' views learn of it through the raised notifications.
  ''' </summary>
  Protected Async Sub LoadDebtor_DebtorLKLookupItem()
    ' Debtor_DebtorLK
    If Not Me.m_Debtor_DebtorLK Is Nothing Then
      ' The nullable comparison yields Nothing when either ID is Nothing, and GetValueOrDefault
      ' turns that into False. So the fetch is skipped both when the cached ID matches and when a
      ' side is Nothing; only a differing non-empty key reloads.
      If Not (Me.m_Debtor_DebtorLK.ID <> Me.Debtor).GetValueOrDefault() Then Exit Sub
    End If
    Dim oResponse As ServerLKModelReplyContext(Of LKDebtorModel) = Await New DebtorProxy(Me.UseMaster, False).DebtorLookupItemAsync(CType(Me.Debtor, Guid))
    ' On failure the cached lookup is left as it was, so a later call tries the fetch again.
    If Not oResponse.Success Then
      Call BaseViewModel.DisplayErrorMessage("Lookup Debtor", oResponse.ErrorContext, Nothing)
    Else
      Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = oResponse.Model}
      MyBase.RaisePropertyChanged("Debtor_DebtorLK")
      MyBase.RaisePropertyChanged("Debtor_DisplayName")
      Me.LookupPopulated("Debtor_DebtorLK")
    End If
  End Sub

  Protected Async Sub LoadInvoiceTransID_DLInvoiceLKLookupItem()
    ' InvoiceTransID_DLInvoiceLK
    If Not Me.m_InvoiceTransID_DLInvoiceLK Is Nothing Then
      If Not (Me.m_InvoiceTransID_DLInvoiceLK.ID <> Me.InvoiceTransID).GetValueOrDefault() Then Exit Sub
    End If
    Dim oResponse3 As ServerLKModelReplyContext(Of LKDLInvoiceModel) = Await New DLInvoiceProxy(Me.UseMaster, False).DLInvoiceLookupItemAsync(CType(Me.InvoiceTransID, Guid))
    If Not oResponse3.Success Then
      Call BaseViewModel.DisplayErrorMessage("Lookup DLInvoice", oResponse3.ErrorContext, Nothing)
    Else
      Me.m_InvoiceTransID_DLInvoiceLK = New LKDLInvoiceViewModel With {.LKDLInvoiceModel = oResponse3.Model}
      MyBase.RaisePropertyChanged("InvoiceTransID_DLInvoiceLK")
      MyBase.RaisePropertyChanged("InvoiceTransID_DisplayName")
      Me.LookupPopulated("InvoiceTransID_DLInvoiceLK")
    End If
  End Sub

  ''' <summary>
  ''' Unlike the two loaders above, this returns a Task, so a caller can await it until the pupil
  ''' lookup is cached.
  ''' </summary>
  Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
    ' PupilID_PupilLK
    If Not Me.m_PupilID_PupilLK Is Nothing Then
      If Not (Me.m_PupilID_PupilLK.ID <> Me.PupilID).GetValueOrDefault() Then Exit Function
    End If
    Dim oResponse5 As ServerLKModelReplyContext(Of LKPupilModel) = Await New PupilProxy(Me.UseMaster, False).PupilLookupItemAsync(CType(Me.PupilID, Guid))
    If Not oResponse5.Success Then
      Call BaseViewModel.DisplayErrorMessage("Lookup Pupil", oResponse5.ErrorContext, Nothing)
    Else
      Me.m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = oResponse5.Model}
      MyBase.RaisePropertyChanged("PupilID_PupilLK")
      MyBase.RaisePropertyChanged("PupilID_DisplayName")
      Me.LookupPopulated("PupilID_PupilLK")
    End If
  End Function

  ''' <summary>
  ''' Task.FromResult is already complete, so this returns a default reply without yielding.
  ''' </summary>
  Public Async Function FixBeforeSave() As Task(Of ServerReplyContext)
    ' Nothing to fix
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If Not Me.AuditionItemsLoaded Then
      ' Load Audition Applicant Items
      Dim oresponseProducLine As ServerLKModelListReplyContext(Of LKAuditionApplicantItemModel) = Await New AuditionApplicantItemProxy().AuditionApplicantItemLookupByAuditionApplicantAsync(Me.AuditionApplicant)
      ' AuditionItemsLoaded stays False on this path, so the next call retries the fetch.
      If Not oresponseProducLine.Success Then
        Call BaseViewModel.DisplayErrorMessage("LoadAsync Audition Applicant Items from Local database", oresponseProducLine.ErrorContext, Nothing)
        Return oresponseProducLine.ToServerReplyContext
      Else
        For Each oNewLKModel As LKAuditionApplicantItemModel In oresponseProducLine.ModelList
          ' The constructed view model is not kept in a local; it receives the item collection as
          ' its first constructor argument.
          Dim oModel As New AuditionApplicantItemViewModel(Me.AuditionApplicantItemViewModelCollection, True, Nothing, New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = oNewLKModel}, True)
        Next
      End If
      Me.AuditionItemsLoaded = True
      ' Runs once after all items are built and makes the first record current.
      Me.AuditionApplicantItemViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End If

    Return New ServerReplyContext
  End Function


  Public Async Function LoadAsync() As Task(Of ServerReplyContext)
    ' Items are ensured first; a failed reply ends the load before the parent lookups are fetched
    ' or the item collection is touched.
    Using response As ServerReplyContext = Await Me.EnsureItemLoadedAsync()
      If Not response.Success Then
        Call BaseViewModel.DisplayErrorMessage("LoadAsync Audition Applicant", response.ErrorContext, Nothing)
        Return response
      End If

      ' Call load lookups so that detailed lookups are populated. eg Transaction (Document) Parent DocumentType etc...
      Await Me.ParentCollection.LoadLookupsAsync
      MyBase.RaisePropertyChanged("AdditionalInformationXML_Formatted")
    End Using

    ' Update the AuditionApplicantItems collection with a brand NEW collection with the current AuditionApplicant's deeper AuditionApplicantItems of the current AuditionApplicant as its current document
    ' This is required since the AuditionApplicantItemViewModelCollection will be modified via documents lines in AuditionApplicantItem
    If Me.AuditionApplicantItemViewModelCollection Is Nothing Then
      ' A missing collection is built from scratch for this applicant and then filled from the
      ' server in the next step.
      Me.AuditionApplicantItemViewModelCollection = New AuditionApplicantItemViewModelCollection(Me.ParentCollection.ParentUpdateableViewModel, Me, True)
      Dim oresponseProducLine As ServerModelListReplyContext(Of AuditionApplicantItemModel) = Await Me.AuditionApplicantItemViewModelCollection.GetItemsByAuditionApplicantAsync(Me.AuditionApplicant)
      If Not oresponseProducLine.Success Then
        Call BaseViewModel.DisplayErrorMessage("LoadAsync Audition Applicant Items", oresponseProducLine.ErrorContext, Nothing)
        Return oresponseProducLine.ToServerReplyContext
      Else
        MyBase.RaisePropertyChanged("AuditionApplicantItemViewModelCollection")
        ' The collection's own vmFilteredLK notification is raised through the BaseViewModel cast,
        ' so views bound to the filtered list refresh as well.
        DirectCast(Me.AuditionApplicantItemViewModelCollection, BaseViewModel).RaisePropertyChanged("vmFilteredLK")
      End If
    Else
      ' An existing collection is kept and each item is re-fetched in order. The first failing
      ' item stops the loop, so later items are not reloaded.
      For Each oAuditionApplicantItem As AuditionApplicantItemViewModel In Me.AuditionApplicantItemViewModelCollection.VmList()
        Dim oResponseAuditionApplicantItem As ServerReplyContext = Await oAuditionApplicantItem.GetItemAsync(0)
        If Not oResponseAuditionApplicantItem.Success Then
          Call BaseViewModel.DisplayErrorMessage("LoadAsync Audition Applicant Item", oResponseAuditionApplicantItem.ErrorContext, Nothing)
          Return oResponseAuditionApplicantItem.ToServerReplyContext
        End If
      Next
    End If

    ' Reached only when every step succeeded; it returns the same default reply used on the other
    ' success paths.
    Return New ServerReplyContext
  End Function

End Class
