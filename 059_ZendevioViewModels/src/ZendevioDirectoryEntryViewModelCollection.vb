' Keeps a list of directory entry view models in step with the server through a directory entry
' proxy. It loads one item, a page, or the entries for a parent ID, and writes changed entries
' back. Every load builds each view model with this collection as its parent and awaits
' InitialiseDataloadAsync, then calls RefreshCollectionList. Successful loads also raise change
' notices for the list properties so bound views update. UpdateListAsync sends changed entries in
' one batch, runs per-entry hooks in order, reports progress to the parent and accepts changes.
' Lookups are loaded only when the collection is not a dependency.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class ZendevioDirectoryEntryViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioDirectoryEntryViewModel)

#Region " Constructors "

    ''' <summary>
    ''' Leaves every parent unset and skips InitialiseViewModel and DefineMenuToolBar; the
    ''' design-mode property builds its sample with this constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                   ParentContainerViewModel As IContainerViewModel,
                   Optional ParentViewModel As IUpdateableViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' With no separate ParentViewModel given, the updateable parent fills both roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Initialise ViewModel Properties
        InitialiseViewModel()

        ' Define Menu ToolBar
        DefineMenuToolBar()
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Adds one stage per collection, not per entry: with five entries of which two are modified,
    ''' UpdateStages rises by 1, and by 0 when nothing changed or there is no parent.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentUpdateableViewModel IsNot Nothing AndAlso
           (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            ParentUpdateableViewModel.UpdateStages += 1D
        End If
    End Sub

    ''' <summary>
    ''' Builds a new collection on every read, holding a single design-mode sample entry.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioDirectoryEntryViewModelCollection_DesignMode As ZendevioDirectoryEntryViewModelCollection
        Get
            Dim ZendevioDirectoryEntryViewModelCollectionList = New ZendevioDirectoryEntryViewModelCollection()

            ZendevioDirectoryEntryViewModelCollectionList.VmList.Add(ZendevioDirectoryEntryViewModel.ZendevioDirectoryEntryViewModel_DesignMode)

            Return ZendevioDirectoryEntryViewModelCollectionList
        End Get
    End Property

    ''' <summary>
    ''' Only a successful reply that carries a model clears the list and loads that one entry;
    ''' otherwise the current list stays as it was, and the proxy reply is returned either way.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' Declare and set success return value
        Dim ReplyContext = New ServerReplyContext()
        Using ZendevioDirectoryEntryProxy = New ZendevioDirectoryEntryProxy(Me.UseMaster)
            Dim ServerReply = Await ZendevioDirectoryEntryProxy.GetZendevioDirectoryEntryAsync(ID)
            If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
                VmList.Clear()
                Dim ZendevioDirectoryEntryViewModel = New ZendevioDirectoryEntryViewModel(Me, True, ServerReply.Model, Nothing, True)
                Await ZendevioDirectoryEntryViewModel.InitialiseDataloadAsync()

                ' Dependency collections skip lookups and leave that to their owner.
                If IsDependancyViewModel = False Then
                    LookupsLoaded = Await LoadLookupsAsync()
                End If

                RefreshCollectionList()

                RaisePropertyChanged(NameOf(vmList))
                RaisePropertyChanged(NameOf(vmFilteredList))
            End If
            Return ServerReply
        End Using
    End Function

    ''' <summary>
    ''' Paging rule: only Offset 0 clears the list, so Offset 0, Take 20 replaces the contents while
    ''' Offset 20, Take 20 appends the next page.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer,
                                       Take As Integer) As Task(Of ServerReplyContext)
        Using ZendevioDirectoryEntryProxy = New ZendevioDirectoryEntryProxy(Me.UseMaster)
            Dim ServerListReply = Await ZendevioDirectoryEntryProxy.GetZendevioDirectoryEntryListAsync(False, Offset, Take)
            Await LoadListAsync(ServerListReply, Offset = 0)
            Return ServerListReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Always replaces the list on success, and lookups load even when the reply failed.
    ''' </summary>
    Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioDirectoryEntryModel))
        Using DocumentProxy = New ZendevioDirectoryEntryProxy(Me.UseMaster)
            Dim ModelReplyContext = Await DocumentProxy.GetZendevioDirectoryEntryByZendevioIDAsync(ZendevioID)
            Await LoadListAsync(ModelReplyContext, True)
            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            Return ModelReplyContext
        End Using
    End Function

    ''' <summary>
    ''' A failed reply leaves the list untouched and raises no change notices, but
    ''' RefreshCollectionList still runs.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioDirectoryEntryModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If
            For Each ZendevioDirectoryEntry In ServerReply.ModelList
                Dim ZendevioDirectoryEntryViewModel = New ZendevioDirectoryEntryViewModel(Me, True, ZendevioDirectoryEntry, Nothing, True)
                Await ZendevioDirectoryEntryViewModel.InitialiseDataloadAsync()
            Next

            RaisePropertyChanged(NameOf(vmList))
            RaisePropertyChanged(NameOf(vmFilteredList))
        End If

        RefreshCollectionList()
    End Function

    ''' <summary>
    ''' Merges rather than replaces: nothing is cleared, each entry also loads its linked tables,
    ''' and no change notices or lookups follow.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ZendevioDirectoryEntryModel)) As Task
        For Each ZendevioDirectoryEntry In ItemList
            ' Entries are matched on ZendevioDirectoryEntry; a match keeps its view model and only
            ' swaps the model, and existing entries missing from ItemList are kept.
            Dim ActiveViewModel As ZendevioDirectoryEntryViewModel = VmList.Where(Function(x) x.ZendevioDirectoryEntry = ZendevioDirectoryEntry.ZendevioDirectoryEntry).FirstOrDefault
            If ActiveViewModel Is Nothing Then
                ActiveViewModel = New ZendevioDirectoryEntryViewModel(Me, True, ZendevioDirectoryEntry, Nothing, True)
            Else
                ActiveViewModel.ItemModel = ZendevioDirectoryEntry
            End If
            ' Reused and newly built view models both reload their data, so a swapped model is
            ' reinitialised too.
            Await ActiveViewModel.InitialiseDataloadAsync()
            Await ActiveViewModel.GetLinkedTablesAsync()
        Next
        RefreshCollectionList()
    End Function

    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.UserUpdateAction) As Task(Of ServerReplyContext)
        Dim ZendevioDirectoryEntryServerReply = New ServerReplyContext()

        ' Update
        Using ZendevioDirectoryEntryProxy = New ZendevioDirectoryEntryProxy(Me.UseMaster)
            ' Create Item List
            Dim ItemList = (From ZendevioDirectoryEntryViewModel In VmList
                                Where ZendevioDirectoryEntryViewModel.ItemModelBase IsNot Nothing AndAlso
                                ZendevioDirectoryEntryViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                                Select ZendevioDirectoryEntryViewModel.ItemModel).ToList

            ' With nothing to send no server call is made, and the reply stays the newly built
            ' context, so everything after depends on its default Success.
            If ItemList.Count > 0 Then
                ZendevioDirectoryEntryServerReply = Await ZendevioDirectoryEntryProxy.UpdateZendevioDirectoryEntryListAsync(ItemList)
            End If
        End Using

        If ZendevioDirectoryEntryServerReply.Success Then
            ' Perform After Update User code on child ViewModels
            For Each ZendevioDirectoryEntryViewModel In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' Stops at the first failing hook; that reply is returned and progress and change
                ' acceptance are skipped.
                ZendevioDirectoryEntryServerReply = Await ZendevioDirectoryEntryViewModel.AfterUpdateUserCodeAsync()
                If ZendevioDirectoryEntryServerReply.Success = False Then
                    Exit For
                End If
            Next

            If ZendevioDirectoryEntryServerReply.Success Then
                If ParentUpdateableViewModel IsNot Nothing Then
                    ' Counts one step for the whole batch, matching the single stage added by
                    ' IncrementUpdateStages.
                    ParentUpdateableViewModel.UpdateProgress += 1D
                End If

                ' Perform After Update Process User code on child ViewModels and Accept Changes
                For Each ZendevioDirectoryEntryViewModel In VmList
                    ' Runs on every entry, changed or not, and clears Modified as each one
                    ' succeeds, so after a failure earlier entries are already cleared.
                    ZendevioDirectoryEntryServerReply = Await ZendevioDirectoryEntryViewModel.AfterUpdateProcessUserCodeAsync()
                    If ZendevioDirectoryEntryServerReply.Success Then
                        ZendevioDirectoryEntryViewModel.Modified = False
                    Else
                        Exit For
                    End If
                Next

                If ZendevioDirectoryEntryServerReply.Success Then
                    ' The filter is the same one used to build the batch, and ToList snapshots it
                    ' because entries are removed from VmList inside the loop.
                    For Each ZendevioDirectoryEntryViewModel In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
                        ZendevioDirectoryEntryViewModel.ItemModelBase.AcceptAllChanges()
                        ' Deleted entries leave the list only after their changes are accepted.
                        If ZendevioDirectoryEntryViewModel.ItemModelBase.ObjectState = ObjectStateEnum.Deleted Then
                            VmList.Remove(ZendevioDirectoryEntryViewModel)
                        End If
                    Next
                End If
            End If
        End If
        ' Returns the batch reply, the first failing hook's reply, or the last hook's reply,
        ' whichever was assigned last.
        Return ZendevioDirectoryEntryServerReply
    End Function

    ''' <summary>
    ''' No lookups are fetched here, so the result is always True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupViewModels Not Set due to direct proxy call
        Return Await Task.FromResult(True)
    End Function

#End Region

End Class
