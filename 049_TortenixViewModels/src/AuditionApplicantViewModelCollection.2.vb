' Presents audition applicants as a filterable list of pupil-activity view models, loads them
' through AuditionApplicantProxy by applicant ID, pupil, audition or booker, and handles drops of
' applicants onto study or group targets. Every loader fetches through the proxy, fills vmList,
' then loads lookups unless the collection is a dependency of another view model. Filtering and
' the enrolment helper both cast each list item to AuditionApplicantViewModel, so vmList must hold
' only that type. Setting an applicant's status to "S" on enrolment keeps it inside the filtered
' set.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class AuditionApplicantViewModelCollection
  Inherits PupilActivityViewModelCollection

#Region " Declarations "

#End Region

#Region " Events "


#End Region

#Region " Exposed Properties "


#End Region

#Region " Public Functions "

  ''' <summary>
  ''' With FilterOn set, a row is kept only if it is not deleted and its status is one of A, M, R, S
  ''' or G; with the filter off, only the deleted check applies.
  ''' </summary>
  Public Overrides Function GetFilteredList() As IEnumerable(Of IPupilActivityViewModel)
    If FilterOn Then
      ' Each CType throws InvalidCastException if an item is not an AuditionApplicantViewModel; Or
      ' evaluates every comparison, unlike OrElse, but the result is the same.
      Return vmList.Where(Function(a) CType(a, AuditionApplicantViewModel).ObjectState <> ObjectStateEnum.Deleted _
                              AndAlso (CType(a, AuditionApplicantViewModel).Status = "A" _
                              Or CType(a, AuditionApplicantViewModel).Status = "M" _
                              Or CType(a, AuditionApplicantViewModel).Status = "R" _
                              Or CType(a, AuditionApplicantViewModel).Status = "S" _
                              Or CType(a, AuditionApplicantViewModel).Status = "G"))
    Else
      Return vmList.Where(AddressOf ShowRowInGrid)
    End If

  End Function

  ''' <summary>
  ''' With the filter off, every row shows except the deleted ones.
  ''' </summary>
  Private Function ShowRowInGrid(a As IPupilActivityViewModel) As Boolean
    Return CType(a, AuditionApplicantViewModel).ObjectState <> ObjectStateEnum.Deleted
  End Function

  Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task

    ' Is compares exact runtime types, so a subclass of LKStudyViewModel or LKGroupViewModel
    ' matches neither branch.
    If DropDetail.DestinationDataContext.GetType() Is GetType(LKStudyViewModel) Then
      ' The lambda runs on a thread-pool thread and fetches the study items of the target study
      ' through StudyItemProxy; DropExecuteAsync does not await it.
      Task.Run(Async Function()
                 Dim mLKStudyViewModel As LKStudyViewModel = CType(DropDetail.DestinationDataContext, LKStudyViewModel)
                 ' Collects the study items of the study dropped on.
                 Dim mStudyItemModelList As List(Of StudyItemModel) = (Await New StudyItemProxy().GetStudyItemModelListByStudyAsync(mLKStudyViewModel.ID)).ModelList

               End Function)
    ElseIf DropDetail.DestinationDataContext.GetType() Is GetType(LKGroupViewModel) Then
      Task.Run(Async Function()
                 'ACTIONS BELOW HERE ARE EXECUTED ON A THREAD_POOL THREAD
                 Dim mLKGroupViewModel As LKGroupViewModel = CType(DropDetail.DestinationDataContext, LKGroupViewModel)

               End Function)
    End If

  End Function

#End Region

#Region " Private Functions "

  Private Sub AddMemberToStudy(AuditionApplicantViewModel As AuditionApplicantViewModel, LKStudyViewModel As LKStudyViewModel, StudyItemModelList As List(Of StudyItemModel))
    ' The new membership starts with status "E", an empty ApplicationRef, the study's VAT code and
    ' a VAT rate of 0.
    Dim mStudyMemberModel As New StudyMemberModel With {.Study = LKStudyViewModel.ID, .PupilID = AuditionApplicantViewModel.PupilID, .Debtor = AuditionApplicantViewModel.Debtor, .ApplicationRef = "", .Status = "E", .AuditionApplicant = AuditionApplicantViewModel.AuditionApplicant, .VATCode = LKStudyViewModel.VATCode, .VATRate = 0}
    Dim mStudyMemberViewModel As StudyMemberViewModel = StudyMemberViewModelCollection.Add(mStudyMemberModel)

    ' A fresh item collection is attached to the new member before any items are added, so the
    ' member holds only the items built in the loop below.
    mStudyMemberViewModel.StudyMemberItemViewModelCollection = New StudyMemberItemViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, mStudyMemberViewModel, True)
    For Each mStudyItemModel As StudyItemModel In StudyItemModelList
      ' Only study items of type "C" are copied; for a study with a "C" item costing 50 and one
      ' item of another type, the member gets a single item with Cost and GoodsValue both 50 and
      ' zero discounts and VAT.
      If mStudyItemModel.StudyItemType = "C" Then
        Dim mStudyMemberItem As New StudyMemberItemModel With {.Bursary1Amt = 0, .Bursary2Amt = 0, .Cost = mStudyItemModel.Cost, .GoodsValue = mStudyItemModel.Cost, .Narrative = "", .OtherDiscount = 0, .StudyItem = mStudyItemModel.StudyItem, .OtherDiscountDsc = "", .StudyMember = mStudyMemberModel.StudyMember, .VATValue = 0}
        mStudyMemberViewModel.StudyMemberItemViewModelCollection.Add(mStudyMemberItem)
      End If
    Next

    ' Status "S" is among the statuses GetFilteredList keeps, so the applicant stays visible when
    ' the filter is on; raising ActivityStatusDsc lets bindings to that property refresh.
    AuditionApplicantViewModel.Status = "S"
    AuditionApplicantViewModel.RaisePropertyChanged("ActivityStatusDsc")

  End Sub

#End Region

#Region " Public Subs "


#End Region

#Region " Public Functions from Web "

  ''' <summary>
  ''' On success with a non-null model, replaces the whole list with that one applicant; on failure
  ''' or a null model, vmList is left as it was, and the reply is returned either way.
  ''' </summary>
  Public Async Function GetItem(ID As Guid, AuditionApplicantDependantsFlag As AuditionApplicantDependantEnum) As Task(Of ServerReplyContext)
    Dim proxy As New AuditionApplicantProxy
    Dim result = Await proxy.GetAuditionApplicantAsync(ID, AuditionApplicantDependantsFlag, False)
    If result.Success Then

      If Not result.Model Is Nothing Then
        vmList.Clear()
        Dim mAuditionApplicantViewModel As AuditionApplicantViewModel = New AuditionApplicantViewModel(Me, True) With {.ItemModelBase = result.Model}
        ' ANDing the flags value keeps only the AuditionApplicantItems bit, so the items load when
        ' that bit is set, whatever other bits accompany it.
        If (AuditionApplicantDependantsFlag And AuditionApplicantDependantEnum.AuditionApplicantItems) = AuditionApplicantDependantEnum.AuditionApplicantItems Then
          mAuditionApplicantViewModel.AuditionApplicantItemViewModelCollection.LoadDependantList(result.Model.AuditionApplicantItemModels)
        End If
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
        SetSelected(-1, True)
        ' Both names are raised so that bindings to the full list and to the filtered list refresh
        ' after the replacement.
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If
    Return result
  End Function

  ''' <summary>
  ''' Hands the proxy reply to LoadList whatever its Success value, then loads lookups unless this
  ''' is a dependency collection; GetItemsByAudition and GetItemsByBooker follow the same steps with
  ''' a different proxy query.
  ''' </summary>
  Public Async Function GetItemsByPupilID(PupilID As Guid, IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim proxy As New AuditionApplicantProxy
    Dim result = Await proxy.GetAuditionApplicantByPupilIDAsync(PupilID, IncludeAuditionApplicantDependantsMask, False)
    LoadList(result)
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
    Return result
  End Function

  ''' <summary>
  ''' Same steps as GetItemsByPupilID, keyed by audition.
  ''' </summary>
  Public Async Function GetItemsByAudition(Audition As Guid, IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim proxy As New AuditionApplicantProxy
    Dim result = Await proxy.GetAuditionApplicantByAuditionAsync(Audition, IncludeAuditionApplicantDependantsMask, False)
    LoadList(result)
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
    Return result
  End Function

  ''' <summary>
  ''' Same steps as GetItemsByPupilID, keyed by booker.
  ''' </summary>
  Public Async Function GetItemsByBooker(Booker As Guid, IncludeAuditionApplicantDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionApplicantModel))
    Dim proxy As New AuditionApplicantProxy
    Dim result = Await proxy.GetAuditionApplicantByBookerAsync(Booker, IncludeAuditionApplicantDependantsMask, False)
    LoadList(result)
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
    Return result
  End Function

#End Region

End Class
