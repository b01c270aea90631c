' Holds the audition item view models for a record card and keeps them in step with the server
' through DataProxy.AuditionItemProxy. GetItem, GetItemsByAudition and LoadDependantList rebuild
' vmList, select an item and raise change notices for vmList and vmFilteredList; lookups load only
' when the collection is not a dependency list. UpdateListAsync saves changes in order: sync adds,
' sync deletes, the full changed models, then a lookup refresh per saved item. The parent record
' card is shared state that receives UpdateStages and UpdateProgress counts and current-item
' notices.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

Public Class AuditionItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionItemViewModel)
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Wires the collection to its owners; ParentRecordCardViewModel is kept separately because
    ''' later methods report stages, progress and current-item changes to it even when
    ''' ParentViewModel is another view model.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' With no ParentViewModel given, the record card acts as the parent, so ParentViewModel is
        ' never left Nothing by this constructor.
        If ParentViewModel Is Nothing Then
            '--here if independant list
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            '--here if dependant list
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub


#Region " Properties "

    ''' <summary>
    ''' returns the items that are not deleted, sorted by Position
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function GetFilteredList() As IEnumerable(Of AuditionItemViewModel)
        ' Items whose ItemModel is Nothing are kept rather than dropped, so unattached entries
        ' still show; ordering by Position gives the display order regardless of load order.
        Return vmList.Where(Function(x) x.ItemModel Is Nothing OrElse Not x.ItemModel.IsDeleted()).OrderBy(Function(x) x.Position)
    End Function

    ''' <summary>
    ''' Builds a fresh collection holding one design-mode item each time it is read, using the
    ''' parameterless constructor so no parent is set.
    ''' </summary>
    Public Shared ReadOnly Property AuditionItemViewModelCollection_DesignMode As AuditionItemViewModelCollection
        Get
            Dim ViewModelCollection As New AuditionItemViewModelCollection
            ViewModelCollection.vmList.Add(AuditionItemViewModel.AuditionItemViewModel_DesignMode)
            Return ViewModelCollection
        End Get
    End Property

#End Region


