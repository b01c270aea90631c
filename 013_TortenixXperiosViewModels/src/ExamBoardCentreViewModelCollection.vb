' Loads exam board centre records from a data proxy into this collection's list of item view
' models, either as lightweight lookup entries or as full models, and writes changes back to the
' server. Each load method optionally clears VmList, builds an item view model per server record
' and awaits its data-load initialisation; full-item loads also load lookups when the collection
' is not a dependency. UpdateListAsync runs a fixed sequence of hook calls, a bulk save, a lookup
' refresh, sync calls, further hooks and finally change acceptance, stopping at the first
' unsuccessful reply. Column label properties prefer user-defined captions and fall back to
' language strings.
Imports Tortenix.Xperios.Core

Public Class ExamBoardCentreViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamBoardCentreViewModel)

#Region " Constructors "

    'Required if view model collection is not a dependant view model else you can use the Default constuctor
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        ' The root, parent and dependency flag are assigned before InitialiseViewModel, so the
        ' base initialisation runs with those settings already in place.
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False 'Set to true if the ViewModel contains a Parent and DependantLists
        MyBase.InitialiseViewModel()
    End Sub

#End Region

#Region " Logic/Properties/Methods/Etc "

    ''' <summary>
    ''' UserGetLabelDsc fills Dsc by reference when a user caption exists; when it returns False the
    ''' language string for the same key is used, with "Archive" as the default text. The three
    ''' label properties below follow the same pattern.
    ''' </summary>
    Public ReadOnly Property Archive_ColLabel As String
        Get

            Dim Dsc As String = ""

            If UserGetLabelDsc("Archive", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return Dsc

        End Get
    End Property

    Public ReadOnly Property ExamBoard_ColLabel As String
        Get

            Dim Dsc As String = ""

            If UserGetLabelDsc("ExamBoard", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If

            Return Dsc

        End Get
    End Property

    Public ReadOnly Property ExamBoardCentre_ColLabel As String
        Get

            Dim Dsc As String = ""

            If UserGetLabelDsc("ExamBoardCentre", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("ExamBoardCentre", "Exam Board Centre")
            End If

            Return Dsc

        End Get
    End Property

    Public ReadOnly Property ExamBoardCentreDsc_ColLabel As String
        Get

            Dim Dsc As String = ""

            If UserGetLabelDsc("ExamBoardCentreDsc", Dsc) = False Then
                ' Both this label and ExamBoardCentre_ColLabel fall back to the default text "Exam
                ' Board Centre"; only the language key differs.
                Dsc = XperiosLanguage.GetLanguageString("ExamBoardCentreDsc", "Exam Board Centre")
            End If

            Return Dsc

        End Get
    End Property

    ''' <summary>
    ''' Adds at most one stage per call, however many items changed: three modified items raise
    ''' UpdateStages by 1, and no changed items leave it unchanged. Nothing happens without a root
    ''' view model.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then RootViewModel.UpdateStages += 1
        End If

    End Sub

#Region " Data Loading "

#Region " Item/List "

    ''' <summary>
    ''' Builds lookup-only item view models with no full item model. If the server reply fails, the
    ''' list has already been cleared when ClearList is True and stays empty. Only this loader calls
    ''' RefreshCollectionList.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        Try

            If ClearList = True Then
                VmList.Clear()
            End If

            Dim PX As New DataProxy.ExamBoardCentreProxy(UseMaster, False)
            Using PX

                Dim SR = Await PX.ExamBoardCentreLookupAsync(Predicate)
                If SR.Success = False Then Return SR.ToServerReplyContext

                For Each LKM In SR.ModelList
                    Await (New ExamBoardCentreViewModel(Me, True, Nothing, New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = LKM}, False)).InitialiseDataloadAsync()
                Next

            End Using

            RefreshCollectionList()

            Return New ServerReplyContext

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "GetLookupListAsync", "")
            Throw
        End Try

    End Function

    Public Async Function GetLookupByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        Try

            If ClearList = True Then
                VmList.Clear()
            End If

            Dim PX As New DataProxy.ExamBoardCentreProxy(UseMaster, False)
            Using PX

                Dim SR = Await PX.ExamBoardCentreLookupByExamBoardAsync(ExamBoard)
                If SR.Success = False Then Return SR.ToServerReplyContext

                For Each LKM In SR.ModelList
                    ' When appending, centres already in VmList with the same ExamBoardCentre ID
                    ' are skipped to avoid duplicates; with ClearList True the list was just
                    ' emptied, so the check is bypassed.
                    If ClearList = False AndAlso (From x In VmList Where x.ExamBoardCentre = LKM.ExamBoardCentre).Any Then Continue For
                    Await (New ExamBoardCentreViewModel(Me, True, Nothing, New LKExamBoardCentreViewModel With {.LKExamBoardCentreModel = LKM}, False)).InitialiseDataloadAsync()
                Next

            End Using

            Return New ServerReplyContext

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "GetLookupByExamBoardAsync", "")
            Throw
        End Try

    End Function

    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Try

            Dim SR = Await (New DataProxy.ExamBoardCentreProxy(UseMaster, False)).GetExamBoardCentreModelAsync(ID)
            ' On failure or a missing model, the reply is returned unchanged and the current list
            ' is left intact, because clearing happens only after a successful fetch.
            If SR.Success = False OrElse SR.Model Is Nothing Then Return SR

            VmList.Clear()

            Await (New ExamBoardCentreViewModel(Me, True, SR.Model, Nothing, False)).InitialiseDataloadAsync()

            ' Lookups are loaded only for a standalone collection; a dependency collection skips
            ' this step.
            If IsDependancyViewModel = False Then
                Dim LL = LoadLookupsAsync
                LookupsLoaded = Await LL
            End If

            ' Both list properties are notified explicitly so bindings to the full list and the
            ' filtered list refresh.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

            Return SR

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "GetItemAsync", "")
            Throw
        End Try

    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Try

            Using PX As New DataProxy.ExamBoardCentreProxy(UseMaster, False)

                ' Paging: Offset 0 replaces the list, so Offset 0, Take 50 clears and loads the
                ' first page, while Offset 50, Take 50 appends the next page to it.
                Dim SR = Await PX.GetExamBoardCentreModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
                Await LoadListAsync(SR, Offset = 0)
                Return SR.ToServerReplyContext

            End Using

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "GetListAsync", "")
            Throw
        End Try


    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls append, unlike the lookup loaders whose
    ''' default is True. The raw server reply is returned even when it reports failure.
    ''' </summary>
    Public Async Function GetItemsByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.ExamBoardCentreModel))
        Try

            Dim SR = Await (New DataProxy.ExamBoardCentreProxy(UseMaster, False)).GetExamBoardCentreModelListByExamBoardAsync(ExamBoard)
            Await LoadListAsync(SR, ClearList)

            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            Return SR

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "GetItemsByExamBoardAsync", "")
            Throw
        End Try
    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.ExamBoardCentreModel), Optional ClearList As Boolean = True) As Task

        Try

            ' A failed reply leaves VmList untouched and raises no change notifications.
            If ServerReply.Success = True Then

                If ClearList = True Then
                    VmList.Clear()
                End If

                For Each M In ServerReply.ModelList
                    Await (New ExamBoardCentreViewModel(Me, True, M, Nothing, False)).InitialiseDataloadAsync()
                Next

                RaisePropertyChanged("VmList")
                RaisePropertyChanged("VmFilteredList")

            End If

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "LoadListAsync", "")
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Matches each incoming model to an existing item by ExamBoardCentre ID: a match gets its
    ''' ItemModel replaced, otherwise a new item view model is built. Items already in VmList but
    ''' absent from ItemList are left alone, and an empty ItemList does nothing.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.ExamBoardCentreModel)) As Task

        Try

            For Each Itm In ItemList

                Dim VM = VmList.Where(Function(x) x.ExamBoardCentre = Itm.ExamBoardCentre).FirstOrDefault
                If VM Is Nothing Then
                    VM = New ExamBoardCentreViewModel(Me, True, Itm, Nothing, False)
                Else
                    VM.ItemModel = Itm
                End If

                ' Initialisation is awaited before linked tables are loaded, so linked-table
                ' loading runs against the refreshed model.
                Await VM.InitialiseDataloadAsync

                'Load Linked TableLists
                Await VM.GetLinkedTablesAsync

            Next

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "LoadDependantListAsync", "")
            Throw
        End Try

    End Function

#End Region

#End Region

#Region " Update "

    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim SR As New ServerReplyContext

        Try

            Dim PX As New DataProxy.ExamBoardCentreProxy(UseMaster, False)
            Dim SyncModels As New List(Of Models.ExamBoardCentreModel)
            Dim DeleteIDs As New List(Of Guid)

            'Pre Update User Code 
            For Each VM In VmList
                ' Process hooks run for every item, changed or not, and any failure returns before
                ' anything is saved.
                SR = Await VM.BeforeUpdateProcessUserCodeAsync
                If SR.Success = False Then Return SR
            Next

            'Pre Update User Code 
            For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Update hooks run only for items whose model needs saving under the requested
                ' ObjectStateAction.
                SR = Await VM.BeforeUpdateUserCodeAsync
                If SR.Success = False Then Return SR
            Next

            Dim UpdateModels = VmList.Where(Function(ExamBoardCentreViewModel) ExamBoardCentreViewModel.ItemModelBase IsNot Nothing AndAlso ExamBoardCentreViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ExamBoardCentreViewModel) ExamBoardCentreViewModel.ItemModel).ToList
            If UpdateModels.Count > 0 Then

                ' All qualifying models are sent in one bulk call; a failure returns immediately
                ' and skips sync and all later hooks.
                SR = Await PX.UpdateExamBoardCentreModelListAsync(UpdateModels)
                If SR.Success = False Then
                    Return SR
                ElseIf SR.Success = True Then

                    For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                        ' After a successful save, each added or modified item's lookup entry is
                        ' refetched so its displayed lookup data matches the server.
                        Dim LKSR = Await PX.ExamBoardCentreLookupItemAsync(VM.ExamBoardCentre)
                        If LKSR.Success = True AndAlso VM.LKExamBoardCentreViewModel IsNot Nothing AndAlso LKSR.Model IsNot Nothing Then
                            VM.LKExamBoardCentreViewModel.LKExamBoardCentreModel = LKSR.Model
                        End If
                    Next

                End If

                'Sync Changes
                For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    ' Sync data is built only for items whose lookup view model has
                    ' ModifyProperties set: added or modified items contribute a copy of their
                    ' four fields, deleted items contribute only their ID.
                    If VM.LKExamBoardCentreViewModel IsNot Nothing AndAlso VM.LKExamBoardCentreViewModel.ModifyProperties Then
                        If VM.ItemModel.IsAddedOrModified Then
                            SyncModels.Add(New Models.ExamBoardCentreModel With {.ExamBoardCentre = VM.ExamBoardCentre, .ExamBoardCentreDsc = VM.ExamBoardCentreDsc, .ExamBoard = VM.ExamBoard, .Archive = VM.Archive})
                        ElseIf VM.ItemModelBase.IsDeleted Then
                            DeleteIDs.Add(VM.ExamBoardCentre)
                        End If
                    End If
                Next

                If SyncModels.Count > 0 Then
                    SR = Await PX.UpdateExamBoardCentreListToSyncAsync(True, SyncModels)
                    If SR.Success = False Then Return SR
                End If

                If DeleteIDs.Count > 0 Then
                    SR = Await PX.DeleteExamBoardCentreListToSyncAsync(True, DeleteIDs)
                    If SR.Success = False Then Return SR
                End If

                'Post Update User Code 
                For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    SR = Await VM.AfterUpdateUserCodeAsync
                    If SR.Success = False Then Return SR
                Next

                ' Progress advances once per collection, and only when something was actually
                ' saved.
                If MyBase.RootViewModel IsNot Nothing Then MyBase.RootViewModel.UpdateProgress += 1

            End If

            'Post Update Process User Code 
            For Each VM In VmList
                ' The first failing after-process hook clears that item's Modified flag and
                ' returns, so no changes are accepted for any item.
                SR = Await VM.AfterUpdateProcessUserCodeAsync
                If SR.Success = False Then
                    VM.Modified = False
                    Return SR
                End If
            Next

            'AcceptChanges to Current ViewModelCollection
            For Each ExamBoardCentreViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
                ' The filter was materialised with ToList because deleted items are removed from
                ' VmList inside this loop, which would otherwise change the collection being
                ' enumerated. Items still in the Deleted state after accepting changes are
                ' dropped.
                ExamBoardCentreViewModel.ItemModel.AcceptAllChanges()
                If ExamBoardCentreViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                    VmList.Remove(ExamBoardCentreViewModel)
                End If
            Next

        Catch ex As Exception
            ' The exception is logged and rethrown with its original stack trace; the same pattern
            ' is used in every method here.
            XperiosViewModel.LogError(ex, "UpdateListAsync", "")
            Throw
        End Try

        ' Returns the last reply received; with an empty list this is the fresh ServerReplyContext
        ' created at the start.
        Return SR

    End Function

#End Region

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        Try

            ' This collection has no lookups of its own, so loading always reports success.
            Return Await Task.FromResult(True)

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "LoadLookupsAsync", "")
            Throw
        End Try

    End Function

    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ExamBoardCentreViewModel))

        Dim Reply As New ServerObjectReplyContext(Of ExamBoardCentreViewModel)

        Try

            Using PX As New DataProxy.ExamBoardCentreProxy(UseMaster, False)

                Dim SR = Await PX.ExamBoardCentreLookupItemAsync(ID)

                If SR.Success = False Then
                    ' A failed lookup copies the server's error context into the typed reply and
                    ' leaves the current list item unchanged.
                    Reply.SetError(SR.ErrorContext, "")
                    Return Reply
                Else
                    ' On success the lookup-only item view model is initialised, returned and made
                    ' the current list item.
                    Dim VM As New ExamBoardCentreViewModel(Me, True, Nothing, New LKExamBoardCentreViewModel() With {.LKExamBoardCentreModel = SR.Model}, False)
                    Await VM.InitialiseDataloadAsync
                    Reply.ReplyObject = VM
                    Await Me.SetCurrentListItemAsync(VM)
                End If

            End Using

            Return Reply

        Catch ex As Exception
            XperiosViewModel.LogError(ex, "GetLookupItemAsync", "")
            Throw
        End Try

    End Function

#End Region

End Class
