' Lets the user edit a diary entry in a fly-in panel and loads diary lookup entries from the
' server. For an edit, an EditDiaryInfoViewModel is built from the current entry and filled by
' InitEdit after the entry has loaded. The edit view is then shown as the fly-in, and its close
' and save callbacks point back into this class. On save, the edited values are copied onto the
' entry and its child teacher entries. The lookup methods fetch LKDiaryModel records through
' DiaryProxy, wrap each one in a DiaryViewModel and run its data load; turning AllowEdit on
' prepares an edit model in the background.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)



#Region "Edit"


    Public Async Function EditDiaryEntryAsync() As Task

        ' The title depends on whether the entry is a makeup entry. The task-result lookup comes
        ' from the entry's activity plan when one exists, otherwise from this collection's own
        ' lookup.
        EditDiaryInfoViewModel = New EditDiaryInfoViewModel(
            RootViewModel,
            Me) With {
                            .DialogName = If(
                               CurrentListViewModel.MakeUp = True,
                               "Edit Makeup Diary Entry",
                               "Edit Scheduled Diary Entry"),
                            .IconPath = RootViewModel.ToolBarItems.Where(Function(x As ToolBarItem) x.ToolBarItemKey = "EditDiaryEntry").FirstOrDefault.ButtonPath,
                            .SelectedActivity = CurrentListViewModel,
                            .TeacherLK = TeacherLK,
                            .TeacherContractLK = TeacherContractLK,
                            .TaskResultLK = If(CurrentListViewModel.ActivityPlanViewModel?.TaskResultLK, TaskResultLK)}

        ' The entry must finish loading before InitEdit runs, because InitEdit reads the entry,
        ' including its child teacher entries, to build the edit rows.
        Await CurrentListViewModel.EnsureItemLoadedAsync()
        EditDiaryInfoViewModel.InitEdit()
        Dim ViewInstance = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucDiaryEdit", EditDiaryInfoViewModel)

        Dim DiaryEditDisplayPanel As New DisplayPanelViewModel With {.View = ViewInstance, .ViewModel = EditDiaryInfoViewModel}

        EditDiaryInfoViewModel.InitialiseViewModel()

        ' Both callbacks read the EditDiaryInfoViewModel field when they run, not this particular
        ' instance, so they act on whatever edit model the field holds at that moment.
        EditDiaryInfoViewModel.CloseAction = AddressOf CloseAddDiaryEntry
        EditDiaryInfoViewModel.SaveAction = AddressOf SaveAddDiaryEntry

        ' The panel is assigned before the show flag is set, so the fly-in opens with the new edit
        ' view rather than a previous one.
        DisplayContainerViewModel.FlyinPanel = DiaryEditDisplayPanel
        DisplayContainerViewModel.FlyinPanelShow = True
        EditDiaryInfoViewModel.ToolbarCoordinator.RefreshToolbarInline()
    End Function

    ''' <summary>
    ''' Closes the edit fly-in; the diary entry keeps the values it had before the edit.
    ''' </summary>
    Private Sub CloseAddDiaryEntry()
        DisplayContainerViewModel.FlyinPanelShow = False
    End Sub

    ''' <summary>
    ''' Writes the edit fly-in's values back onto the diary entry, the reverse of
    ''' EditDiaryInfoViewModel.InitEdit, and closes the fly-in.
    ''' </summary>
    Private Sub SaveAddDiaryEntry()
        Dim Entry As DiaryViewModel = EditDiaryInfoViewModel.SelectedActivity
        Entry.Duration = EditDiaryInfoViewModel.Duration
        ' ScheduledTime holds the local time of day only; the entry keeps its date and is held as UTC.
        If EditDiaryInfoViewModel.ScheduledTime.HasValue AndAlso Entry.StartDateTime.HasValue Then
            ' The stored UTC value is moved to local time, its local date is kept and the edited
            ' time of day is added, then the result goes back to UTC. Example at UTC+2: 23:30 UTC
            ' is 01:30 local the next day; editing the time to 09:00 keeps that next local day and
            ' stores 07:00 UTC.
            Entry.StartDateTime = DateTime.SpecifyKind(Entry.StartDateTime.Value, DateTimeKind.Utc).ToLocalTime().Date.Add(EditDiaryInfoViewModel.ScheduledTime.Value.TimeOfDay).ToUniversalTime()
        End If
        ' Each teacher row goes back onto the entry InitEdit built it from: the entry itself for a
        ' teacher's own diary, else the child teacher entry with the row's DiaryID. The entry's own
        ' task result is written after, so it wins over its row's.
        For Each Row In EditDiaryInfoViewModel.DiaryTeacherList
            Dim TeacherEntry = If(Row.DiaryID = Entry.DiaryID, Entry, Entry.ChildTeacherDiaryViewModelList?.FirstOrDefault(Function(x) x.DiaryID = Row.DiaryID))
            If TeacherEntry Is Nothing Then Continue For
            ' The teacher stays unchanged when the row has no teacher selected. By contrast,
            ' contract and task result become Nothing when the row has none.
            TeacherEntry.TeacherID = If(Row.LKTeacherViewModel?.ID, TeacherEntry.TeacherID)
            TeacherEntry.TeacherContract = Row.LKTeacherContractViewModel?.ID
            TeacherEntry.TaskResult = Row.LKTaskResultViewModel?.ID
            TeacherEntry.PaymentType = Row.PaymentType
            TeacherEntry.AdhocPayment = Row.AdhocPayment
            TeacherEntry.TravelAllowance = Row.TravelAllowance
            TeacherEntry.BreakAllowance = Row.BreakAllowance
        Next
        Entry.TaskResult = EditDiaryInfoViewModel.LKTaskResultViewModel?.ID
        CloseAddDiaryEntry()
    End Sub


#End Region


    ''' <summary>
    ''' On a failed server call, the reply carries the error and no ReplyObject, and the current
    ''' item is left unchanged. On success, the loaded entry becomes the current list item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of DiaryViewModel))
        Dim BVR As New ServerObjectReplyContext(Of DiaryViewModel)

        Using Proxy As New DiaryProxy(UseMaster)
            Dim ObjectResult = Await Proxy.DiaryLookupItemAsync(ID)
            If Not ObjectResult.Success Then
                BVR.SetError(ObjectResult.ErrorContext)
                Return BVR
            End If
            Dim AddItem As New DiaryViewModel(
                Me,
                True,
                Nothing,
                New LKDiaryViewModel With {.LKDiaryModel = ObjectResult.Model})


            Await AddItem.InitialiseDataloadAsync


            BVR.ReplyObject = AddItem

            Await SetCurrentListItemAsync(AddItem)

        End Using

        Return BVR
    End Function


    ''' <summary>
    ''' With ClearList, the list is emptied before the request, so a failed request leaves it empty.
    ''' Unlike the academic-year lookup, appending here does not skip entries that are already
    ''' present.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim R As ServerLKModelListReplyContext(Of LKDiaryModel)
        If ClearList Then VmList.Clear()

        Using Proxy As New DiaryProxy(UseMaster)
            R = Await Proxy.DiaryLookupAsync(Predicate)
            If Not R.Success Then Return R.ToServerReplyContext

            For Each LKDiaryModel In R.ModelList
                Dim AddItem As New DiaryViewModel(
                Me,
                True,
                Nothing,
                New LKDiaryViewModel With {.LKDiaryModel = LKDiaryModel
                })
                Await AddItem.InitialiseDataloadAsync
            Next

        End Using

        ' The current record is kept after the refresh. The method returns a new reply context
        ' rather than R.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Unlike GetLookupListAsync, this method does not call RefreshCollectionList after loading.
    ''' </summary>
    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Dim R As ServerLKModelListReplyContext(Of LKDiaryModel)
        If ClearList Then VmList.Clear()

        Using Proxy As New DiaryProxy(UseMaster)
            R = Await Proxy.DiaryLookupByAcademicYearAsync(AcademicYear)
            If Not R.Success Then Return R.ToServerReplyContext

            For Each LKDiaryModel In R.ModelList
                If Not ClearList Then
                    ' This check only runs when appending, because a cleared list has nothing to
                    ' match. Any DiaryID already in VmList is skipped.
                    If VmList.Any(Function(f) f.DiaryID = LKDiaryModel.DiaryID) Then Continue For
                End If
                Dim AddItem As New DiaryViewModel(
                Me,
                True,
                Nothing,
                New LKDiaryViewModel With {.LKDiaryModel = LKDiaryModel
                })
                Await AddItem.InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext
    End Function

    Public Property AllowEdit As Boolean
        Get
            Return m_AllowEdit
        End Get
        Set
            ' Nothing happens unless ChangePropertyValue reports a change, so setting the same
            ' value again neither raises the change event nor rebuilds the edit model.
            If ChangePropertyValue(m_AllowEdit, Value) Then
                RaisePropertyChanged("AllowEdit")
                If Value Then

                    ' Unlike EditDiaryEntryAsync, this sets no dialog name or icon and does not
                    ' show the fly-in.
                    EditDiaryInfoViewModel = New EditDiaryInfoViewModel(RootViewModel, Me) _
                        With {
                        .SelectedActivity = CurrentListViewModel,
                        .TeacherLK = TeacherLK,
                        .TeacherContractLK = TeacherContractLK,
                        .TaskResultLK = If(CurrentListViewModel.ActivityPlanViewModel?.TaskResultLK, TaskResultLK)
                          }

                    ' The entry and edit model are copied into locals so the background task works
                    ' on the ones current at this moment, even if CurrentListViewModel or the
                    ' field changes meanwhile.
                    Dim SelectedEntry = CurrentListViewModel
                    Dim EditModel = EditDiaryInfoViewModel
                    ' The task is not awaited, so the setter returns before PrepareForEditAsync
                    ' and InitEdit have finished.
                    Task.Run(
                      Async Function() As Task
                          Await SelectedEntry.PrepareForEditAsync()

                          EditModel.InitEdit()
                      End Function)
                End If
            End If
        End Set
    End Property


End Class