#Region " Load Models "
    ''' <summary>
    ''' resulting vmList in model is in random arrangement of items added can cause unexpected, out of step reactions of screens as changes of selectedItemModel can raise Reselecting screens
    ''' ensure that any non-dependant lists receive a call to SetSelected after the list is loaded
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <returns></returns>
    Public Async Function GetItem(ID As Guid, AuditionItemDependantsFlag As AuditionItemDependantEnum) As Task(Of ServerReplyContext)
        ' A new proxy is created per call, so no connection state is shared between loads.
        Dim AuditionItemProxy As New DataProxy.AuditionItemProxy
        Dim ServerModelReply As ServerModelReplyContext(Of AuditionItemModel) = Await AuditionItemProxy.GetAuditionItemAsync(ID, AuditionItemDependantsFlag)

        If ServerModelReply.Success Then
            ' A successful reply with no model returns before vmList is cleared, leaving the
            ' current items, selection and lookups untouched.
            If ServerModelReply.Model Is Nothing Then
                Return ServerModelReply
            End If

            vmList.Clear()
            Dim AuditionItemViewModel = New AuditionItemViewModel(Me, True) With {
                .ItemModelBase = ServerModelReply.Model
            }
            ' Bit test on the flag mask: if the mask has the AuditionItemTimeSlots bit among
            ' others, the And leaves just that bit and the equality holds, so time slots load only
            ' when they were requested from the server.
            If (AuditionItemDependantsFlag And AuditionItemDependantEnum.AuditionItemTimeSlots) = AuditionItemDependantEnum.AuditionItemTimeSlots Then
                AuditionItemViewModel.AuditionItemTimeSlotViewModelCollection.LoadDependantList(ServerModelReply.Model.AuditionItemTimeSlotModels)
            End If

            ' Dependency lists leave lookups to their parent; only an independent list loads them
            ' here.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookups()
            End If

            SetSelected()

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' The reply is returned whether or not it succeeded, so callers must check Success; on
        ' failure vmList is unchanged.
        Return ServerModelReply
    End Function

    ''' <summary>
    ''' The dependants mask is passed straight to the server, and the reply is returned to the
    ''' caller even when loading failed.
    ''' </summary>
    Public Async Function GetItemsByAudition(Audition As Guid, IncludeAuditionItemDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of AuditionItemModel))
        Dim AuditionItemProxy As New DataProxy.AuditionItemProxy
        '--OK to get list here if dependant list
        Dim ServerReply As ServerModelListReplyContext(Of AuditionItemModel) = Await AuditionItemProxy.GetAuditionItemByAuditionAsync(Audition, IncludeAuditionItemDependantsMask)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

#End Region

    ''' <summary>
    ''' resulting vmList in model is in random arrangement of items added can cause unexpected, out of step reactions of screens as changes of selectedItemModel can raise Reselecting screens
    ''' ensure that any non-dependant lists receive a call to SetSelected after the list is loaded
    ''' </summary>
    ''' <param name="ServerReply"></param>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionItemModel))
        ' On a failed reply the old vmList is kept and no change notices are raised.
        If ServerReply.Success Then
            vmList.Clear()
            For Each AuditionItemModel In ServerReply.ModelList
                Dim AuditionItemViewModel = New AuditionItemViewModel(Me, True) With {
                    .ItemModelBase = AuditionItemModel
                }

            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' Selection runs whenever the list is non-empty, including after a failed reply where the
        ' previous items remain.
        If vmList.Count > 0 Then
            SetSelected()
        End If
    End Sub

    Public Sub LoadDependantList(ItemList As List(Of AuditionItemModel))
        ' A new collection instance replaces the old one instead of clearing it, so anything bound
        ' to the old instance only sees the change through the vmList notice below.
        vmList = New ObjectModel.ObservableCollection(Of AuditionItemViewModel)

        ' ItemList must not be Nothing; an empty list leaves vmList empty and skips selection.
        For Each AuditionItemModel In ItemList
            Dim Item = New AuditionItemViewModel(Me, True) With {
                    .ItemModel = AuditionItemModel
                }

        Next
        If vmList.Count > 0 Then
            SetSelected()
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    Public Overloads Function Add(AuditionItemModel As AuditionItemModel) As AuditionItemViewModel
        ' The ID is copied from the model's AuditionItem key so RefreshModifiedItem can find this
        ' item later; the model must not be Nothing.
        Return New AuditionItemViewModel(Me, True) With {.ID = AuditionItemModel.AuditionItem _
                                                          , .ItemModelBase = AuditionItemModel}
    End Function

#Region "INotifyProperty Changed"

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' An empty property name signals that all properties changed; when no item has the ID, the
        ' null-conditional call does nothing.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault?.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        ' Adds one stage when at least one item has pending changes, however many there are, and
        ' skips it when no record card is set.
        If ParentRecordCardViewModel IsNot Nothing AndAlso
            vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub

    Public Overrides Sub CurrentListViewModelChanged()
        ' Requires a record card parent; a collection built with the parameterless constructor has
        ' none.
        ParentRecordCardViewModel.PropertyModified(Of AuditionItemViewModel)("CurrentListViewModel", Nothing)
    End Sub
#End Region

