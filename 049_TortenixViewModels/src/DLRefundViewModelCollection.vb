' Keeps an observable list of refund view models, fills it from the refund proxy or from models a
' parent already fetched, and writes pending changes back to the server. Each query method calls
' the proxy and passes the reply to LoadList, which rebuilds the list, raises change notifications
' and sets the selection. When IsDependancyViewModel is true, user lookups are read by name from
' ParentViewModel. Otherwise LoadLookups fetches them once through the user proxy. UpdateListAsync
' sends changed items in ordered stages and stops at the first failed sync call.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels

Public Class DLRefundViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLRefundViewModel)

    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' When no separate parent view model is passed, the record card also serves as
    ''' ParentViewModel, so dependency-mode lookups resolve against it.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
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
    ''' The list is cleared only on a successful reply, so a failed reply leaves the previous items
    ''' in place. The selection step after the If still runs on those items.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of DLRefundModel))
        If ServerReply.Success Then
            vmList.Clear()
            For Each Model In ServerReply.ModelList
                ' The new view model receives this collection as its owner, and no Add call
                ' appears in this loop.
                Dim New_DLRefundViewModel As New DLRefundViewModel(Me, True, Model, Nothing)
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub
    ''' <summary>
    ''' Builds a fresh ObservableCollection instead of clearing the old one, then raises "vmList" so
    ''' that bindings pick up the new instance. The selection is set here before the notifications,
    ''' which is the reverse of LoadList.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of DLRefundModel))
        vmList = New ObservableCollection(Of DLRefundViewModel)
        For Each Item In ItemList
            Dim VM As New DLRefundViewModel(Me, True, Item, Nothing)
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Raises a change notification on the item whose ID matches, so that bound views re-read
        ' it after an outside edit.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub
    ''' <summary>
    ''' Adds one to the parent's UpdateStages when at least one item is added, modified or deleted.
    ''' UpdateListAsync later adds to UpdateProgress using the same item filter, which lets the
    ''' parent compare the two counts.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not ParentRecordCardViewModel Is Nothing Then
            If vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
    Private m_UserLK As List(Of LKUserViewModel)
    ''' <summary>
    ''' In dependency mode the getter ignores the stored field, so a value set here only takes
    ''' effect when the collection owns its lookups.
    ''' </summary>
    Public Property UserLK() As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
            Else
                Return m_UserLK
            End If
        End Get
        Set(ByVal value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
            Else
                ' Builds a new list on each read that keeps only users whose Archive flag is
                ' False.
                Return Me.UserLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property


    ''' <summary>
    ''' Supplies a collection with one sample item for designer previews and never contacts the
    ''' server.
    ''' </summary>
    Public Shared ReadOnly Property DLRefundViewModelCollection_DesignMode As DLRefundViewModelCollection
        Get
            Dim vm As New DLRefundViewModelCollection
            vm.vmList.Add(DLRefundViewModel.DLRefundViewModel_DesignMode)

            Return vm
        End Get
    End Property

#Region "DataProxyCalls"

    ''' <summary>
    ''' Shadows the base GetItem so that one refund can be loaded by ID. The reply is returned
    ''' whether or not it succeeded.
    ''' </summary>
    Public Async Shadows Function GetItem(ID As Guid, DLRefundDependantsFlag As DLRefundDependantEnum) As Task(Of ServerReplyContext)

        Dim Proxy As New DLRefundProxy
        Dim ServerReply As ServerModelReplyContext(Of DLRefundModel) = Await Proxy.GetDLRefundAsync(ID, DLRefundDependantsFlag, False)
        If ServerReply.Success Then
            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()
                Dim New_DLRefundViewModel As New DLRefundViewModel(Me, True, ServerReply.Model, Nothing)
                ' The dependants flag is tested bitwise. When the request included the
                ' DLRefundLines bit, the returned line models are handed to the item's line
                ' collection instead of being fetched again.
                If DLRefundDependantsFlag And DLRefundDependantEnum.DLRefundLines Then New_DLRefundViewModel.DLRefundLineViewModelCollection.LoadDependantList(ServerReply.Model.DLRefundLineModels)

                ' Only a collection that owns its lookups loads them, and this happens before the
                ' selection and notifications so that display names can resolve.
                If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Like each GetItemsBy method below, this runs the proxy query, rebuilds the list through
    ''' LoadList, loads lookups unless in dependency mode, and returns the raw reply for the caller
    ''' to check.
    ''' </summary>
    Public Async Function GetItemsByAuthorisedBy(AuthorisedBy As Guid, IncludeDLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

        Dim Proxy As New DLRefundProxy
        Dim ServerReply As ServerModelListReplyContext(Of DLRefundModel) = Await Proxy.GetDLRefundByAuthorisedByAsync(AuthorisedBy, IncludeDLRefundDependantsMask, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return ServerReply
    End Function
    Public Async Function GetItemsByCreatedBy(CreatedBy As Guid, IncludeDLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

        Dim Proxy As New DLRefundProxy
        Dim ServerReply As ServerModelListReplyContext(Of DLRefundModel) = Await Proxy.GetDLRefundByCreatedByAsync(CreatedBy, IncludeDLRefundDependantsMask, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return ServerReply
    End Function
    Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As Guid, IncludeDLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

        Dim Proxy As New DLRefundProxy
        Dim ServerReply As ServerModelListReplyContext(Of DLRefundModel) = Await Proxy.GetDLRefundByInvoiceTransIDAsync(InvoiceTransID, IncludeDLRefundDependantsMask, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return ServerReply
    End Function
    Public Async Function GetItemsByDebtor(Debtor As Guid, IncludeDLRefundDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of DLRefundModel))

        Dim Proxy As New DLRefundProxy
        Dim ServerReply As ServerModelListReplyContext(Of DLRefundModel) = Await Proxy.GetDLRefundByDebtorAsync(Debtor, IncludeDLRefundDependantsMask, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        Return ServerReply
    End Function
    ''' <summary>
    ''' If no item has changed, none of the proxy calls run and a newly constructed
    ''' ServerReplyContext is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext

        Dim Proxy As New DLRefundProxy

        Dim DLRefundList As New List(Of syncDLRefundModel)
        Dim DeleteList As New List(Of Guid)
        For Each vm In vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted))
            ' An item whose lookup view model has ModifyProperties goes into the sync update list,
            ' even if it is also marked deleted. Only the other changed items that are marked
            ' deleted go into the delete list.
            If Not vm.LKDLRefundViewModel Is Nothing AndAlso vm.LKDLRefundViewModel.ModifyProperties Then
                Dim DLRefund As New syncDLRefundModel
                With DLRefund
                    .TransID = vm.TransID
                    .TransNo = vm.TransNo
                    .TransDate = vm.TransDate
                    .TransValue = vm.TransValue
                    .Narrative = vm.Narrative
                    .Debtor = vm.Debtor
                    .InvoiceTransID = vm.InvoiceTransID
                    .Status = vm.Status
                    .CreatedBy = vm.CreatedBy
                    .AuthorisedDate = vm.AuthorisedDate
                    .AuthorisedBy = vm.AuthorisedBy
                End With
                DLRefundList.Add(DLRefund)
            Else
                If vm.ItemModelBase.IsDeleted Then DeleteList.Add(vm.TransID)
            End If
        Next
        If DLRefundList.Count > 0 Then
            ' The sync update runs before the sync delete, and either failure returns at once, so
            ' no later stage runs.
            ServerReply = Await Proxy.UpdateDLRefundListToSyncAsync(True, DLRefundList, False)
            If Not ServerReply.Success Then Return ServerReply
        End If

        If DeleteList.Count > 0 Then
            ServerReply = Await Proxy.DeleteDLRefundListToSyncAsync(True, DeleteList, False)
            If Not ServerReply.Success Then Return ServerReply
        End If


        ' After both sync stages succeed, every added, modified or deleted item's full model is
        ' sent in a single update call.
        Dim Lines = vmList.Where(Function(DLRefundViewModel) (Not DLRefundViewModel.ItemModelBase Is Nothing AndAlso DLRefundViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted)).Select(Function(DLRefundViewModel) DLRefundViewModel.ItemModel).ToList
        If Lines.Count > 0 Then
            ServerReply = Await Proxy.UpdateDLRefundListAsync(Lines, False)
            If ServerReply.Success Then

                For Each vm In vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified))
                    ' Each added or modified item's lookup model is fetched again so that its
                    ' lookup view model matches what the server now holds. A failed fetch leaves
                    ' the old lookup model in place.
                    Dim LKVMReply = Await Proxy.DLRefundLookupItemAsync(vm.TransID, False)
                    If LKVMReply.Success Then
                        If Not vm.LKDLRefundViewModel Is Nothing Then vm.LKDLRefundViewModel.LKDLRefundModel = LKVMReply.Model
                    End If
                Next
            End If

            ' UpdateProgress is incremented whenever changed items were sent, even if the update
            ' call failed.
            If Not ParentRecordCardViewModel Is Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        ' LookupsLoaded is set before the await, so a second call made while the first is still
        ' running does not start another fetch.
        If Not LookupsLoaded Then
            LookupsLoaded = True

            If Not IsDependancyViewModel Then
                Dim Proxy As New UserProxy
                Dim ServerReply = Await Proxy.UserLookupAsync("", False)

                Dim List As New List(Of LKUserViewModel)
                If ServerReply.Success Then

                    For Each Model In ServerReply.ModelList
                        Dim LKVM As New LKUserViewModel With {.LKUserModel = Model}
                        List.Add(LKVM)
                    Next
                    UserLK = List
                Else
                    ' On a failed lookup call, an empty list is stored instead of leaving Nothing.
                    ' The method still returns True, so callers cannot tell this case apart from a
                    ' successful load.
                    UserLK = New List(Of LKUserViewModel)
                End If
                ' These notifications let bound display-name properties re-evaluate now that the
                ' user list exists.
                RaisePropertyChanged("AvailableUserLK")
                RaisePropertyChanged("User_DisplayName")
                RaisePropertyChanged("CreatedBy_DisplayName")
                RaisePropertyChanged("AuthorisedBy_DisplayName")

            End If
        End If

        Return True
    End Function

#End Region

End Class
