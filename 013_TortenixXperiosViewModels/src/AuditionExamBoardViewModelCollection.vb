' Wraps audition exam board records in a list of item view models and keeps that list in step with
' the server through AuditionExamBoardProxy. Items arrive either as full models through
' GetItemAsync, GetListAsync, GetItemsBy… and LoadDependantListAsync, or as lookup models through
' the GetLookup… methods, and each is built with this collection passed in. UpdateListAsync saves
' the list in a fixed order of user-code hooks, a batch update, lookup refresh, sync calls and
' change acceptance. IsDependancyViewModel decides whether the exam board lookup is loaded and
' held here or read by name from the parent view model. LookupsLoaded ensures lookups are fetched
' at most once.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class AuditionExamBoardViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionExamBoardViewModel)

    ''' <summary>
    ''' The root and parent are stored before InitialiseViewModel runs. By default the collection is
    ''' a dependency, so its lookups come from the parent view model rather than from the server.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    '# Labels
    '# Lable for Audition field
    Public ReadOnly Property Audition_ColLabel As String
        Get
            ' A user-defined label wins; only when UserGetLabelDsc reports none is the language
            ' string used, with "Audition" as its fallback text.
            Dim Result As String = ""
            If UserGetLabelDsc("Audition", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return Result
        End Get
    End Property

    '# Lable for Audition Exam Board field
    Public ReadOnly Property AuditionExamBoard_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("AuditionExamBoard", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("AuditionExamBoard", "Audition Exam Board")
            End If
            Return Result
        End Get
    End Property

    '# Lable for Exam Board field
    Public ReadOnly Property ExamBoard_ColLabel As String
        Get
            Dim Result As String = ""
            If UserGetLabelDsc("ExamBoard", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ExamBoard", "Exam Board")
            End If
            Return Result
        End Get
    End Property

    '# Update Progress Load Stages
    Public Sub IncrementUpdateStages()
        ' Adds a single stage per collection, not per item. With five items of which two are
        ' modified, UpdateStages rises by 1. With no pending add, modify or delete, or no root,
        ' nothing changes.
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    Private m_ExamBoardLK As List(Of LKExamBoardViewModel)
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            ' In dependency mode the parent is asked for a value under the name "ExamBoardLK". The
            ' setter writes only the local field, and the getter returns that field only when
            ' IsDependancyViewModel is False.
            If IsDependancyViewModel = True Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardViewModel))(NameOf(ExamBoardLK))
            Else
                Return m_ExamBoardLK
            End If
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            m_ExamBoardLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKExamBoardViewModel))(NameOf(AvailableExamBoardLK))
            Else
                ' The locally held list is passed through FilterLookup under the field name
                ' "ExamBoard".
                Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
            End If
        End Get
    End Property

    ''' <summary>
    ''' When ClearList is True, the list is emptied before the server call, so a failed call leaves
    ''' it empty. When it is False, rows whose AuditionExamBoard key is already present are skipped.
    ''' For example, holding keys A and B and receiving B and C adds only C.
    ''' </summary>
    Public Async Function GetLookupByExamBoardAsync(ExamBoard As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKAuditionExamBoardModel) = Await AuditionExamBoardProxy.AuditionExamBoardLookupByExamBoardAsync(ExamBoard)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each LKAuditionExamBoardModel In ServerReply.ModelList
                If ClearList = False Then
                    If VmList.Any(Function(x) x.AuditionExamBoard = LKAuditionExamBoardModel.AuditionExamBoard) Then
                        Continue For
                    End If
                End If
                ' The item is built from the lookup model alone, with no full model, and is not
                ' added here by any explicit call.
                Await New AuditionExamBoardViewModel(Me, True, Nothing, New LKAuditionExamBoardViewModel With {.LKAuditionExamBoardModel = LKAuditionExamBoardModel}, False).InitialiseDataloadAsync
            Next
        End Using

        ' A new reply is returned, not the server's. No change notification is raised here.
        Return New ServerReplyContext
    End Function

    '# Data Loading Methods

    Public Async Function GetItemAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            Dim ServerReply As ServerModelReplyContext(Of AuditionExamBoardModel) = Await AuditionExamBoardProxy.GetAuditionExamBoardModelAsync(ID)
            ' A failed call or a missing model returns before VmList is cleared, so the current
            ' items stay in place.
            If ServerReply.Success = False OrElse ServerReply.Model Is Nothing Then Return ServerReply

            VmList.Clear()
            Await New AuditionExamBoardViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync

            ' Lookups are fetched only when this collection owns them; a dependency relies on its
            ' parent.
            If IsDependancyViewModel = False Then
                Me.LookupsLoaded = Await LoadLookupsAsync()
            End If

            ' Both the raw and filtered lists are announced, so views bound to either one refresh.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

            Return ServerReply
        End Using
    End Function

    ''' <summary>
    ''' The first page replaces the list and later pages append. Offset 0 with Take 50 clears the
    ''' list and loads rows 0 to 49; a following call with Offset 50 adds the next rows after them.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            Dim ServerReply As ServerModelListReplyContext(Of AuditionExamBoardModel) = Await AuditionExamBoardProxy.GetAuditionExamBoardModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so by default results are appended, with no key check
    ''' inside LoadListAsync.
    ''' </summary>
    Public Async Function GetItemsByAuditionAsync(Audition As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionExamBoardModel))
        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            Dim ServerReply As ServerModelListReplyContext(Of AuditionExamBoardModel) = Await AuditionExamBoardProxy.GetAuditionExamBoardModelListByAuditionAsync(Audition)
            Await LoadListAsync(ServerReply, ClearList)

            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            Return ServerReply
        End Using
    End Function

    Public Async Function GetItemsByExamBoardAsync(ExamBoard As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionExamBoardModel))
        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            Dim ServerReply As ServerModelListReplyContext(Of AuditionExamBoardModel) = Await AuditionExamBoardProxy.GetAuditionExamBoardModelListByExamBoardAsync(ExamBoard)
            Await LoadListAsync(ServerReply, ClearList)

            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            Return ServerReply
        End Using
    End Function

    '# Accept ServerReply Object
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of AuditionExamBoardModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply leaves the list untouched and raises no notifications.
        If ServerReply.Success = False Then Exit Function
        If ClearList Then VmList.Clear()

        For Each Item In ServerReply.ModelList
            Await New AuditionExamBoardViewModel(Me, True, Item, Nothing, False).InitialiseDataloadAsync
        Next

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
    End Function

    '# Load Dependant Lists
    Public Async Function LoadDependantListAsync(ItemList As List(Of AuditionExamBoardModel)) As Task
        Dim AuditionExamBoardViewModel As AuditionExamBoardViewModel
        For Each ItemModel In ItemList
            ' FirstOrDefault takes the first item with the key, so only that one is refreshed if
            ' the key occurs twice.
            AuditionExamBoardViewModel = VmList.Where(Function(x) x.AuditionExamBoard = ItemModel.AuditionExamBoard).FirstOrDefault
            If AuditionExamBoardViewModel Is Nothing Then
                AuditionExamBoardViewModel = New AuditionExamBoardViewModel(Me, True, ItemModel, Nothing, False)
            Else
                AuditionExamBoardViewModel.ItemModel = ItemModel
            End If
            Await AuditionExamBoardViewModel.InitialiseDataloadAsync

            Await AuditionExamBoardViewModel.GetLinkedTablesAsync
        Next
    End Function

    '# Save Data
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Any) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext

        For Each ItemViewModel In VmList
            ServerReply = Await ItemViewModel.BeforeUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        ' ObjectStateAction limits which items count as needing an update; the same filter is used
        ' again for the batch and for acceptance.
        For Each AuditionExamBoardViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await AuditionExamBoardViewModel.BeforeUpdateUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)

            Dim AuditionExamBoardModelList As List(Of AuditionExamBoardModel) = VmList.
                Where(Function(AuditionExamBoardViewModel) AuditionExamBoardViewModel.ItemModelBase IsNot Nothing AndAlso AuditionExamBoardViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                Select(Function(AuditionExamBoardViewModel) AuditionExamBoardViewModel.ItemModel).ToList
            ' When no item needs saving, no server call is made, and the Success test below checks
            ' the reply left by the hook loops.
            If AuditionExamBoardModelList.Count > 0 Then
                ServerReply = Await AuditionExamBoardProxy.UpdateAuditionExamBoardModelListAsync(AuditionExamBoardModelList)
                If ServerReply.Success = False Then Return ServerReply
            End If

            If ServerReply.Success Then
                Dim AuditionExamBoardModelListToSync As New List(Of AuditionExamBoardModel)
                Dim AuditionExamBoardModelListToDelete As New List(Of Guid)
                '# Sync Lookup Data
                Dim LKServerReply As ServerLKModelReplyContext(Of LKAuditionExamBoardModel)
                ' For items flagged WasAddedOrModified, the lookup record is fetched again by key.
                ' It replaces the item's lookup model only when the fetch succeeded, a model came
                ' back and the item has a lookup view model. A failed fetch is ignored rather than
                ' returned.
                For Each AuditionExamBoardViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    LKServerReply = Await AuditionExamBoardProxy.AuditionExamBoardLookupItemAsync(AuditionExamBoardViewModel.AuditionExamBoard)

                    '# Update LK values
                    If LKServerReply.Success AndAlso AuditionExamBoardViewModel.LKAuditionExamBoardViewModel IsNot Nothing AndAlso LKServerReply.Model IsNot Nothing Then
                        AuditionExamBoardViewModel.LKAuditionExamBoardViewModel.LKAuditionExamBoardModel = LKServerReply.Model
                    End If
                Next

                '# Update Modified values
                For Each AuditionExamBoardViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    ' Only items whose lookup view model has ModifyProperties set take part. Added
                    ' or modified state is tested first. Such items send a fresh model carrying
                    ' just the AuditionExamBoard, Audition and ExamBoard keys, while deleted ones
                    ' send only their key.
                    If AuditionExamBoardViewModel.LKAuditionExamBoardViewModel IsNot Nothing AndAlso AuditionExamBoardViewModel.LKAuditionExamBoardViewModel.ModifyProperties Then
                        If AuditionExamBoardViewModel.ItemModel.IsAddedOrModified Then
                            Dim AuditionExamBoardModel As New AuditionExamBoardModel
                            AuditionExamBoardModel.AuditionExamBoard = AuditionExamBoardViewModel.AuditionExamBoard
                            AuditionExamBoardModel.Audition = AuditionExamBoardViewModel.Audition
                            AuditionExamBoardModel.ExamBoard = AuditionExamBoardViewModel.ExamBoard
                            AuditionExamBoardModelListToSync.Add(AuditionExamBoardModel)

                        ElseIf AuditionExamBoardViewModel.ItemModelBase.IsDeleted() Then
                            AuditionExamBoardModelListToDelete.Add(AuditionExamBoardViewModel.AuditionExamBoard)

                        End If
                    End If
                Next

                If AuditionExamBoardModelListToSync.Count > 0 Then
                    ' Sync and delete calls run only for non-empty lists, sync before delete, and
                    ' a failure in the sync call prevents the delete call.
                    ServerReply = Await AuditionExamBoardProxy.UpdateAuditionExamBoardListToSyncAsync(True, AuditionExamBoardModelListToSync)
                    If ServerReply.Success = False Then Return ServerReply
                End If

                If AuditionExamBoardModelListToDelete.Count > 0 Then
                    ServerReply = Await AuditionExamBoardProxy.DeleteAuditionExamBoardListToSyncAsync(True, AuditionExamBoardModelListToDelete)

                    If ServerReply.Success = False Then Return ServerReply
                End If
            Else
                Return ServerReply
            End If
        End Using

        ' Post-update hooks run only on items flagged WasAddedOrModifiedOrDeleted, after every
        ' server call has succeeded.
        For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
            ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        '# Update Progress Load Stages
        If RootViewModel IsNot Nothing Then
            ' Progress advances by one per completed list save, however many items were written.
            RootViewModel.UpdateProgress += 1
        End If

        For Each ItemViewModel In VmList
            ServerReply = Await ItemViewModel.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                ' When a post-process hook fails, that item's Modified flag is cleared before
                ' returning. No item's changes are accepted in that case.
                ItemViewModel.Modified = False

                Return ServerReply
            End If
        Next

        '# Accept Changes
        For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' ToList snapshots the query because deleted items are removed from VmList inside this
            ' loop, which would otherwise disturb the enumeration.
            ItemViewModel.ItemModel.AcceptAllChanges()

            ' An item still in the Deleted state after acceptance leaves the list, so only live
            ' rows remain.
            If ItemViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(ItemViewModel)
            End If
        Next

        Return ServerReply
    End Function

    ''' <summary>
    ''' Runs its body only while LookupsLoaded is False. In dependency mode it just sets the flag. A
    ''' failed fetch yields an empty ExamBoardLK rather than an error, and the result is always
    ''' True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            If IsDependancyViewModel = False Then
                Using ExamBoardProxy As New ExamBoardProxy(UseMaster, False)
                    ' An empty predicate is passed to request the exam board lookup list.
                    Dim ServerReply As ServerLKModelListReplyContext(Of LKExamBoardModel) = Await ExamBoardProxy.ExamBoardLookupAsync("")
                    Dim LKExamBoardList As New List(Of LKExamBoardViewModel)
                    If ServerReply.Success Then
                        For Each LKExamBoardModel In ServerReply.ModelList
                            LKExamBoardList.Add(New LKExamBoardViewModel With {.LKExamBoardModel = LKExamBoardModel})
                        Next
                        ExamBoardLK = LKExamBoardList
                    Else
                        ExamBoardLK = New List(Of LKExamBoardViewModel)
                    End If
                    ' AvailableExamBoardLK and ExamBoard_DisplayName depend on ExamBoardLK, so
                    ' both are re-announced after it changes.
                    RaisePropertyChanged("AvailableExamBoardLK")
                    RaisePropertyChanged("ExamBoard_DisplayName")
                End Using
            End If

            LookupsLoaded = True
        End If

        Return True
    End Function

    ''' <summary>
    ''' On failure, the server's error context is copied into the object reply with an empty message
    ''' and no item is created. On success, the item is built from the lookup model, returned and
    ''' made the current list item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As System.Guid) As Task(Of ServerObjectReplyContext(Of AuditionExamBoardViewModel))
        Dim ServerObjectReply As New ServerObjectReplyContext(Of AuditionExamBoardViewModel)
        Dim ServerReply As ServerLKModelReplyContext(Of LKAuditionExamBoardModel)
        Dim AuditionExamBoardViewModel As AuditionExamBoardViewModel

        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            ServerReply = Await AuditionExamBoardProxy.AuditionExamBoardLookupItemAsync(ID)
            If ServerReply.Success = False Then
                ServerObjectReply.SetError(ServerReply.ErrorContext, "")
                Return ServerObjectReply
            End If

            AuditionExamBoardViewModel = New AuditionExamBoardViewModel(Me, True, Nothing, New LKAuditionExamBoardViewModel With {.LKAuditionExamBoardModel = ServerReply.Model}, False)
            Await AuditionExamBoardViewModel.InitialiseDataloadAsync

            ServerObjectReply.ReplyObject = AuditionExamBoardViewModel
            Await SetCurrentListItemAsync(AuditionExamBoardViewModel)
        End Using

        Return ServerObjectReply
    End Function

    '# Lookup Data Loading Methods
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKAuditionExamBoardModel) = Await AuditionExamBoardProxy.AuditionExamBoardLookupAsync(Predicate)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each LKAuditionExamBoardModel In ServerReply.ModelList
                Await New AuditionExamBoardViewModel(Me, True, Nothing, New LKAuditionExamBoardViewModel With {.LKAuditionExamBoardModel = LKAuditionExamBoardModel}, False).InitialiseDataloadAsync
            Next
        End Using

        ' Unlike the other lookup loaders, this one refreshes the collection view after loading.
        RefreshCollectionList()

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Works like GetLookupByExamBoardAsync, but by audition: clearing empties the list first, and
    ''' merging skips keys already present.
    ''' </summary>
    Public Async Function GetLookupByAuditionAsync(Audition As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using AuditionExamBoardProxy As New AuditionExamBoardProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKAuditionExamBoardModel) = Await AuditionExamBoardProxy.AuditionExamBoardLookupByAuditionAsync(Audition)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each LKAuditionExamBoardModel In ServerReply.ModelList
                If ClearList = False Then
                    If VmList.Any(Function(x) x.AuditionExamBoard = LKAuditionExamBoardModel.AuditionExamBoard) Then
                        Continue For
                    End If
                End If
                Await New AuditionExamBoardViewModel(Me, True, Nothing, New LKAuditionExamBoardViewModel With {.LKAuditionExamBoardModel = LKAuditionExamBoardModel}, False).InitialiseDataloadAsync
            Next
        End Using

        ' A new success reply is returned, and no change notification or collection refresh
        ' follows.
        Return New ServerReplyContext
    End Function
End Class