#Region "update Model Methods "
    ''' <summary>
    ''' Each step stops and returns the failing reply; if nothing is changed the default
    ''' ServerReplyContext is returned without any server call.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim AuditionItemProxy As New DataProxy.AuditionItemProxy
        Dim ItemListToAdd As New List(Of syncAuditionItemModel)
        Dim ItemListToDelete As New List(Of Guid)

        ' An item whose lookup reports ModifyProperties goes to the sync-add list unless it
        ' is deleted; deleted items go to the delete list.
        For Each AuditionItemViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If Not AuditionItemViewModel.ItemModelBase.IsDeleted AndAlso AuditionItemViewModel.LKAuditionItemViewModel IsNot Nothing AndAlso
                            AuditionItemViewModel.LKAuditionItemViewModel.ModifyProperties Then
                Dim ItemModel As New syncAuditionItemModel With {
                    .AuditionItem = AuditionItemViewModel.AuditionItem,
                    .AuditionItemDsc = AuditionItemViewModel.AuditionItemDsc,
                    .Audition = AuditionItemViewModel.Audition,
                    .Position = AuditionItemViewModel.Position,
                    .AuditionItemInstructions = AuditionItemViewModel.AuditionItemInstructions,
                    .Mandatory = AuditionItemViewModel.Mandatory,
                    .RequestGenre = AuditionItemViewModel.RequestGenre,
                    .RequestSubject = AuditionItemViewModel.RequestSubject,
                    .RequestSubjectLearningDuration = AuditionItemViewModel.RequestSubjectLearningDuration,
                    .RequestExam = AuditionItemViewModel.RequestExam,
                    .RequestLearningAt = AuditionItemViewModel.RequestLearningAt,
                    .RequestLearningAtMandatory = AuditionItemViewModel.RequestLearningAtMandatory,
                    .RequestTeacherName = AuditionItemViewModel.RequestTeacherName,
                    .RequestTeacherNameMandatory = AuditionItemViewModel.RequestTeacherNameMandatory,
                    .RequestTimeSlot = AuditionItemViewModel.RequestTimeSlot,
                    .Archive = AuditionItemViewModel.Archive
                    }
                ItemListToAdd.Add(ItemModel)
            ElseIf AuditionItemViewModel.ItemModelBase.IsDeleted Then
                ItemListToDelete.Add(AuditionItemViewModel.AuditionItem)
            End If
        Next
        ' Sync adds go first, then sync deletes, before the full model update; a failed sync add
        ' means neither later step runs.
        If ItemListToAdd.Count > 0 Then
            ServerReply = Await AuditionItemProxy.UpdateAuditionItemListToSyncAsync(True, ItemListToAdd)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If
        If ItemListToDelete.Count > 0 Then
            ServerReply = Await AuditionItemProxy.DeleteAuditionItemListToSyncAsync(True, ItemListToDelete)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If
        ' All changed items go here, including ones left out of both sync lists; for example, one
        ' deleted, one with ModifyProperties True and one with ModifyProperties False gives one
        ' delete, one sync add and three models sent.
        Dim ModelList As List(Of AuditionItemModel) = vmList.Where(Function(AuditionItemViewModel) AuditionItemViewModel.ItemModelBase IsNot Nothing AndAlso AuditionItemViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(AuditionItemViewModel) AuditionItemViewModel.ItemModel).ToList()
        If ModelList.Count > 0 Then
            ServerReply = Await AuditionItemProxy.UpdateAuditionItemListAsync(ModelList)
            If ServerReply.Success Then
                ' Lookups are refetched one item at a time, awaiting each, and only for items that
                ' were added or modified; a failed lookup leaves that item's old lookup model in
                ' place.
                For Each AuditionItemViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKAuditionItemModel) = Await AuditionItemProxy.AuditionItemLookupItemAsync(AuditionItemViewModel.AuditionItem)
                    If ServerLKModelReply.Success AndAlso AuditionItemViewModel.LKAuditionItemViewModel IsNot Nothing Then
                        AuditionItemViewModel.LKAuditionItemViewModel.LKAuditionItemModel = ServerLKModelReply.Model
                    End If
                Next
            End If

            ' Progress advances once per call that sent models, even when the update reply failed.
            If ParentRecordCardViewModel IsNot Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        ' The reply from the last server call made is returned.
        Return ServerReply
    End Function
#End Region

#Region " Lookups "

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' No lookups are fetched here; the method reports success at once so LookupsLoaded becomes
        ' True after a load.
        Return Await Task.FromResult(True)
    End Function
#End Region

End Class
