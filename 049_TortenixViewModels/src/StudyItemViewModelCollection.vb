' Holds the observable list of study item view models that a record card shows, loading it from
' the study item proxy and saving changes back through it. The Get methods fetch models and
' rebuild vmList, then select an item and raise change notices for vmList and vmFilteredList. When
' the collection is not a dependency, it also loads its ledger code lookups. When it is a
' dependency, the lookup properties read those lists from ParentViewModel by name. UpdateListAsync
' sends each added, modified or deleted item in stages and stops at the first failed reply.
Imports System.Threading.Tasks
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Public Class StudyItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of StudyItemViewModel)

    ''' <summary>
    ''' Parameterless constructor with no parents set; the design-mode property uses it, and so do
    ''' callers that never touch the parent-based members.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, the record card doubles as the parent used for lookup
    ''' reads. IsDependancyViewModel defaults to True, so lookups come from the parent unless the
    ''' caller passes False.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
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
    ''' Rebuilds the list only on a successful reply; on failure the current items stay and may
    ''' still be selected below. Each new view model is built with this collection as its owner.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of StudyItemModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each StudyItem As StudyItemModel In ServerReply.ModelList
                Dim avmStudyItem = New StudyItemViewModel(Me, True) With {
                    .ItemModelBase = StudyItem
                }
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' Runs whether or not the reply succeeded, so an old non-empty list is reselected after a
        ' failed load.
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

    End Sub

    ''' <summary>
    ''' Swaps in a fresh ObservableCollection instead of clearing, so bound views must pick up the
    ''' vmList notice below. Unlike LoadList, selection happens before the notices are raised. An
    ''' empty ItemList leaves an empty collection with nothing selected.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of StudyItemModel))
        vmList = New ObservableCollection(Of StudyItemViewModel)
        For Each Item As StudyItemModel In ItemList
            Dim vm = New StudyItemViewModel(Me, True) With {
                .ItemModel = Item
            }
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Sets ID from the model's StudyItem key so RefreshModifiedItem can find this item later. The
    ''' new view model is returned to the caller.
    ''' </summary>
    Public Function Add(ByVal StudyItemModel As StudyItemModel) As StudyItemViewModel
        Dim vm = New StudyItemViewModel(Me, True) With {
           .ID = StudyItemModel.StudyItem,
           .ItemModelBase = StudyItemModel
       }
        Return vm
    End Function

    ''' <summary>
    ''' Looks up the item by ID and raises a change notice on it. An ID not in the list does
    ''' nothing.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vm As StudyItemViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        If vm IsNot Nothing Then vm.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds exactly one to the parent's UpdateStages when at least one item has pending changes,
    ''' however many there are. Items with no ItemModelBase are ignored. Without a parent record
    ''' card, nothing happens.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' As a dependency, the getter reads the parent's "LedgerCodeLK" by name and ignores the local
    ''' field. The setter always writes the local field, which LoadLookups fills only in standalone
    ''' mode.
    ''' </summary>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("LedgerCodeLK")
            Else
                Return m_LedgerCodeLK
            End If
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            m_LedgerCodeLK = value
        End Set
    End Property
    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)

    ''' <summary>
    ''' In standalone mode, this filters LedgerCodeLK to entries whose Archive is False, so it
    ''' relies on LoadLookups having assigned that list first.
    ''' </summary>
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("AvailableLedgerCodeLK")
            Else
                Return LedgerCodeLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each read builds a new collection holding one design-time study item, for use by designers
    ''' rather than live data.
    ''' </summary>
    Public Shared ReadOnly Property StudyItemViewModelCollection_DesignMode As StudyItemViewModelCollection
        Get
            Dim vmCollection_DesignMode As New StudyItemViewModelCollection
            Dim StudyItemViewModel_DesignMode As StudyItemViewModel = StudyItemViewModel.StudyItemViewModel_DesignMode
            vmCollection_DesignMode.vmList.Add(StudyItemViewModel_DesignMode)
            Return vmCollection_DesignMode
        End Get
    End Property

    ''' <summary>
    ''' Each label property returns localized text for its key, falling back to the English text
    ''' given here.
    ''' </summary>
    Public ReadOnly Property FilterList_Label As String
        Get
            Return Language.GetLanguageString("FilterList_Label", "Filter the Study list, then drag one or more members to the desired Study")
        End Get
    End Property

    Public ReadOnly Property Drag_ToolTip As String
        Get
            Return Language.GetLanguageString("DragX_ToolTip", "Drag any Members and drop on to one of these Studies")
        End Get
    End Property

    Public ReadOnly Property EditDetails_Label As String
        Get
            Return Language.GetLanguageString("EditDetails_Label", "Edit details for")
        End Get
    End Property

    Public ReadOnly Property DragItem_Label As String
        Get
            Return Language.GetLanguageString("DragItem_Label", "Drag any Items off this grid to remove the Item from the members list of Study Items")
        End Get
    End Property

    Public ReadOnly Property DragItem_ToolTip As String
        Get
            Return Language.GetLanguageString("DragItem_ToolTip", "Drag any Items from here over to the list of this members study items")
        End Get
    End Property

    Public ReadOnly Property Help_ToolTip As String
        Get
            Return Language.GetLanguageString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property

    Public ReadOnly Property StudyItem_ColLabel As String
        Get
            Return Language.GetLanguageString("StudyItem_ColLabel", "Study Item")
        End Get
    End Property

    Public ReadOnly Property StudyType_ColLabel As String
        Get
            Return Language.GetLanguageString("StudyType_ColLabel", "Study Type")
        End Get
    End Property

    Public ReadOnly Property Type_ColLabel As String
        Get
            Return Language.GetLanguageString("Type_ColLabel", "Type")
        End Get
    End Property

    Public ReadOnly Property LedgerCodeDesc_ColLabel As String
        Get
            Return Language.GetLanguageString("LedgerCodeDesc_ColLabel", "Ledger Code Desc")
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ColLabel As String
        Get
            Return Language.GetLanguageString("LedgerCode_ColLabel", "Ledger Code")
        End Get
    End Property

    Public ReadOnly Property Fee_ColLabel As String
        Get
            Return Language.GetLanguageString("Fee_ColLabel", "Fee")
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Return Language.GetLanguageString("Narrative_ColLabel", "Narrative")
        End Get
    End Property

    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return Language.GetLanguageString("Cost_ColLabel", "Cost")
        End Get
    End Property

    Public ReadOnly Property Burs1_Label As String
        Get
            Return Language.GetLanguageString("Burs1_Label", "Burs 1")
        End Get
    End Property

    Public ReadOnly Property Burs2_ColLabel As String
        Get
            Return Language.GetLanguageString("Burs2_ColLabel", "Burs 2")
        End Get
    End Property

    Public ReadOnly Property OtherDisc_ColLabel As String
        Get
            Return Language.GetLanguageString("OtherDisc_ColLabel", "Other Disc")
        End Get
    End Property

    Public ReadOnly Property DOther_ColLabel As String
        Get
            Return Language.GetLanguageString("DOther_ColLabel", "D'Other")
        End Get
    End Property

    Public ReadOnly Property DTotal_ColLabel As String
        Get
            Return Language.GetLanguageString("DTotal_ColLabel", "D'Total")
        End Get
    End Property

    Public ReadOnly Property SubTotal_ColLabel As String
        Get
            Return Language.GetLanguageString("SubTotal_ColLabel", "Sub Total")
        End Get
    End Property

    Public ReadOnly Property Vat_ColLabel As String
        Get
            Return Language.GetLanguageString("Vat_ColLabel", "Vat")
        End Get
    End Property

    Public ReadOnly Property Total_ColLabel As String
        Get
            Return Language.GetLanguageString("Total_ColLabel", "Total")
        End Get
    End Property

#Region "Lists"

    ''' <summary>
    ''' Loads a single study item into the list, replacing its contents. If the reply fails or
    ''' carries no model, the list is left unchanged. Either way the reply is returned for the
    ''' caller to inspect.
    ''' </summary>
    Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of StudyItemModel)

        Dim dp = New StudyItemProxy
        ServerReply = Await dp.GetStudyItemModelAsync(ID)

        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                'Now add the vm for this new one
                Dim vm = New StudyItemViewModel(Me, True) With {
                    .ItemModelBase = ServerReply.Model
                }

                ' Only a standalone collection owns its lookups; a dependency reads them from the
                ' parent.
                If Not IsDependancyViewModel Then
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads the list for one ledger code via LoadList. Standalone lookups are requested even if
    ''' the server reply failed.
    ''' </summary>
    Async Function GetItemsByLedgerCode(ByVal LedgerCode As Guid) As Task(Of ServerModelListReplyContext(Of StudyItemModel))
        Dim dp = New StudyItemProxy
        Dim ServerReply = Await dp.GetStudyItemModelListByLedgerCodeAsync(LedgerCode)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByLedgerCode, filtered by study instead.
    ''' </summary>
    Async Function GetItemsByStudy(ByVal Study As Guid) As Task(Of ServerModelListReplyContext(Of StudyItemModel))
        Dim dp = New StudyItemProxy
        Dim ServerReply = Await dp.GetStudyItemModelListByStudyAsync(Study)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Saves in three ordered stages: sync edits, sync deletes, then a full update of every changed
    ''' model. A failed sync stage returns its reply at once, before later stages run. When nothing
    ''' changed, the freshly built ServerReplyContext is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim dp As New StudyItemProxy

        'Add, Update and Delete the items of this list
        Dim EditList As New List(Of syncStudyItemModel)
        Dim DeleteList As New List(Of Guid)
        ' An item goes to the edit list when its lookup view model allows property changes; this
        ' holds even if it is also deleted, because of the ElseIf. Only items failing that test
        ' and marked deleted join DeleteList by key.
        For Each StudyItemVM In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If StudyItemVM.LKStudyItemViewModel IsNot Nothing AndAlso StudyItemVM.LKStudyItemViewModel.ModifyProperties Then
                Dim vm As New Tortenix.Models.syncStudyItemModel
                With vm
                    .StudyItem = StudyItemVM.StudyItem
                    .StudyItemDsc = StudyItemVM.StudyItemDsc
                    .Study = StudyItemVM.Study
                    .Cost = StudyItemVM.Cost
                    .StudyItemType = StudyItemVM.StudyItemType
                    .LedgerCode = StudyItemVM.LedgerCode
                End With
                EditList.Add(vm)
            ElseIf StudyItemVM.ItemModelBase.IsDeleted Then
                DeleteList.Add(StudyItemVM.StudyItem)
            End If
        Next
        If EditList.Count > 0 Then
            ServerReply = Await dp.UpdateStudyItemListToSyncAsync(True, EditList, False)
            If Not ServerReply.Success Then
                Return ServerReply 'Failure
            End If
        End If
        If DeleteList.Count > 0 Then
            ServerReply = Await dp.DeleteStudyItemListToSyncAsync(True, DeleteList, False)
            If Not ServerReply.Success Then
                Return ServerReply 'Failure
            End If
        End If

        ' Re-selects every changed item's full ItemModel, including deleted ones, for the bulk
        ' update.
        Dim ItemList As List(Of StudyItemModel) = (From i In vmList Where i.ItemModelBase IsNot Nothing AndAlso i.ItemModelBase.IsAddedOrModifiedOrDeleted Select i.ItemModel).ToList
        If ItemList.Count > 0 Then
            ServerReply = Await dp.UpdateStudyItemListAsync(ItemList, False)
            ' After a successful bulk update, each added or modified item's lookup model is
            ' refetched one at a time. This keeps the lookup view in step with the saved data.
            ' Items whose fetch fails keep their old lookup model.
            If ServerReply.Success Then
                'Update each LKViewModels Models
                For Each vm In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim StudyItemLkModelReply = Await dp.StudyItemLookupItemAsync(vm.StudyItem, False)
                    If StudyItemLkModelReply.Success AndAlso vm.LKStudyItemViewModel IsNot Nothing Then
                        vm.LKStudyItemViewModel.LKStudyItemModel = StudyItemLkModelReply.Model
                    End If
                Next
            End If

            ' UpdateProgress is raised once per call that had changes, even if the bulk update
            ' above failed.
            If ParentRecordCardViewModel IsNot Nothing AndAlso True Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        Return ServerReply 'Success
    End Function

    ''' <summary>
    ''' Sets LookupsLoaded before the await, so repeat calls during or after loading return at once
    ''' without a second fetch. The method returns True in every case, even when the fetch failed.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not LookupsLoaded Then
            LookupsLoaded = True
            If Not IsDependancyViewModel Then
                'Load the LedgerCodes
                Dim dp = New LedgerCodeProxy
                ' Requests the ledger code lookup list with a fixed filter argument; on failure an
                ' empty list is assigned, so AvailableLedgerCodeLK still has a list to filter.
                Dim ServerReply = Await dp.LedgerCodeLookupAsync("", False)
                Dim lkVMList As New List(Of LKLedgerCodeViewModel)
                If ServerReply.Success Then
                    For Each lkModel In ServerReply.ModelList
                        lkVMList.Add(New LKLedgerCodeViewModel With {.LKLedgerCodeModel = lkModel})
                    Next
                    LedgerCodeLK = lkVMList
                Else
                    LedgerCodeLK = New List(Of LKLedgerCodeViewModel)
                End If

                RaisePropertyChanged("AvailableLedgerCodeLK")
                RaisePropertyChanged("LedgerCode_DisplayName")
                RaisePropertyChanged("LedgerCode_DisplayName")
            End If
        End If
        Return True
    End Function

#End Region


End Class
