' Wraps a list of question-response view models, which it fills from proxy replies, from a
' caller's model list or one item at a time, and which it saves back through the same proxy. A
' collection built as a dependency takes its lookup lists from ParentViewModel by property name; a
' master collection loads them itself once through LoadLookups. Each Get method fetches rows,
' rebuilds vmList, then loads lookups when in master mode. UpdateListAsync sends sync updates,
' then sync deletions, then the full changed models, and finally refreshes lookup data for added
' or modified rows. IncrementUpdateStages and the UpdateProgress bump at the end of
' UpdateListAsync let a parent record card count and track the save.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class VisionObservationQuestionResponseViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionObservationQuestionResponseViewModel)

#Region "Con/Destructors"

    ''' <summary>
    ''' Parameterless form, used by the design-mode property, leaves every parent reference unset.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' When no ParentViewModel is passed, the record card stands in as the parent, so dependency
    ''' lookups are read from the record card. IsDependancyViewModel defaults to True, so callers
    ''' get lookup delegation unless they opt out.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region "Init Functions"

    ''' <summary>
    ''' Shared by the three Get-by-key methods. On a failed reply the existing vmList is left
    ''' untouched and no change notifications are raised. The selection step after the If still runs
    ''' whenever the list already holds items.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        If ServerReply.Success Then
            ' Clearing first keeps rows from an earlier query from mixing with the new reply.
            MyBase.vmList.Clear()
            For Each item In ServerReply.ModelList
                ' Each row view model is built with this collection as its owner before its model
                ' is assigned.
                Dim newVisionObservationQuestionResponseVM As New VisionObservationQuestionResponseViewModel(Me, True)
                newVisionObservationQuestionResponseVM.ItemModelBase = item
            Next
            ' vmFilteredList is notified as well as vmList, so views bound to the filtered view
            ' also refresh.
            MyBase.RaisePropertyChanged("vmList")
            MyBase.RaisePropertyChanged("vmFilteredList")
        End If
        If MyBase.vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    ''' <summary>
    ''' Used when the rows come from the caller rather than from a server query. It swaps in a new
    ''' ObservableCollection instance rather than clearing the old one. It assigns ItemModel instead
    ''' of ItemModelBase. Selection is set before the change notifications go out, the reverse of
    ''' LoadList.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of Models.VisionObservationQuestionResponseModel))
        MyBase.vmList = New ObservableCollection(Of VisionObservationQuestionResponseViewModel)
        For Each item In ItemList
            Dim newVisionObservationQuestionResponseVM As New VisionObservationQuestionResponseViewModel(Me, True) With {.ItemModel = item}
        Next
        If MyBase.vmList.Count > 0 Then SetSelected(-1, True)
        MyBase.RaisePropertyChanged("vmList")
        MyBase.RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Sets ID from the model's VisionObservationQuestionResponse key before attaching the model,
    ''' then hands the new view model back to the caller.
    ''' </summary>
    Public Function Add(VisionObservationQuestionResponseModel As VisionObservationQuestionResponseModel) As VisionObservationQuestionResponseViewModel
        Dim newVisionObservationQuestionResponseVM As New VisionObservationQuestionResponseViewModel(Me, True)
        newVisionObservationQuestionResponseVM.ID = VisionObservationQuestionResponseModel.VisionObservationQuestionResponse
        newVisionObservationQuestionResponseVM.ItemModelBase = VisionObservationQuestionResponseModel
        Return newVisionObservationQuestionResponseVM
    End Function

    ''' <summary>
    ''' Looks up the first row whose ID matches and raises a change notification with an empty
    ''' property name on that row.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim ModifiedItem = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        ModifiedItem.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Adds at most one stage per call, however many rows are pending. With three changed rows and
    ''' one untouched row, UpdateStages rises by 1. With no changed rows, or no record card, it
    ''' stays as it is. This pairs with the single UpdateProgress increment in UpdateListAsync.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        'Increment total number of items to be updated
        If ParentRecordCardViewModel IsNot Nothing Then
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub

    ''' <summary>
    ''' In dependency mode the getter ignores the backing field and asks the parent for a value
    ''' under this same property name. The setter still writes the field, so a value set here is
    ''' only seen while IsDependancyViewModel is False.
    ''' </summary>
    Public Property VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVisionObservationCategoryResponseViewModel))("VisionObservationCategoryResponseLK")
            Else
                Return m_VisionObservationCategoryResponseLK
            End If
        End Get
        Set(ByVal value As List(Of LKVisionObservationCategoryResponseViewModel))
            m_VisionObservationCategoryResponseLK = value
        End Set
    End Property
    Private m_VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)

    ''' <summary>
    ''' In master mode each read builds a new list that excludes entries whose Archive flag is set.
    ''' Callers therefore get a fresh filtered copy each time, not a shared list.
    ''' </summary>
    ReadOnly Property AvailableVisionObservationCategoryResponseLK() As List(Of LKVisionObservationCategoryResponseViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVisionObservationCategoryResponseViewModel))("AvailableVisionObservationCategoryResponseLK")
            Else
                Return VisionObservationCategoryResponseLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the category-response lookup. Dependency mode reads
    ''' "VisionObservationQuestionLK" from the parent, and master mode returns the field filled by
    ''' LoadLookups.
    ''' </summary>
    Public Property VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVisionObservationQuestionViewModel))("VisionObservationQuestionLK")
            Else
                Return m_VisionObservationQuestionLK
            End If
        End Get
        Set(ByVal value As List(Of LKVisionObservationQuestionViewModel))
            m_VisionObservationQuestionLK = value
        End Set
    End Property
    Private m_VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)

    ''' <summary>
    ''' Master mode filters out archived questions on every read. Dependency mode reads the parent's
    ''' value named "AvailableVisionObservationQuestionLK".
    ''' </summary>
    ReadOnly Property AvailableVisionObservationQuestionLK() As List(Of LKVisionObservationQuestionViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVisionObservationQuestionViewModel))("AvailableVisionObservationQuestionLK")
            Else
                Return VisionObservationQuestionLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

