' Keeps the teacher-activity rows of one parent view model in VmList and loads them from
' TeacherActivityProxy, either as lighter lookup records or as full models, each wrapped in a
' TeacherActivityViewModel built with this collection as its owner. When IsDependancyViewModel is
' true, the Activity and Assessment lookup lists and their filtered variants are read from
' ParentViewModel through GetValue, and LoadLookupsAsync fetches nothing. UpdateListAsync saves in
' stages: before-hooks, one batch save, refreshed lookup records, sync lists, after-hooks, then
' accepting changes and dropping deleted rows. The label properties supply column captions,
' preferring a user label over the language table.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' The TeacherActivity object is linking table between the teacher object and the activity and assessment object. Its main use is to care over which teacher
''' is invovled in any specific activity and to which assessments the teachers involvement is mapped to.
''' </summary>
Public Class TeacherActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherActivityViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so unless a caller passes False the lookup
    ''' properties read from the parent. Root, parent and mode are all set before
    ''' InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False

        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each caption property follows the same rule: if UserGetLabelDsc reports a user-defined
    ''' label, the value it put into ColLabel is used. Otherwise the language table is asked for the
    ''' same key, with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property Activity_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("Activity", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property TeacherActivity_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("TeacherActivity", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("TeacherActivity", "Teacher Activity")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property TeacherID_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("TeacherID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ToAssessment_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("ToAssessment", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ToAssessment", "To Assessment")
            End If
            Return ColLabel
        End Get
    End Property

    ''' <summary>
    ''' Adds exactly one stage no matter how many rows changed: three added or modified rows still
    ''' add 1, and no changed rows add nothing. Rows without an ItemModelBase, such as lookup-only
    ''' rows, are not counted. Nothing happens when there is no root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not RootViewModel Is Nothing Then
            If VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())).Count <> 0 Then RootViewModel.UpdateStages += 1
        End If
    End Sub

    ''' <summary>
    ''' Backing list used only when this collection is not a dependency. It is filled by
    ''' LoadLookupsAsync.
    ''' </summary>
    Private m_ActivityLK As List(Of LKActivityViewModel)
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            ' In dependency mode the setter still writes m_ActivityLK, but the getter ignores it
            ' and returns the parent's "ActivityLK" value.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
            End If

            Return m_ActivityLK
        End Get
        Set(value As List(Of LKActivityViewModel))
            m_ActivityLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
            End If

            ' FilterLookup receives the column name and the full list. The result is computed on
            ' each read and is not cached.
            Return FilterLookup(Of LKActivityViewModel)("Activity", ActivityLK)
        End Get
    End Property

    Private m_AssessmentLK As List(Of LKAssessmentViewModel)
    Public Property AssessmentLK As List(Of LKAssessmentViewModel)
        Get
            ' Same split as ActivityLK: the parent's list in dependency mode, the local field
            ' otherwise.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAssessmentViewModel))("AssessmentLK")
            End If

            Return m_AssessmentLK
        End Get
        Set(value As List(Of LKAssessmentViewModel))
            m_AssessmentLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableAssessmentLK As List(Of LKAssessmentViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKAssessmentViewModel))("AvailableAssessmentLK")
            End If

            Return FilterLookup(Of LKAssessmentViewModel)("Assessment", AssessmentLK)
        End Get
    End Property

    Public ReadOnly Property EditItemVisible As Boolean
        Get
            ' Requires the root to be a ContactViewModel. DirectCast throws InvalidCastException
            ' for any other type, and a Nothing root causes a NullReferenceException on
            ' EditModeVisible.
            Return DirectCast(RootViewModel, ContactViewModel).EditModeVisible AndAlso CurrentListViewModel IsNot Nothing
        End Get
    End Property

    ''' <param name="Predicate">Sql-Where-Clause (OHNE ‘where’) für die Abfrage</param>
    ''' <returns>TeacherActivityViewModelCollection=GetLookupList</returns>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call. With ClearList True, a failed request
        ' therefore leaves the collection empty.
        If ClearList Then VmList.Clear()

        Using DP As New TeacherActivityProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await DP.TeacherActivityLookupAsync(Predicate)
            ' On failure the reply is returned as it stands, and RefreshCollectionList is not
            ' reached.
            If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext

            For Each LKTeacherActivityModel As LKTeacherActivityModel In ServerReply.ModelList
                Dim LKTeacherActivityViewModel As New LKTeacherActivityViewModel With {
                .LKTeacherActivityModel = LKTeacherActivityModel
                }
                ' The full model is passed as Nothing and only the lookup wrapper is given, so
                ' these rows carry lookup fields only and are skipped by the update filters that
                ' test ItemModelBase.
                Await New TeacherActivityViewModel(Me, True, Nothing, LKTeacherActivityViewModel, False).InitialiseDataloadAsync
            Next
        End Using

        ' Of the lookup loaders, only this one refreshes the collection view, keeping the current
        ' record. Unlike the By variants, it does not skip keys already in the list when
        ' appending.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

        ' On success a new ServerReplyContext is returned rather than the proxy's reply.
        Return New ServerReplyContext
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetLookupList</returns>
    Public Async Function GetLookupByActivityAsync(ByVal Activity As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using DP As New TeacherActivityProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await DP.TeacherActivityLookupByActivityAsync(Activity)
            If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext

            For Each LKTeacherActivityModel As LKTeacherActivityModel In ServerReply.ModelList
                ' When appending, a row whose TeacherActivity key is already in VmList is skipped.
                ' For example, if key K is present and the server returns K and L, only L is
                ' added.
                If Not ClearList AndAlso VmList.Any(Function(x) x.TeacherActivity = LKTeacherActivityModel.TeacherActivity) Then Continue For

                Dim LKTeacherActivityViewModel As New LKTeacherActivityViewModel With {
                .LKTeacherActivityModel = LKTeacherActivityModel
                }
                Await New TeacherActivityViewModel(Me, True, Nothing, LKTeacherActivityViewModel, False).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetLookupList</returns>
    Public Async Function GetLookupByToAssessmentAsync(ByVal ToAssessment As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using DP As New TeacherActivityProxy(UseMaster, False)
            ' Same flow as GetLookupByActivityAsync, filtered by the assessment key instead.
            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await DP.TeacherActivityLookupByToAssessmentAsync(ToAssessment)
            If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext

            For Each LKTeacherActivityModel As LKTeacherActivityModel In ServerReply.ModelList
                If Not ClearList AndAlso VmList.Any(Function(x) x.TeacherActivity = LKTeacherActivityModel.TeacherActivity) Then Continue For

                Dim LKTeacherActivityViewModel As New LKTeacherActivityViewModel With {
                .LKTeacherActivityModel = LKTeacherActivityModel
                }
                Await New TeacherActivityViewModel(Me, True, Nothing, LKTeacherActivityViewModel, False).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetLookupList</returns>
    Public Async Function GetLookupByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using DP As New TeacherActivityProxy(UseMaster, False)
            ' Same flow again, filtered by the teacher key.
            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherActivityModel) = Await DP.TeacherActivityLookupByTeacherIDAsync(TeacherID)
            If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext

            For Each LKTeacherActivityModel As LKTeacherActivityModel In ServerReply.ModelList
                If Not ClearList AndAlso VmList.Any(Function(x) x.TeacherActivity = LKTeacherActivityModel.TeacherActivity) Then Continue For

                Dim LKTeacherActivityViewModel As New LKTeacherActivityViewModel With {
                .LKTeacherActivityModel = LKTeacherActivityModel
                }
                Await New TeacherActivityViewModel(Me, True, Nothing, LKTeacherActivityViewModel, False).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetItemList</returns>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        ' Fetches one full model by its key. The proxy here is not wrapped in Using.
        Dim ServerReply As ServerModelReplyContext(Of TeacherActivityModel)

        Dim DP As New TeacherActivityProxy(UseMaster, False)
        ServerReply = Await DP.GetTeacherActivityModelAsync(ID)

        ' VmList is cleared only when the server succeeds and returns a model. A failed or empty
        ' fetch leaves the current list untouched.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            VmList.Clear()
            Await New TeacherActivityViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync

            ' Standalone collections load their own lookups here. Dependency collections rely on
            ' the parent's lookups.
            If Not IsDependancyViewModel Then
                Me.LookupsLoaded = Await LoadLookupsAsync()
            End If

            ' Both list notifications are raised so that bindings to the raw list and to the
            ' filtered list re-read.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetList</returns>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of TeacherActivityModel)

        Using DP As New TeacherActivityProxy(UseMaster, False)
            ' Paging rule: Offset 0 clears the list before adding the page, and any later offset
            ' appends. For example, Offset 50 with Take 25 adds rows 51 to 75 to what is already
            ' loaded. IncludeArchive decides whether archived rows are requested.
            ServerReply = Await DP.GetTeacherActivityModelListAsync(IncludeArchive, Offset, Take)
            Await LoadListAsync(ServerReply, Offset = 0)
        End Using

        Return ServerReply.ToServerReplyContext
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetItemsByActivity</returns>
    Public Async Function GetItemsByActivityAsync(ByVal Activity As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherActivityModel))
        Dim ServerReply As ServerModelListReplyContext(Of TeacherActivityModel)

        Dim DP As New TeacherActivityProxy(UseMaster, False)
        ' The By-key item loaders default ClearList to False and append, whereas the lookup
        ' loaders default to True. LoadListAsync does not check for keys already present.
        ServerReply = Await DP.GetTeacherActivityModelListByActivityAsync(Activity)

        ' Rows are loaded before the lookups so they exist when the lookup notifications fire.
        Await LoadListAsync(ServerReply, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetItemsByToAssessment</returns>
    Public Async Function GetItemsByToAssessmentAsync(ByVal ToAssessment As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherActivityModel))
        Dim ServerReply As ServerModelListReplyContext(Of TeacherActivityModel)

        Dim DP As New TeacherActivityProxy(UseMaster, False)
        ' Same flow as GetItemsByActivityAsync, filtered by the assessment key.
        ServerReply = Await DP.GetTeacherActivityModelListByToAssessmentAsync(ToAssessment)

        Await LoadListAsync(ServerReply, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetItemsByTeacherID</returns>
    Public Async Function GetItemsByTeacherIDAsync(ByVal TeacherID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherActivityModel))
        Dim ServerReply As ServerModelListReplyContext(Of TeacherActivityModel)

        Dim DP As New TeacherActivityProxy(UseMaster, False)
        ' Same flow, filtered by the teacher key.
        ServerReply = Await DP.GetTeacherActivityModelListByTeacherIDAsync(TeacherID)

        Await LoadListAsync(ServerReply, ClearList)

        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    ''' <returns>TeacherActivityViewModelCollection=LoadList</returns>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TeacherActivityModel), Optional ByVal ClearList As Boolean = True) As Task
        ' On a failed reply nothing changes, not even a clear requested by ClearList, and no
        ' notifications are raised.
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()

            For Each TeacherActivityModel As TeacherActivityModel In ServerReply.ModelList
                ' Each model is wrapped with no lookup wrapper. The view models are awaited one at
                ' a time, so rows are initialised in server order.
                Await New TeacherActivityViewModel(Me, True, TeacherActivityModel, Nothing, False).InitialiseDataloadAsync
            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges by TeacherActivity key: a matching row gets the new ItemModel, and an unmatched key
    ''' gets a new view model. Each row is then initialised before its linked tables are loaded.
    ''' Rows already in VmList but absent from ItemList are left as they are.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of TeacherActivityModel)) As Task
        For Each ItemModel In ItemList
            Dim vm As TeacherActivityViewModel = VmList.Where(Function(x) x.TeacherActivity = ItemModel.TeacherActivity).FirstOrDefault
            If vm Is Nothing Then
                vm = New TeacherActivityViewModel(Me, True, ItemModel, Nothing, False)
            Else
                vm.ItemModel = ItemModel
            End If
            Await vm.InitialiseDataloadAsync
            Await vm.GetLinkedTablesAsync()

        Next ItemModel
    End Function

    ''' <param name="ObjectStateAction">ObjectStateAction</param>
    ''' <returns>TeacherActivityViewModelCollection=UpdateList</returns>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        ' If no step fails, the returned reply is the last one assigned. When nothing needs
        ' saving, that is the result of the final after-process hook.
        Dim ServerReply As New ServerReplyContext

        Dim DP As New TeacherActivityProxy(UseMaster, False)
        Dim UpdateToSyncList As New List(Of TeacherActivityModel)
        Dim DeleteList As New List(Of Guid)

        '1. Call onBeforeUpdate for all VMs to trigger required updates on VM-Data
        '       BeforeUpdateProcessUserCodeAsync is for updating the owner of the VM
        '       BeforeUpdateUserCodeAsync is for updating anything else

        For Each vm In VmList
            ' The process hook runs for every row, changed or not. The first failure stops the
            ' update before anything is sent to the server.
            ServerReply = Await vm.BeforeUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        ' The user hook runs only for rows that have a model and need updating under the requested
        ' ObjectStateAction.
        For Each vm In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await vm.BeforeUpdateUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        '3. update all models
        Dim UpdateableModels As List(Of TeacherActivityModel) = VmList.Where(Function(TeacherActivityViewModel) Not TeacherActivityViewModel.ItemModelBase Is Nothing AndAlso TeacherActivityViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(TeacherActivityViewModel) TeacherActivityViewModel.ItemModel).ToList
        ' With no updatable rows, the save, lookup refresh, sync lists, after-user hooks and
        ' UpdateProgress increment are all skipped. The after-process hooks and the accept loop
        ' still run.
        If UpdateableModels.Count > 0 Then
            ' All changed models go to the server in one call. A failure returns before any lookup
            ' record or sync list is touched.
            ServerReply = Await DP.UpdateTeacherActivityModelListAsync(UpdateableModels)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

            If ServerReply.Success Then
                '5. update lk models if any
                For Each vm In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    ' Added or modified rows get a fresh lookup record after the save, so
                    ' displayed fields match what was stored. A failed lookup fetch is not
                    ' reported and the loop simply moves on.
                    Dim LKTeacherActivityModelServerReply As ServerLKModelReplyContext(Of LKTeacherActivityModel) = Await DP.TeacherActivityLookupItemAsync(vm.TeacherActivity)
                    If LKTeacherActivityModelServerReply.Success Then
                        If vm.LKTeacherActivityViewModel IsNot Nothing AndAlso LKTeacherActivityModelServerReply.Model IsNot Nothing Then vm.LKTeacherActivityViewModel.LKTeacherActivityModel = LKTeacherActivityModelServerReply.Model
                    End If
                Next

                '6. update parentlist-to-sync
                For Each vm In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    ' Only rows whose lookup wrapper has ModifyProperties set take part in
                    ' syncing. Rows without a wrapper are skipped.
                    If Not vm.LKTeacherActivityViewModel Is Nothing AndAlso vm.LKTeacherActivityViewModel.ModifyProperties Then
                        If vm.ItemModel.IsAddedOrModified Then
                            ' Added or modified rows are sent as a new model holding just the four
                            ' key fields.
                            Dim TeacherActivityModel As New TeacherActivityModel With {.TeacherActivity = vm.TeacherActivity, .TeacherID = vm.TeacherID, .Activity = vm.Activity, .ToAssessment = vm.ToAssessment}
                            UpdateToSyncList.Add(TeacherActivityModel)
                        ElseIf vm.ItemModelBase.IsDeleted Then
                            ' Deleted rows contribute only their key to the delete sync list.
                            DeleteList.Add(vm.TeacherActivity)
                        End If
                    End If
                Next

                ' Sync lists are sent only when non-empty, updates before deletes, and the first
                ' failure returns.
                If UpdateToSyncList.Count > 0 Then
                    ServerReply = Await DP.UpdateTeacherActivityListToSyncAsync(True, UpdateToSyncList)
                    If Not ServerReply.Success Then
                        Return ServerReply
                    End If
                End If

                If DeleteList.Count > 0 Then
                    ServerReply = Await DP.DeleteTeacherActivityListToSyncAsync(True, DeleteList)
                    If Not ServerReply.Success Then
                        Return ServerReply
                    End If
                End If
            End If

            ' After-user hooks run only for rows the save actually added, modified or deleted.
            For Each vm In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await vm.AfterUpdateUserCodeAsync
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next

            If Not RootViewModel Is Nothing Then
                Dim ViewModel As IUpdateableViewModel = RootViewModel
                ' The root's progress counter moves by one for each successful batch save, not for
                ' each row.
                ViewModel.UpdateProgress = ViewModel.UpdateProgress + 1
            End If
        End If

        For Each vm In VmList
            ' Runs for every row, including unchanged ones. On failure the failing row's Modified
            ' flag is cleared before the reply is returned, and the accept loop is not reached.
            ServerReply = Await vm.AfterUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                vm.Modified = False
                Return ServerReply
            End If
        Next

        ' The filtered rows are copied with ToList first, so removing deleted rows from VmList
        ' inside the loop does not disturb the enumeration.
        For Each LK In VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList
            LK.ItemModel.AcceptAllChanges()

            ' Rows whose state is still Deleted after accepting changes are removed from the
            ' collection.
            If LK.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then VmList.Remove(LK)
        Next

        Return ServerReply
    End Function

    ''' <returns>TeacherActivityViewModelCollection=LoadLookups</returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded makes this run at most once per collection. In dependency mode it only
        ' sets the flag. It returns True even when a lookup request fails.
        If Not LookupsLoaded Then
            If Not IsDependancyViewModel Then
                Dim ActivityServerReply As ServerLKModelListReplyContext(Of LKActivityModel) = Await New ActivityProxy(UseMaster, False).ActivityLookupAsync("")
                Dim ActivityLK As New List(Of LKActivityViewModel)
                If ActivityServerReply.Success Then
                    For Each LKActivityModel As LKActivityModel In ActivityServerReply.ModelList
                        ActivityLK.Add(New LKActivityViewModel With {.LKActivityModel = LKActivityModel})
                    Next
                    Me.ActivityLK = ActivityLK
                Else
                    ' A failed request yields an empty list rather than Nothing, so
                    ' AvailableActivityLK always has a list to filter.
                    Me.ActivityLK = New List(Of LKActivityViewModel)
                End If

                ' These notifications make bound views re-read the filtered list and the display
                ' names derived from it.
                RaisePropertyChanged("AvailableActivityLK")
                RaisePropertyChanged("Activity_DisplayName")

                Dim AssessmentServerReply As ServerLKModelListReplyContext(Of LKAssessmentModel) = Await New AssessmentProxy(UseMaster, False).AssessmentLookupAsync("")
                Dim AssessmentLK As New List(Of LKAssessmentViewModel)
                If AssessmentServerReply.Success Then
                    For Each LKAssessmentModel As LKAssessmentModel In AssessmentServerReply.ModelList
                        AssessmentLK.Add(New LKAssessmentViewModel With {.LKAssessmentModel = LKAssessmentModel})
                    Next
                    Me.AssessmentLK = AssessmentLK
                Else
                    ' Same fallback for assessments: an empty list on failure.
                    Me.AssessmentLK = New List(Of LKAssessmentViewModel)
                End If

                RaisePropertyChanged("AvailableAssessmentLK")
                RaisePropertyChanged("ToAssessment_DisplayName")
            End If

            LookupsLoaded = True
        End If
        Return True
    End Function

    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As TeacherActivityViewModel) As Task(Of Boolean)
        ' EditItemVisible depends on CurrentListViewModel, so it is re-raised on every selection
        ' change before the toolbar refresh and the base handling.
        RaisePropertyChanged("EditItemVisible")
        ToolbarCoordinator.RefreshToolbarOnce()

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

    ''' <returns>TeacherActivityViewModelCollection=GetLookupItem</returns>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of TeacherActivityViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of TeacherActivityViewModel)
        Dim vm As TeacherActivityViewModel

        Using DP As New TeacherActivityProxy(UseMaster, False)
            ' Fetches a single lookup record by key. On failure the error context is copied into
            ' the typed reply and no row is created.
            Dim LKProxyReply As ServerLKModelReplyContext(Of LKTeacherActivityModel) = Await DP.TeacherActivityLookupItemAsync(ID)
            If Not LKProxyReply.Success Then
                ServerReply.SetError(LKProxyReply.ErrorContext, "")
                Return ServerReply
            End If

            ' The row is built from the lookup record only, with no full model.
            vm = New TeacherActivityViewModel(Me, True, Nothing, New LKTeacherActivityViewModel With {.LKTeacherActivityModel = LKProxyReply.Model}, False)
            Await vm.InitialiseDataloadAsync

            ServerReply.ReplyObject = vm

            ' The new row becomes the collection's current item before the reply is returned.
            Await SetCurrentListItemAsync(vm)
        End Using

        Return ServerReply
    End Function
End Class
