' Loads, displays and saves the table columns of one table as a list of TableColumnViewModel
' items, all reading and writing through TableColumnProxy. Each loader can clear VmList, then
' builds and awaits the initialisation of one view model per returned model, and ends with
' RefreshCollectionList selecting the first record. UpdateListAsync saves in a fixed order:
' before-process hooks, before-update hooks, the master save, a lookup refresh, sync writes and
' deletes, after-update hooks, progress, after-process hooks, and finally accepting changes and
' dropping deleted rows. The parent references set in the constructor are shared by
' IncrementUpdateStages, EditItemVisible and UpdateListAsync.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.DataProxy
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared.ViewModels

Namespace Global.Tortenix.Xperios.ViewModels
    Public Class TableColumnViewModelCollection
        Inherits ListBaseViewModelCollection(Of TableColumnViewModel)

        'C-T-Ors
        Public Sub New()

        End Sub

        ''' <summary>
        ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel. All four
        ''' settings are assigned before InitialiseViewModel runs, so that call already sees them.
        ''' </summary>
        Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
            Me.ParentUpdateableViewModel = ParentUpdateableViewModel

            If ParentViewModel Is Nothing Then
                Me.ParentViewModel = ParentUpdateableViewModel
            Else
                Me.ParentViewModel = ParentViewModel
            End If

            Me.IsDependancyViewModel = IsDependancyViewModel
            Me.ParentContainerViewModel = ParentContainerViewModel
            InitialiseViewModel()

            'Add any initialization after the InitialiseViewModel() call.
        End Sub

        ''' <summary>
        ''' Adds at most one stage to the parent per call, however many items changed: three
        ''' modified columns give +1, and none gives nothing. It does nothing without a parent.
        ''' UpdateListAsync later adds one to UpdateProgress when it saves, so the two counters stay
        ''' in step.
        ''' </summary>
        Public Sub IncrementUpdateStages()
            If ParentUpdateableViewModel IsNot Nothing Then
                Dim vmLst As List(Of TableColumnViewModel) = VmList
                If vmLst.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                    ParentUpdateableViewModel.UpdateStages += 1
                End If
            End If
        End Sub

        Public ReadOnly Property EditItemVisible As Boolean
            Get
                ' The parent must be a TableViewModel here. Editing is offered only when the table
                ' is in edit mode and a column is selected.
                If CType(ParentUpdateableViewModel, TableViewModel).EditModeVisible AndAlso CurrentListViewModel IsNot Nothing Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property


        ''' <summary>
        ''' Each column label asks GalsaniaLanguage for a key and passes English text as the second
        ''' argument.
        ''' </summary>
        Public ReadOnly Property ColumnName_ColLabel As String
            Get
                Return GalsaniaLanguage.GetLanguageString("ColumnName", "Column Name")
            End Get
        End Property

        Public ReadOnly Property ColumnFormatType_ColLabel As String
            Get
                Return GalsaniaLanguage.GetLanguageString("ColumnFormatType_ColLabel", "Format Type")
            End Get
        End Property

        Public ReadOnly Property ToolTipText_ColLabel As String
            Get
                Return GalsaniaLanguage.GetLanguageString("ToolTipText", "ToolTip Text")
            End Get
        End Property

        'Handle any new CurrentListViewModel selections.
        Public Overrides Sub CurrentListViewModelChanged(Value As TableColumnViewModel)
            ' EditItemVisible depends on the current selection, so bindings are told to re-read it
            ' whenever the selection changes.
            RaisePropertyChanged("EditItemVisible")

            ' A selected column with a zero dependants mask is raised to 1. A mask that is already
            ' nonzero, such as 3, is kept.
            If Value IsNot Nothing AndAlso Value.IncludeDependantsMask = 0 Then
                Value.IncludeDependantsMask = 1
            End If

            RefreshToolBar(False)
        End Sub

        'Add any DataProxy methods here.
        'Do Not Modify the following methods/functions. It will be added/updated automatically by the global code generator.

#Region "DataProxy"

        ''' <summary>
        ''' With ClearList False the new rows are appended, which is how later pages are added. On a
        ''' failed reply VmList is left alone, but the collection is still refreshed to its first
        ''' record.
        ''' </summary>
        Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TableColumnModel), Optional ClearList As Boolean = True) As Task
            If ServerReply.Success Then
                If ClearList Then
                    VmList.Clear()
                End If
                For Each model In ServerReply.ModelList
                    Dim vm As New TableColumnViewModel(Me, True, model, Nothing, True)
                    ' Items are initialised one at a time, each awaited before the next is built.
                    Await vm.InitialiseDataloadAsync()
                Next

                RaisePropertyChanged("VmList")
                RaisePropertyChanged("VmFilteredList")
            End If
            RefreshCollectionList(SetCurrentRecordEnum.First)
        End Function

        ''' <summary>
        ''' Merges by ColumnID. A matching existing view model gets the new model, and a missing one
        ''' is created. Rows already in VmList that are absent from ItemList stay. An empty ItemList
        ''' only refreshes the selection.
        ''' </summary>
        Public Overloads Async Function LoadDependantListAsync(ByVal ItemList As List(Of TableColumnModel)) As Task
            For Each item In ItemList
                Dim lItem = VmList.Where(Function(x) x.ColumnID = item.ColumnID).FirstOrDefault
                If lItem Is Nothing Then
                    lItem = New TableColumnViewModel(Me, True, item, Nothing, True)
                Else
                    lItem.ItemModel = item
                End If

                Await lItem.InitialiseDataloadAsync()

                ' Linked tables are loaded only after InitialiseDataloadAsync has finished for
                ' that item.
                Await lItem.GetLinkedTablesAsync()

            Next
            RefreshCollectionList(SetCurrentRecordEnum.First)
        End Function

        ''' <summary>
        ''' Any failing step returns its reply at once. Later steps are then skipped: changes are
        ''' not accepted and deleted rows stay in VmList. When every step succeeds, the result is
        ''' the reply of the last step that ran. It is a fresh ServerReplyContext only when VmList
        ''' is empty.
        ''' </summary>
        Public Overloads Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.Persist) As Task(Of ServerReplyContext)
            Dim Reply As New ServerReplyContext

            ' This query is deferred. It is evaluated in the before-update loop, after the
            ' before-process hooks, so state those hooks change affects which items are chosen.
            Dim ItemsToUpdate = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            Dim DataProxy As New TableColumnProxy(UseMaster, False)
            Dim lkTblCols As New List(Of TableColumnModel)
            Dim lkTblColIDsDelete As New List(Of Guid)

            'Update User Code to Before Update Process
            For Each Item In VmList
                ' The before-process hook runs for every item, changed or not.
                Reply = Await Item.BeforeUpdateProcessUserCodeAsync
                If Not Reply.Success Then
                    Return Reply
                End If
            Next

            'Update User Code to Before Update
            For Each Item In ItemsToUpdate
                Reply = Await Item.BeforeUpdateUserCodeAsync
                If Not Reply.Success Then
                    Return Reply
                End If
            Next

            'Save Master
            Dim SaveList = VmList.Where(Function(TableColumnViewModel) TableColumnViewModel.ItemModelBase IsNot Nothing AndAlso TableColumnViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(TableColumnViewModel) TableColumnViewModel.ItemModel).ToList
            ' The master save, lookup refresh, sync writes, after-update hooks and progress step
            ' all run only when at least one model needs updating.
            If SaveList.Count > 0 Then
                Reply = Await DataProxy.UpdateTableColumnListAsync(SaveList)
                If Not Reply.Success Then
                    Return Reply
                End If

                ' After the save, each added or modified column re-reads its lookup by ColumnID so
                ' its LK view model holds the stored values. A failed lookup is ignored and does
                ' not stop the update.
                For Each itm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim lrt = Await DataProxy.TableColumnLookupItemAsync(CType(itm, TableColumnViewModel).ColumnID)
                    If lrt.Success Then
                        If itm.LKTableColumnViewModel IsNot Nothing AndAlso lrt.Model IsNot Nothing Then
                            itm.LKTableColumnViewModel.LKTableColumnModel = lrt.Model
                        End If
                    End If
                Next
                'Save to-Sync

                For Each TableColumnViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    ' Only columns whose LK view model has ModifyProperties set go to the sync
                    ' lists. Added or modified columns are copied field by field into a new model,
                    ' while deleted ones contribute only their ColumnID.
                    If TableColumnViewModel.LKTableColumnViewModel IsNot Nothing AndAlso TableColumnViewModel.LKTableColumnViewModel.ModifyProperties Then
                        If TableColumnViewModel.ItemModel.IsAddedOrModified Then
                            Dim mdl As New TableColumnModel
                            mdl.ColumnID = TableColumnViewModel.ColumnID
                            mdl.TableID = TableColumnViewModel.TableID
                            mdl.ColumnName = TableColumnViewModel.ColumnName
                            mdl.ColumnFormatType = TableColumnViewModel.ColumnFormatType
                            mdl.ColumnDisplayType = TableColumnViewModel.ColumnDisplayType
                            mdl.FormatString = TableColumnViewModel.FormatString
                            mdl.ColumnLabel = TableColumnViewModel.ColumnLabel
                            mdl.ToolTipText = TableColumnViewModel.ToolTipText

                            lkTblCols.Add(mdl)
                        ElseIf TableColumnViewModel.ItemModelBase.IsDeleted Then
                            lkTblColIDsDelete.Add(TableColumnViewModel.ColumnID)
                        End If
                    End If

                Next

                ' Sync writes are sent before sync deletes, and each call is made only when its
                ' list is non-empty.
                If lkTblCols.Count > 0 Then
                    Reply = Await DataProxy.UpdateTableColumnListToSyncAsync(True, lkTblCols)
                    If Not Reply.Success Then
                        Return Reply
                    End If
                End If

                If lkTblColIDsDelete.Count > 0 Then
                    Reply = Await DataProxy.DeleteTableColumnListToSyncAsync(True, lkTblColIDsDelete)
                    If Not Reply.Success Then
                        Return Reply
                    End If
                End If

                'Update User Code to After Update
                For Each Item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                    ' The after-update hook runs only for items that were added, modified or
                    ' deleted in this save.
                    Reply = Await Item.AfterUpdateUserCodeAsync
                    If Not Reply.Success Then
                        Return Reply
                    End If
                Next

                If ParentUpdateableViewModel IsNot Nothing Then
                    ' One unit of progress per saving call, matching the single stage added by
                    ' IncrementUpdateStages.
                    ParentUpdateableViewModel.UpdateProgress += 1
                End If
            End If

            'Update User Code to After Update Process
            For Each Item In VmList
                ' The after-process hook runs for every item, even when nothing was saved. On
                ' failure, that item's Modified flag is cleared before the reply is returned.
                Reply = Await Item.AfterUpdateProcessUserCodeAsync
                If Not Reply.Success Then
                    Item.Modified = False
                    Return Reply
                End If
            Next

            'Remove marked as Deleted from VmList
            For Each Item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
                ' The query is materialised with ToList, so removing items from VmList does not
                ' alter the sequence being enumerated. An item still in the Deleted state after
                ' AcceptAllChanges is dropped from the list.
                Item.ItemModel.AcceptAllChanges()
                If Item.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                    VmList.Remove(Item)
                End If
            Next

            Return Reply
        End Function

        Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
            ' This collection has no lookups to load, so the result is always True.
            Return Await Task.FromResult(True)
        End Function

        ''' <summary>
        ''' Builds a view model from the lookup model alone, with no item model, and makes it the
        ''' current selection. On failure the error context is copied into the reply and the
        ''' selection is left unchanged.
        ''' </summary>
        Public Overloads Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of TableColumnViewModel))
            Dim ServerReply As New ServerObjectReplyContext(Of TableColumnViewModel)
            Using DataProxy As New TableColumnProxy(UseMaster, False)
                Dim rt = Await DataProxy.TableColumnLookupItemAsync(ID)
                If Not rt.Success Then
                    ServerReply.SetError(rt.ErrorContext, "")
                    Return ServerReply
                End If

                Dim vm As TableColumnViewModel
                vm = New TableColumnViewModel(Me, True, Nothing, New LKTableColumnViewModel With {.LKTableColumnModel = rt.Model}, True)
                Await vm.InitialiseDataloadAsync()
                ServerReply.ReplyObject = vm
                CurrentListViewModel = vm
            End Using
            Return ServerReply
        End Function

        ''' <summary>
        ''' The list is cleared before the fetch, so with ClearList True a failed lookup leaves
        ''' VmList empty. A failure returns the converted reply and skips the refresh. Success
        ''' returns a new empty ServerReplyContext.
        ''' </summary>
        Public Overloads Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
            If ClearList Then
                VmList.Clear()
            End If
            Using DataProxy As New TableColumnProxy(UseMaster, False)
                Dim lkupList = Await DataProxy.TableColumnLookupAsync(Predicate)
                If Not lkupList.Success Then Return lkupList.ToServerReplyContext()
                For Each lkItm In lkupList.ModelList
                    Dim vm As New TableColumnViewModel(Me, True, Nothing, New LKTableColumnViewModel With {.LKTableColumnModel = lkItm}, True)
                    Await vm.InitialiseDataloadAsync()
                Next
            End Using


            RefreshCollectionList(SetCurrentRecordEnum.First)
            Return New ServerReplyContext

        End Function

        Public Overloads Async Function GetLookupByTableIDAsync(TableID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
            If ClearList Then
                VmList.Clear()
            End If
            Using DataProxy As New TableColumnProxy(UseMaster, False)
                Dim lkupList = Await DataProxy.TableColumnLookupByTableIDAsync(TableID)
                If Not lkupList.Success Then Return lkupList.ToServerReplyContext()
                For Each lkItm In lkupList.ModelList
                    ' When appending, columns already present are skipped by ColumnID, so calling
                    ' twice for the same table adds no duplicates. When the list was cleared, no
                    ' check is needed.
                    If Not ClearList AndAlso VmList.Any(Function(x) x.ColumnID = lkItm.ColumnID) Then Continue For
                    Dim vm As New TableColumnViewModel(Me, True, Nothing, New LKTableColumnViewModel With {.LKTableColumnModel = lkItm}, True)
                    Await vm.InitialiseDataloadAsync()
                Next
            End Using


            RefreshCollectionList(SetCurrentRecordEnum.First)
            Return New ServerReplyContext

        End Function
        ''' <summary>
        ''' Unlike the by-table lookup, this one does not check for existing ColumnIDs, so appending
        ''' with ClearList False can repeat columns.
        ''' </summary>
        Public Overloads Async Function GetLookupByTableIDColumnNameAsync(TableID As Guid, ColumnName As String, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
            If ClearList Then
                VmList.Clear()
            End If
            Using DataProxy As New TableColumnProxy(UseMaster, False)
                Dim lkupList = Await DataProxy.TableColumnLookupByTableIDColumnNameAsync(TableID, ColumnName)
                If Not lkupList.Success Then Return lkupList.ToServerReplyContext()
                For Each lkItm In lkupList.ModelList
                    Dim vm As New TableColumnViewModel(Me, True, Nothing, New LKTableColumnViewModel With {.LKTableColumnModel = lkItm}, True)
                    Await vm.InitialiseDataloadAsync()
                Next
            End Using


            RefreshCollectionList(SetCurrentRecordEnum.First)
            Return New ServerReplyContext

        End Function

        ''' <summary>
        ''' VmList is cleared only when the server returns a model, so a failed or empty reply keeps
        ''' the current rows. The proxy result is returned unchanged either way.
        ''' </summary>
        Public Async Function GetItemAsync(ID As Guid, TableColumnDependantsFlag As TableColumnDependantEnum) As Task(Of ServerReplyContext)
            Dim ServerReply = Await (New TableColumnProxy(UseMaster, False)).GetTableColumnAsync(ID, TableColumnDependantsFlag)
            If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
                VmList.Clear()
                Dim tableColumnViewModel As New TableColumnViewModel(Me, True, ServerReply.Model, Nothing, True)
                Await tableColumnViewModel.InitialiseDataloadAsync

                ' Only bit 1 of the flag is tested. A flag of 3 gives 3 And 1 = 1 and loads the
                ' enum values into the column's child collection, while a flag of 2 gives 0 and
                ' skips them.
                If (TableColumnDependantsFlag And 1) <> 0 Then
                    Await tableColumnViewModel.TableColumnEnumValuesViewModelCollection.LoadDependantListAsync(ServerReply.Model.TableColumnEnumValuesModels)
                End If


                ' Lookups are loaded only when this collection stands alone, not when it is
                ' another view model's dependency.
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookupsAsync()
                End If

                RefreshCollectionList(SetCurrentRecordEnum.First)
                RaisePropertyChanged("VmList")
                RaisePropertyChanged("VmFilteredList")
            End If

            Return ServerReply
        End Function

        ''' <summary>
        ''' The list is cleared only for the first page. Offset 0 with Take 50 replaces VmList with
        ''' up to 50 rows, and Offset 50 then appends the next batch.
        ''' </summary>
        Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
            Using DataProxy As New TableColumnProxy(UseMaster, False)
                ' Whether archived columns are included comes from the shared
                ' XperiosViewModel.IncludeArchive setting.
                Dim ServerReplyModelList = Await DataProxy.GetTableColumnListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
                Await LoadListAsync(ServerReplyModelList, Offset = 0)
                Return ServerReplyModelList.ToServerReplyContext()
            End Using
        End Function

        ''' <summary>
        ''' Always replaces VmList. It returns the raw model-list reply, so callers also get the
        ''' models, and the dependants mask is passed straight to the proxy.
        ''' </summary>
        Public Async Function GetItemsByTableIDAsync(TableID As Guid, Optional IncludeTableColumnDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of TableColumnModel))
            Dim ServerReplyModelList = Await (New TableColumnProxy(UseMaster, False)).GetTableColumnByTableIDAsync(TableID, IncludeTableColumnDependantsMask)
            Await LoadListAsync(ServerReplyModelList, True)
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            Return ServerReplyModelList
        End Function

        ''' <summary>
        ''' Same as the by-table fetch, further filtered by ColumnName. The list is always cleared
        ''' and the raw reply is returned.
        ''' </summary>
        Public Async Function GetItemsByTableIDColumnNameAsync(TableID As Guid, ColumnName As String, Optional IncludeTableColumnDependantsMask As Integer = 0) As Task(Of ServerModelListReplyContext(Of TableColumnModel))
            Dim ServerReplyModelList = Await (New TableColumnProxy(UseMaster, False)).GetTableColumnByTableIDColumnNameAsync(TableID, ColumnName, IncludeTableColumnDependantsMask)
            Await LoadListAsync(ServerReplyModelList, True)
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            Return ServerReplyModelList
        End Function
#End Region

    End Class

End Namespace
