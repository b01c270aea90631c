' Keeps a bindable list of event delegate extra view models. Rows are fetched through
' EventDelegateExtraProxy by item ID, VAT code, event extra or event delegate; each model is
' wrapped in an item view model, and the list is then selected and announced. UpdateListAsync
' saves changes in a fixed order: sync updates, then deletions, then the full changed models, then
' a lookup refresh for each saved row. VAT code lookups are loaded once when the collection stands
' alone, and are read from the parent view model when IsDependancyViewModel is set. The parent
' record card is told of pending work through UpdateStages and of finished saves through
' UpdateProgress.
Imports System.Collections.ObjectModel
Imports Tortenix
Imports Tortenix.Core
Imports Tortenix.Core.Interfaces
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class EventDelegateExtraViewModelCollection
    Inherits ListBaseViewModelCollection(Of EventDelegateExtraViewModel)

    ''' <summary>
    ''' Backing store for VAT code lookups, used only when the collection is not a dependency; in
    ''' dependency mode the getter ignores it.
    ''' </summary>
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is given, the record card serves as the parent, so lookup reads in
    ''' dependency mode go to the record card.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

    ''' <summary>
    ''' Shared by the three GetItemsBy functions. A failed reply leaves the current rows in place,
    ''' but the selection step still runs on them.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of EventDelegateExtraModel))

        If ServerReply.Success Then
            vmList.Clear()
            For Each row As EventDelegateExtraModel In ServerReply.ModelList
                ' The row is never added to vmList here, so the count check below depends on what
                ' the item constructor does with the collection passed to it.
                Dim row_VM As New EventDelegateExtraViewModel(Me, True)
                row_VM.ItemModelBase = row
            Next
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Replaces vmList with a new collection instead of clearing it, so bindings are only told
    ''' through the change notifications raised at the end, after selection.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of EventDelegateExtraModel))

        vmList = New ObservableCollection(Of EventDelegateExtraViewModel)
        For Each LoadModel As EventDelegateExtraModel In ItemList
            Dim LoadAttendanceVM As New EventDelegateExtraViewModel(Me, True) With {.ItemModel = LoadModel}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' Copies the model's EventDelegateExtra key into the view model's ID, which
    ''' RefreshModifiedItem later matches on.
    ''' </summary>
    Public Function Add(EventDelegateExtraModel As EventDelegateExtraModel) As EventDelegateExtraViewModel

        Dim newEventDelegateExtra As New EventDelegateExtraViewModel(Me, True) With {
        .ID = EventDelegateExtraModel.EventDelegateExtra,
        .ItemModelBase = EventDelegateExtraModel
        }
        Return newEventDelegateExtra

    End Function

    ''' <summary>
    ''' Finds the first row whose ID matches and raises a change notification on it, so views bound
    ''' to that row read its values again.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        Dim Item = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        Item.RaisePropertyChanged("")

    End Sub

    ''' <summary>
    ''' Adds exactly one stage, whatever the number of pending rows. For example, three modified
    ''' rows still raise UpdateStages by 1, and zero rows leave it unchanged.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If ParentRecordCardViewModel Is Nothing = False Then
            ' The Integer count is converted to Boolean here, so any non-zero count counts as
            ' true.
            If vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If

        End If

    End Sub

    Public Shadows Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                ' In dependency mode the list comes from the parent by property name, and anything
                ' assigned through the setter is never returned.
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            End If
            Return m_VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filters out archived codes. For example, if there are three codes and one is archived, two
    ''' are returned; in dependency mode the parent's own filtered list is returned instead.
    ''' </summary>
    Public Shadows ReadOnly Property AvailableVATCodeLK() As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            End If
            Return VATCodeLK.Where(Function(x) x.Archive = False).ToList
        End Get
    End Property

    ''' <summary>
    ''' Builds a sample collection holding a single design-time item, using the parameterless
    ''' constructor, so there are no parents and no dependency flag.
    ''' </summary>
    Public Shared ReadOnly Property EventDelegateExtraViewModelCollection_DesignMode() As EventDelegateExtraViewModelCollection
        Get
            Dim EventDelegateExtraViewModelCollection As New EventDelegateExtraViewModelCollection

            EventDelegateExtraViewModelCollection.vmList.Add(EventDelegateExtraViewModel.EventDelegateExtraViewModel_DesignMode)

            Return EventDelegateExtraViewModelCollection
        End Get
    End Property

    ''' <summary>
    ''' Loads a single record. The list is cleared and rebuilt only when the reply succeeds and
    ''' carries a model; otherwise the existing rows stay. The reply is returned either way.
    ''' </summary>
    Public Async Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)

        Dim EventDelegateExtraProxy As New EventDelegateExtraProxy
        Dim dbReply As ServerModelReplyContext(Of EventDelegateExtraModel) = Await EventDelegateExtraProxy.GetEventDelegateExtraAsync(ID, False)
        If dbReply.Success Then
            If dbReply.Model Is Nothing = False Then
                vmList.Clear()
                Dim EventDelegateExtraVM As New EventDelegateExtraViewModel(Me, True)
                EventDelegateExtraVM.ItemModelBase = dbReply.Model
                If IsDependancyViewModel = False Then
                    ' Standalone collections load their own VAT lookups after the row is built;
                    ' dependent ones rely on the parent.
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)
                Me.RaisePropertyChanged("vmList")
                Me.RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return dbReply

    End Function

    Public Async Function GetItemsByVATCode(VATCode As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))

        Dim EventDelegateExtraProxy_1 As New EventDelegateExtraProxy
        Dim dbReply_1 As ServerModelListReplyContext(Of EventDelegateExtraModel) = Await EventDelegateExtraProxy_1.GetEventDelegateExtraByVATCodeAsync(VATCode, False)
        ' The rows are loaded before the lookups, so bindings are refreshed once and then again
        ' when the lookup notifications fire.
        LoadList(dbReply_1)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return dbReply_1

    End Function

    Public Async Function GetItemsByEventExtra(EventExtra As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))

        Dim EventDelegateExtraProxy_2 As New EventDelegateExtraProxy
        Dim dbReply_2 As ServerModelListReplyContext(Of EventDelegateExtraModel) = Await EventDelegateExtraProxy_2.GetEventDelegateExtraByEventExtraAsync(EventExtra, False)
        LoadList(dbReply_2)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return dbReply_2

    End Function

    Public Async Function GetItemsByEventDelegate(EventDelegate As Guid) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))

        Dim EventDelegateExtraProxy_3 As New EventDelegateExtraProxy
        Dim dbReply_3 As ServerModelListReplyContext(Of EventDelegateExtraModel) = Await EventDelegateExtraProxy_3.GetEventDelegateExtraByEventDelegateAsync(EventDelegate, False)
        LoadList(dbReply_3)
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return dbReply_3

    End Function

    ''' <summary>
    ''' Each step returns at once on a failed reply, so the later steps and the progress increment
    ''' are skipped. If nothing is pending, the freshly created ServerReplyContext is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext
        Dim EventDelegateExtraProxy_5 As New EventDelegateExtraProxy
        ' Kept items whose lookup view model asks for property changes go to the sync update in
        ' full; deleted items go to the delete list, so no item is sent to both.
        Dim UpdateDeleteModelList As New List(Of syncEventDelegateExtraModel)
        Dim DeleteList As New List(Of Guid)
        ' Pending rows are split three ways. Non-deleted rows whose lookup asks for property
        ' changes go to the sync update. Deleted rows go to the delete list. Other added or
        ' modified rows get no sync call and are saved only by the full update below.
        For Each item In vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If item.LKEventDelegateExtraViewModel Is Nothing = False AndAlso item.LKEventDelegateExtraViewModel.ModifyProperties AndAlso Not item.ItemModelBase.IsDeleted Then
                Dim newDeleteModel As New syncEventDelegateExtraModel
                With newDeleteModel
                    .EventDelegateExtra = item.EventDelegateExtra
                    .EventExtra = item.EventExtra
                    .EventDelegate = item.EventDelegate
                    .Cost = item.Cost
                    .VATCode = item.VATCode
                    .VATRate = item.VATRate
                    .VATValue = item.VATValue
                    .GoodsValue = item.GoodsValue
                    .Notes = item.Notes
                End With
                UpdateDeleteModelList.Add(newDeleteModel)
            Else
                If item.ItemModelBase.IsDeleted Then
                    DeleteList.Add(item.EventDelegateExtra)
                End If
            End If

        Next

        ' Sync updates are sent before deletions, and both are sent before the full model update.
        If UpdateDeleteModelList.Count > 0 Then
            Reply = Await EventDelegateExtraProxy_5.UpdateEventDelegateExtraListToSyncAsync(True, UpdateDeleteModelList, False)
            If Reply.Success = False Then
                Return Reply
            End If
        End If

        If DeleteList.Count > 0 Then
            Reply = Await EventDelegateExtraProxy_5.DeleteEventDelegateExtraListToSyncAsync(True, DeleteList, False)
            If Reply.Success = False Then
                Return Reply
            End If
        End If

        ' This full update is sent every pending row, including the rows already handled by the
        ' sync update or the delete list.
        Dim EventDelegateExtraModelList As List(Of EventDelegateExtraModel) = vmList.Where(Function(EventDelegateExtraViewModel) EventDelegateExtraViewModel.ItemModelBase Is Nothing = False AndAlso EventDelegateExtraViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(EventDelegateExtraViewModel) EventDelegateExtraViewModel.ItemModel).ToList()
        If EventDelegateExtraModelList.Count > 0 Then
            Reply = Await EventDelegateExtraProxy_5.UpdateEventDelegateExtraListAsync(EventDelegateExtraModelList, False)
            If Reply.Success Then
                ' Update LK's
                For Each item In vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' One server call is awaited per saved row, one after another. A failed lookup
                    ' reply, or a row with no lookup view model, is skipped and does not change
                    ' the returned reply.
                    Dim ServerLKReply As ServerLKModelReplyContext(Of LKEventDelegateExtraModel) = Await EventDelegateExtraProxy_5.EventDelegateExtraLookupItemAsync(item.EventDelegateExtra, False)
                    If ServerLKReply.Success Then
                        If item.LKEventDelegateExtraViewModel Is Nothing = False Then
                            item.LKEventDelegateExtraViewModel.LKEventDelegateExtraModel = ServerLKReply.Model
                        End If
                    End If
                Next
            End If

            ' Progress is counted whenever there were pending rows, even if the full update
            ' failed, because this check sits outside the Success branch.
            If ParentRecordCardViewModel Is Nothing = False Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        Return Reply

    End Function

    ''' <summary>
    ''' The flag is set before the first await, so a second call made while the fetch is running
    ''' returns True without fetching again. Dependent collections only set the flag and never
    ''' fetch.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        If LookupsLoaded = False Then
            LookupsLoaded = True
            If IsDependancyViewModel = False Then
                Dim LookupReply As ServerLKModelListReplyContext(Of LKVATCodeModel)
                Dim VATCodeProxy_4 As New VATCodeProxy
                LookupReply = Await VATCodeProxy_4.VATCodeLookupAsync("", False)
                Dim LoadList As New List(Of LKVATCodeViewModel)
                ' On a failed lookup reply the list is set to an empty list rather than left as
                ' Nothing, so AvailableVATCodeLK can still filter it.
                If LookupReply.Success Then
                    For Each item In LookupReply.ModelList
                        Dim LoadVM As New LKVATCodeViewModel
                        LoadVM.LKVATCodeModel = item
                        LoadList.Add(LoadVM)
                    Next
                    VATCodeLK = LoadList
                Else
                    VATCodeLK = New List(Of LKVATCodeViewModel)
                End If
                Me.RaisePropertyChanged("AvailableVATCodeLK")
                Me.RaisePropertyChanged("VATCode_DisplayName")
                Me.RaisePropertyChanged("VATCode_DisplayName")
            End If
        End If
        ' Returns True whether or not the lookup call succeeded, so callers that assign the result
        ' to LookupsLoaded always mark the lookups as loaded.
        Return True

    End Function

End Class
