' Loads an audition applicant card's data on demand, as the user changes tab or expands the
' audition details. Picking the details tab fetches the applicant record and then its item
' collection, or refetches each item already built. Expanding the details fetches lookup items
' from the local database and wraps each one in a new item view model. A loading flag and a loaded
' flag keep repeated expands from starting a second fetch.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels


Partial Public Class AuditionApplicantViewModel
  Inherits PupilActivityViewModel

  Public Property AuditionDetails_Expanded As Boolean
    Get
      Return m_AuditionDetails_Expanded
    End Get
    Set
      If ChangePropertyValue(m_AuditionDetails_Expanded, Value) Then
        RaisePropertyChanged(NameOf(AuditionDetails_Expanded))
        If Value Then
          ' This runs on the calling thread, and the setter returns before the load finishes.
          ' Collapsing does not clear loaded items.
          Dim StartLoad As Action = Async Sub()
            ' The check and the set both happen before the first Await, so an expand made while a
            ' fetch is pending returns at once. Finally clears the flag even when the fetch
            ' throws.
            If m_AuditionItemsLoading Then Return
            m_AuditionItemsLoading = True
            Try
              Dim ctx = Await LoadLKAuditionApplicantItemsAsync()
            Finally
              m_AuditionItemsLoading = False
            End Try
          End Sub
          StartLoad()
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' True only while a load started by expanding the details is in flight.
  ''' </summary>
  Private m_AuditionItemsLoading As Boolean

  ''' <summary>
  ''' Being an Async Sub, this returns to its caller at the first Await. The toolbar refresh runs
  ''' only after the chosen tab's load ends, and for any other tab index it runs at once.
  ''' </summary>
  Public Overrides Async Sub TabIndexChanged(NewTabIndex As Integer)
    Select Case NewTabIndex
      Case CustomTabItems.AuditionItems
        Await LoadLookupDLInvoiceAsync(ParentCollection.ParentRecordCardViewModel, ParentCollection.ParentContainerViewModel)
      Case CustomTabItems.ApplicantDetails
        Await LoadAuditionApplicantAsync()
    End Select

    ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
  End Sub

  Private Async Function LoadLKAuditionApplicantItemsAsync() As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    If Not AuditionItemsLoaded Then
      Dim mProxy As New AuditionApplicantItemProxy
      Dim ctx = Await mProxy.AuditionApplicantItemLookupByAuditionApplicantAsync(AuditionApplicant, False)
      ' On failure AuditionItemsLoaded stays false, so the next expand tries the lookup again.
      If Not ctx.Success Then
        DisplayErrorMessage("Load Audition Applicant Items from Local database", ctx.ErrorContext)
        Return ctx.ToServerReplyContext
      End If

      For Each LKAuditionApplicantItemModel In ctx.ModelList
        Dim AuditionApplicantItemViewModel = New AuditionApplicantItemViewModel(AuditionApplicantItemViewModelCollection, True)
        With AuditionApplicantItemViewModel
          .LKViewModel = New LKAuditionApplicantItemViewModel With {.LKAuditionApplicantItemModel = LKAuditionApplicantItemModel}
        End With
      Next

      AuditionItemsLoaded = True
      ' Raised once after the loop, so bound views read the filtered list again only when all
      ' items exist.
      AuditionApplicantItemViewModelCollection.RaisePropertyChanged(NameOf(AuditionApplicantItemViewModelCollection.vmFilteredList))
    End If

    Return New Tortenix.Xperios.Core.ServerReplyContext
  End Function

  Public Async Function LoadAuditionApplicantAsync() As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    If ItemModel Is Nothing Then
      ' Only the first call fetches the record and lookups; later calls go straight to the items.
      Dim ctx1 = Await GetItem(0)
      If Not ctx1.Success Then
        DisplayErrorMessage("Load Audition Applicant", ctx1.ErrorContext)
        Return ctx1
      End If
      Await ParentCollection.LoadLookups()
      RaisePropertyChanged(NameOf(AdditionalInformationXML_Formatted))
    End If

    If AuditionApplicantItemViewModelCollection Is Nothing Then
      AuditionApplicantItemViewModelCollection = New AuditionApplicantItemViewModelCollection(ParentCollection.ParentRecordCardViewModel, Me, ParentCollection.ParentContainerViewModel, True)

      Dim ctx = Await AuditionApplicantItemViewModelCollection.GetItemsByAuditionApplicant(AuditionApplicant, 1)
      If Not ctx.Success Then
        DisplayErrorMessage("Load Audition Applicant Items", ctx.ErrorContext)
        Return ctx.ToServerReplyContext
      End If

      RaisePropertyChanged(NameOf(AuditionApplicantItemViewModelCollection))
      AuditionApplicantItemViewModelCollection.RaisePropertyChanged(NameOf(AuditionApplicantItemViewModelCollection.vmFilteredList))
    Else
      ' When the collection already exists, each item fetches its record again, and the first
      ' failure ends the loop, leaving later items as they were.
      For Each AuditionApplicantItemViewModel In AuditionApplicantItemViewModelCollection.vmList
        Dim ctx = Await AuditionApplicantItemViewModel.GetItem(0)
        If Not ctx.Success Then
          DisplayErrorMessage("Load Audition Applicant Item", ctx.ErrorContext)
          Return ctx.ToServerReplyContext
        End If
      Next
    End If
    Return New Tortenix.Xperios.Core.ServerReplyContext
  End Function

  Public Enum vmAuditionApplicantListLookupEnum
    ContactTag
  End Enum

  ''' <summary>
  ''' The applicant card's tabs, in their order: the applicant's details, then the audition
  ''' items applied for.
  ''' </summary>
  Private Enum CustomTabItems
    ''' <summary>
    ''' TabIndexChanged matches the raw tab index against these values, so index 0 loads the
    ''' applicant and index 1 the audition items.
    ''' </summary>
    ApplicantDetails = 0
    AuditionItems = 1
  End Enum

End Class
