' Loads and saves a group member view model. Saving forwards only to the debtor view model, and
' only when the debtor's model has pending changes. Loading first fills the parent collection's
' lookups and then the base item. Evidence and diary entries load on demand into collections owned
' by this item or by its parent collection. The diary load builds a filter list that pairs each
' activity plan year with its plan description, and it sets IsPupilDiaryLoaded on success so later
' calls skip the server.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client

Public Partial Class GroupMemberViewModel

#Region "Private Fields"
#End Region

#Region "Constructors, model changed"
    Sub New()
        ' The evidence collection starts empty with this item as its owner, which
        ' LoadNestedCollectionsAsync treats as not yet loaded.
        Me.GroupEvidenceViewModelCollection = New GroupEvidenceViewModelCollection(Me.RootViewModel, Me)
        Me.DiaryListFilterListInternal = New List(Of KeyValuePair(Of Guid, String))

    End Sub

    Public Overrides Async Function SaveDataAsync(Optional model As IBaseModel = Nothing) As Task(Of ServerReplyContext)
        Dim ret As New ServerReplyContext
        ' If there is no debtor, or its model has no pending add, change or delete, nothing is
        ' saved and the caller gets a fresh reply context.
        If Me.DebtorViewModel IsNot Nothing AndAlso
           Me.DebtorViewModel.ItemModel IsNot Nothing AndAlso
           Me.DebtorViewModel.ItemModel.IsAddedOrModifiedOrDeleted Then
            ret = Await Me.DebtorViewModel.SaveDataAsync()

        End If
        Return ret
    End Function


#End Region

#Region "Loading"
    Public Overrides Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        ' The parent collection's lookups are awaited before the item itself loads.
        Await Me.ParentCollection.LoadLookupsAsync
        Return Await MyBase.EnsureItemLoadedAsync
    End Function

    Public Overrides Async Function LoadNestedCollectionsAsync() As Task(Of ServerReplyContext)
        Dim ret As New ServerReplyContext
        ' Evidence loads while the collection is Nothing or still empty, as the constructor
        ' leaves it.
        If Me.GroupEvidenceViewModelCollection Is Nothing OrElse Me.GroupEvidenceViewModelCollection.VmList.Count = 0 Then
            If Me.GroupEvidenceViewModelCollection Is Nothing Then
                Me.GroupEvidenceViewModelCollection = New GroupEvidenceViewModelCollection(Me.RootViewModel, Me)
            End If
            ret = Await Me.GroupEvidenceViewModelCollection.GetItemsByGroupMemberIDAsync(Me.GroupMemberID)
            If ret.Success Then
                Me.RaisePropertyChanged(NameOf(Me.GroupEvidenceViewModelCollection))
            Else
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("LoadGroupEvidence", "LoadAsync Group Evidence"), ret.ErrorContext)
            End If
        Else
            ' A non-empty collection counts as loaded, so no server call is made.
            ret = New ServerReplyContext
        End If
        Return ret
    End Function

    Public Overrides Async Function LoadDiaryListAsync() As Task(Of ServerReplyContext)
        Dim resp As ServerReplyContext
        If Not Me.IsPupilDiaryLoaded AndAlso Me.ParentCollection.DiaryViewModelCollection IsNot Nothing Then
            ' FirstOrDefault yields Nothing when no year matches the current academic year number,
            ' and that value is passed on unchanged.
            Dim currentYear As LKAcademicYearViewModel = (From year In Me.AvailableAcademicYearLK Where year.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault
            Me.DiaryListFilterList = New List(Of KeyValuePair(Of Guid, String))
            resp = Await Me.ParentCollection.ActivityPlanViewModelCollection.GetActivityPlanLookupsForGroupAsync(Me.GroupID)
            ' A failed plan lookup is only displayed, and loading continues with whatever plans
            ' the collection already holds.
            If Not resp.Success Then
                DisplayErrorMessage("LoadAsync Activities", resp.ErrorContext, True)

            End If
            For Each actPlan In (From activityPlan In Me.ParentCollection.ActivityPlanViewModelCollection.VmList Where True)
                resp = Await actPlan.LoadCurrentYearActivityPlanYearLookupAsync(currentYear)
                If Not resp.Success Then
                    DisplayErrorMessage("Read Activityplan Year", resp.ErrorContext, True)
                    ' Early returns skip setting IsPupilDiaryLoaded, so the next call rebuilds the
                    ' filter list from scratch and retries.
                    Return resp

                End If
                For Each planYear In (From activityPlanYear In actPlan.ActivityPlanYearViewModelCollection.VmList Where True)
                    ' Each plan year adds one filter entry, so two plans with one year each give
                    ' two entries labelled by their plan descriptions.
                    Me.DiaryListFilterList.Add(New KeyValuePair(Of Guid, String)(planYear.ActivityPlanYear, actPlan.ActivityPlanDsc))
                    resp = Await Me.ParentCollection.DiaryViewModelCollection.GetDiaryByPupilActivityIDLookupAsync(Me.GroupMemberID, planYear.ActivityPlanYear)
                    If Not resp.Success Then
                        DisplayErrorMessage("Read Diary", resp.ErrorContext, True)
                        Return resp

                    End If

                Next
            Next
            Me.IsPupilDiaryLoaded = True
        End If
        ' Runs on every call, whether or not the diary was loaded, resetting the filter check and
        ' refreshing the bound diary properties.
        Me.FilteredPupilDiaryChecked = False

        Me.RaisePropertyChanged(NameOf(Me.DiaryListFilterList))
        Me.RaisePropertyChanged(NameOf(Me.DiaryListHasMultiplePlans))
        Me.RaisePropertyChanged(NameOf(Me.FilteredPupilDiaryViewModels))

        Return New ServerReplyContext
    End Function

    Public Overrides Async Function RefreshAsync() As Task(Of ServerReplyContext)
        If Me.ItemModel Is Nothing Then
            Return Await Me.GetItemAsync(0)

        End If

        Return New ServerReplyContext
    End Function

    Public Overrides Async Function GetItemAsync(itemID As Guid) As Task(Of ServerReplyContext)
        ' Passes GroupMemberID as the first key of the two-argument overload.
        Return Await Me.GetItemAsync(Me.GroupMemberID, itemID)
    End Function
#End Region

End Class
