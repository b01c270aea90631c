' Holds the Debtor_UpdateLastPaymentReminderViewModel items for one debtor and fills them from the
' server. GetItemsAsync asks DebtorProxy for the records and passes the reply to LoadListAsync. On
' success, LoadListAsync replaces the current items; it builds one attached item per returned
' model and then notifies bindings. Items add themselves to VmList in their constructor, so Add
' and the load loop only need to construct them.
Option Explicit On
Option Strict On

Partial Public Class Debtor_UpdateLastPaymentReminderViewModelCollection
    Inherits ListBaseViewModelCollection(Of Debtor_UpdateLastPaymentReminderViewModel)
#Region " Constructors"
    ''' <summary>
    ''' Does no setup. It builds a bare collection, as the item's design-mode instance does.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Create new instance of Debtor_UpdateLastPaymentReminder view
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'setup parent and container
        Me.ParentUpdateableViewModel = Nothing
        ' A collection with only a container has no updateable parent or parent view model and is
        ' not a dependency view.
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Create new instance of Debtor_UpdateLastPaymentReminder view
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent view model is given, the updateable parent also serves as the
        ' parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub
#End Region
#Region " AddRecord"
    ''' <summary>
    ''' Add record to parent collection
    ''' </summary>
    Public Function Add(ByVal Debtor_UpdateLastPaymentReminderModel As Models.Debtor_UpdateLastPaymentReminderModel) As Debtor_UpdateLastPaymentReminderViewModel
        ' The item's constructor already adds it to VmList, and ItemModel is set only after its
        ' initialisation has run.
        Return New Debtor_UpdateLastPaymentReminderViewModel(Me, True) With {.ItemModel = Debtor_UpdateLastPaymentReminderModel}
    End Function
#End Region


#Region " GetData"
    ''' <summary>
    ''' Get Records
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal Debtor As System.Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Debtor_UpdateLastPaymentReminderModel))
        Dim ServerReply As Core.ServerModelListReplyContext(Of Models.Debtor_UpdateLastPaymentReminderModel)
        ' The reply is returned after loading so the caller can check Success and the other reply
        ' details.
        ServerReply = Await New DataProxy.DebtorProxy(Me.UseMaster, False).UpdateLastPaymentReminderAsync(Debtor)
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' Load list
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of Models.Debtor_UpdateLastPaymentReminderModel)) As Task
        ' On a failed reply the current items are kept, and any models in the reply are appended
        ' to them.
        If ServerReply.Success Then Me.VmList.Clear()
        For Each item In ServerReply.ModelList
            ' Each item is attached by its constructor, and its data-load initialisation is
            ' awaited before the next item is built. Items therefore load one at a time in reply
            ' order.
            Await New Debtor_UpdateLastPaymentReminderViewModel(Me, True) With {.ItemModel = item}.InitialiseDataloadAsync()
        Next
        ' Bindings are notified once after the whole list is built, and then the collection's view
        ' is refreshed.
        Me.RaisePropertyChanged("vmList")
        Me.RefreshCollectionList()
    End Function
#End Region

End Class