#End Region

#Region "Design Mode Functions"

    ''' <summary>
    ''' Shared, so it needs no instance. Each read builds a new collection holding one design-mode
    ''' row.
    ''' </summary>
    Public Shared ReadOnly Property VisionObservationQuestionResponseViewModelCollection_DesignMode As VisionObservationQuestionResponseViewModelCollection
        Get
            Dim newVisionObservationQuestionResponseVMC As New VisionObservationQuestionResponseViewModelCollection
            newVisionObservationQuestionResponseVMC.vmList.Add(VisionObservationQuestionResponseViewModel.VisionObservationQuestionResponseViewModel_DesignMode)
            Return newVisionObservationQuestionResponseVMC
        End Get
    End Property

#End Region

#Region "Get Data Context"

    ''' <summary>
    ''' Fetches a single row by ID. vmList is only cleared and rebuilt when the reply succeeds and
    ''' carries a model. Otherwise the list is unchanged and the reply is still returned for the
    ''' caller to inspect.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim VisionObservationQuestionResponseDP = New VisionObservationQuestionResponseProxy
        Dim ServerReply = Await VisionObservationQuestionResponseDP.GetVisionObservationQuestionResponseAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                Me.vmList.Clear()
                Dim newVisionObservationQuestionResponseVM As New VisionObservationQuestionResponseViewModel(Me, True)
                newVisionObservationQuestionResponseVM.ItemModelBase = ServerReply.Model
                'Load Lookups and Make Selections - Lookups loaded only if this is the master view model
                If IsDependancyViewModel = False Then
                    ' LoadLookups returns True on each path shown, so LookupsLoaded ends True once
                    ' this runs.
                    Me.LookupsLoaded = Await Me.LoadLookups()
                End If
                'Set Selections - None
                MyBase.SetSelected(-1, True)
                MyBase.RaisePropertyChanged("vmList")
                MyBase.RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Rows are loaded before lookups, so the list appears first and lookup-dependent display names
    ''' fill in after the second await.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationCategoryResponse(VisionObservationCategoryResponse As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim VisionObservationQuestionResponseDP = New VisionObservationQuestionResponseProxy
        Dim VisionObservationQuestionResponseReply = Await VisionObservationQuestionResponseDP.GetVisionObservationQuestionResponseByVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse, False)
        LoadList(VisionObservationQuestionResponseReply)
        'Load Lookups and Make Selections - Lookups loaded only if this is the master view model
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Return VisionObservationQuestionResponseReply
    End Function

    ''' <summary>
    ''' Same flow as the category-response query, keyed by question instead.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationQuestion(VisionObservationQuestion As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim VisionObservationQuestionResponseDP = New VisionObservationQuestionResponseProxy
        Dim VisionObservationQuestionResponseReply = Await VisionObservationQuestionResponseDP.GetVisionObservationQuestionResponseByVisionObservationQuestionAsync(VisionObservationQuestion, False)
        LoadList(VisionObservationQuestionResponseReply)
        'Load Lookups and Make Selections - Lookups loaded only if this is the master view model
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Return VisionObservationQuestionResponseReply
    End Function

    ''' <summary>
    ''' Filters on both keys at once. The reply is returned even when it failed, after LoadList has
    ''' left the old rows in place.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationCategoryResponseVisionObservationQuestion(VisionObservationCategoryResponse As Guid, VisionObservationQuestion As Guid) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim VisionObservationQuestionResponseDP = New VisionObservationQuestionResponseProxy
        Dim VisionObservationQuestionResponseReply = Await VisionObservationQuestionResponseDP.GetVisionObservationQuestionResponseByVisionObservationCategoryResponseVisionObservationQuestionAsync(VisionObservationCategoryResponse, VisionObservationQuestion, False)
        LoadList(VisionObservationQuestionResponseReply)
        'Load Lookups and Make Selections - Lookups loaded only if this is the master view model
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Return VisionObservationQuestionResponseReply
    End Function

