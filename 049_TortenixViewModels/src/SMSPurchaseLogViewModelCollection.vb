' Keeps a list of SMS purchase log view models for a parent record card, filled from the server
' (one record by ID, or all records for a customer) or from a model list passed in by a parent.
' Each load puts items in vmList, calls SetSelected(-1, True) and raises change notifications for
' vmList and vmFilteredList. Saving sends only items whose models are flagged added, modified or
' deleted, in one batch through the data proxy, and then bumps the parent's UpdateProgress.
' Lookups are loaded only when the collection is not a dependency, and the override here finishes
' at once with True.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels, Tortenix.Core, Tortenix.Models

Public Class SMSPurchaseLogViewModelCollection
    Inherits ListBaseViewModelCollection(Of SMSPurchaseLogViewModel)

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent view model is given, the record card also serves as
        ' ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Methods"
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Models.SMSPurchaseLogModel))
        ' On a failed reply the old list is kept and no change notification is raised.
        If ServerReply.Success Then
            vmList.Clear()
            For Each i In ServerReply.ModelList
                Dim vm As New SMSPurchaseLogViewModel(Me, True)
                vm.ItemModelBase = i
            Next
            RaisePropertyChanged("vmList") : RaisePropertyChanged("vmFilteredList")
        End If

        ' This check runs on failed replies too, so a kept old list is still re-selected.
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    Public Sub LoadDependantList(ItemList As List(Of Models.SMSPurchaseLogModel))
        ' Swaps in a new collection rather than clearing the old one, so bindings learn of it only
        ' through the notifications below.
        vmList = New ObservableCollection(Of SMSPurchaseLogViewModel)
        For Each i In ItemList
            Dim vm As New SMSPurchaseLogViewModel(Me, True) With {.ItemModel = i}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList") : RaisePropertyChanged("vmFilteredList")
    End Sub

    Public Function Add(SMSPurchaseLogModel As Models.SMSPurchaseLogModel) As SMSPurchaseLogViewModel
        Dim i As New SMSPurchaseLogViewModel(Me, True) With {.ID = SMSPurchaseLogModel.TransID, .ItemModelBase = SMSPurchaseLogModel}
        Return i
    End Function

    ''' <summary>
    ''' Raises PropertyChanged("") on the first item whose ID matches.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List As SMSPurchaseLogViewModel) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' Adds at most one per call: three pending items still raise UpdateStages by exactly
            ' one.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Each read builds a new instance holding one design-time item.
    ''' </summary>
    Public Shared ReadOnly Property SMSPurchaseLogViewModelCollection_DesignMode As SMSPurchaseLogViewModelCollection
        Get
            Dim ic As New SMSPurchaseLogViewModelCollection
            ic.vmList.Add(SMSPurchaseLogViewModel.SMSPurchaseLogViewModel_DesignMode)
            Return ic
        End Get
    End Property
#End Region

#Region "Server Interface"
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of Models.SMSPurchaseLogModel)

        Dim proxy As New DataProxy.SMSPurchaseLogProxy
        ServerReply = Await proxy.GetSMSPurchaseLogAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()
                Dim vm As New SMSPurchaseLogViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' Lookups load only when the collection is not a dependency; otherwise the parent
                ' is expected to hold them.
                If IsDependancyViewModel = False Then
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)
                RaisePropertyChanged("vmList") : RaisePropertyChanged("vmFilteredList")
            End If
        End If
        ' The reply is returned on success and failure alike, so callers must check Success.
        Return ServerReply
    End Function

    Public Async Function GetItemsByCustomerID(CustomerID As Guid) As Task(Of ServerModelListReplyContext(Of Models.SMSPurchaseLogModel))
        Dim ServerReply As ServerModelListReplyContext(Of Models.SMSPurchaseLogModel)

        Dim proxy As New DataProxy.SMSPurchaseLogProxy
        ServerReply = Await proxy.GetSMSPurchaseLogByCustomerIDAsync(CustomerID, False)
        LoadList(ServerReply)
        ' Lookups load even when the list request failed.
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If
        Return ServerReply
    End Function

    Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim proxy As New DataProxy.SMSPurchaseLogProxy

        ' Filters on ItemModelBase but sends ItemModel; with three items of which one is flagged,
        ' a one-model list is sent.
        Dim ModifiedList = (From SMSPurchaseLogViewModel In vmList Where SMSPurchaseLogViewModel.ItemModelBase IsNot Nothing AndAlso SMSPurchaseLogViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select SMSPurchaseLogViewModel.ItemModel).ToList
        ' With nothing pending, no request is made and a new default ServerReplyContext is
        ' returned.
        If ModifiedList.Count > 0 Then
            ServerReply = Await proxy.UpdateSMSPurchaseLogListAsync(ModifiedList, False)

            ' Progress rises by one per batch sent, whatever the reply's Success.
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        Return ServerReply
    End Function
#End Region

#Region "Lookups"
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function
#End Region
End Class