#End Region


#Region "Update Data Context"

    ''' <summary>
    ''' If no row has pending changes, none of the three proxy calls runs and a new, default
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Overloads Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim VisionObservationQuestionResponseDP = New VisionObservationQuestionResponseProxy

        'Call the update for modified items 1st
        Dim vmModifiedList As New List(Of Models.syncVisionObservationQuestionResponseModel)
        Dim vmDeleteList As New List(Of Guid)
        ' A changed row whose lookup view model exists and has ModifyProperties set goes to the
        ' sync update list, even if it is also marked deleted. Only rows that miss that test but
        ' are deleted go to the delete list. Example: row A is modified with ModifyProperties True
        ' and row B is deleted with no lookup view model; A is sent as an update and B as a
        ' delete.
        For Each item In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If item.LKVisionObservationQuestionResponseViewModel IsNot Nothing AndAlso item.LKVisionObservationQuestionResponseViewModel.ModifyProperties Then
                Dim VisionObservationQuestionResponseModel As New Models.syncVisionObservationQuestionResponseModel
                With VisionObservationQuestionResponseModel
                    .VisionObservationQuestionResponse = item.VisionObservationQuestionResponse
                    .VisionObservationCategoryResponse = item.VisionObservationCategoryResponse
                    .VisionObservationQuestion = item.VisionObservationQuestion
                    .SelectedAnswer = item.SelectedAnswer
                    .Notes = item.Notes
                End With
                vmModifiedList.Add(VisionObservationQuestionResponseModel)
            ElseIf item.ItemModelBase.IsDeleted Then
                vmDeleteList.Add(item.VisionObservationQuestionResponse)
            End If
        Next
        ' A failed sync update returns at once, so no deletions and no full update are sent in
        ' that call.
        If vmModifiedList.Count > 0 Then
            ServerReply = Await VisionObservationQuestionResponseDP.UpdateVisionObservationQuestionResponseListToSyncAsync(True, vmModifiedList, False)
            If ServerReply.Success = False Then Return ServerReply
        End If
        'Handle Deletions
        If vmDeleteList.Count > 0 Then
            ServerReply = Await VisionObservationQuestionResponseDP.DeleteVisionObservationQuestionResponseListToSyncAsync(True, vmDeleteList, False)
            If ServerReply.Success = False Then Return ServerReply
        End If

        ' Every changed row's ItemModel goes into this batch, including rows already sent in the
        ' sync or delete calls above.
        Dim washModels = (From VisionObservationQuestionResponseViewModel In Me.vmList
                          Where VisionObservationQuestionResponseViewModel.ItemModelBase IsNot Nothing AndAlso VisionObservationQuestionResponseViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted
                          Select VisionObservationQuestionResponseViewModel.ItemModel).ToList

        If washModels.Count > 0 Then
            ServerReply = Await VisionObservationQuestionResponseDP.UpdateVisionObservationQuestionResponseListAsync(washModels, False)

            ' Per-row lookup refreshes only happen after a successful batch update. Each is
            ' awaited in turn, so rows are refreshed one after another.
            If ServerReply.Success Then
                'For all added items lookups need to be reloaded - For database internally generated keys
                For Each VisionObservationQuestionResponseVM In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim ServerLKReply = Await VisionObservationQuestionResponseDP.VisionObservationQuestionResponseLookupItemAsync(VisionObservationQuestionResponseVM.VisionObservationQuestionResponse, False)
                    ' A failed lookup reply, or a row without a lookup view model, is skipped
                    ' without stopping the loop or changing the returned reply.
                    If ServerLKReply.Success AndAlso VisionObservationQuestionResponseVM.LKVisionObservationQuestionResponseViewModel IsNot Nothing Then VisionObservationQuestionResponseVM.LKVisionObservationQuestionResponseViewModel.LKVisionObservationQuestionResponseModel = ServerLKReply.Model
                Next
            End If

            'Increment progress counter
            If ParentRecordCardViewModel IsNot Nothing Then
                ' Progress rises once per batch sent, whether or not it succeeded, matching the
                ' single stage added by IncrementUpdateStages.
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If
        Return ServerReply
    End Function

#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' The flag is set before any await, so a second call made while the first is still loading
    ''' returns True straight away. In dependency mode nothing is fetched, because the getters read
    ''' their lookups from the parent.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If MyBase.LookupsLoaded Then Return True
        'Set it so it will only run once per type of route request/view model recycling
        MyBase.LookupsLoaded = True

        If MyBase.IsDependancyViewModel Then Return True

        ' The category-response lookup is fetched and wrapped before the question lookup, and the
        ' two calls are awaited in sequence.
        Dim VisionObservationCategoryResponseLookupProxy As New VisionObservationCategoryResponseProxy
        Dim VisionObservationCategoryResponseReply = Await VisionObservationCategoryResponseLookupProxy.VisionObservationCategoryResponseLookupAsync("", False)
        Dim VisionObservationCategoryResponseList As New List(Of LKVisionObservationCategoryResponseViewModel)
        If VisionObservationCategoryResponseReply.Success Then
            For Each VisionObservationCategoryResponseModel In VisionObservationCategoryResponseReply.ModelList
                Dim LKVisionObservationCategoryResponseVM As New LKVisionObservationCategoryResponseViewModel
                LKVisionObservationCategoryResponseVM.LKVisionObservationCategoryResponseModel = VisionObservationCategoryResponseModel
                VisionObservationCategoryResponseList.Add(LKVisionObservationCategoryResponseVM)
            Next
            VisionObservationCategoryResponseLK = VisionObservationCategoryResponseList
        Else
            ' A failed reply leaves an empty list rather than Nothing, so the master-mode
            ' Available getters can still filter it.
            VisionObservationCategoryResponseLK = New List(Of LKVisionObservationCategoryResponseViewModel)
        End If
        ' Notifies the filtered list and the display-name property, so bindings re-read values
        ' that depend on the newly loaded lookups.
        RaisePropertyChanged("AvailableVisionObservationCategoryResponseLK")
        RaisePropertyChanged("VisionObservationCategoryResponse_DisplayName")
        RaisePropertyChanged("VisionObservationCategoryResponse_DisplayName")


        Dim vmVisionObservationQuestionProxy As New VisionObservationQuestionProxy
        Dim VisionObservationQuestionReply = Await vmVisionObservationQuestionProxy.VisionObservationQuestionLookupAsync("", False)
        Dim VisionObservationQuestionList As New List(Of LKVisionObservationQuestionViewModel)
        If VisionObservationQuestionReply.Success Then
            For Each VisionObservationQuestionModel In VisionObservationQuestionReply.ModelList
                Dim LKVisionObservationQuestionVM As New LKVisionObservationQuestionViewModel
                LKVisionObservationQuestionVM.LKVisionObservationQuestionModel = VisionObservationQuestionModel
                VisionObservationQuestionList.Add(LKVisionObservationQuestionVM)
            Next
            ' The list is assigned through the property setter, which only updates the backing
            ' field read in master mode.
            VisionObservationQuestionLK = VisionObservationQuestionList
        Else
            VisionObservationQuestionLK = New List(Of LKVisionObservationQuestionViewModel)
        End If
        RaisePropertyChanged("AvailableVisionObservationQuestionLK")
        RaisePropertyChanged("VisionObservationQuestion_DisplayName")
        RaisePropertyChanged("VisionObservationQuestion_DisplayName")

        ' True comes back even when one or both lookup replies failed, so callers cannot tell a
        ' failed load from a full one by this value.
        Return True
    End Function

#End Region

End Class
