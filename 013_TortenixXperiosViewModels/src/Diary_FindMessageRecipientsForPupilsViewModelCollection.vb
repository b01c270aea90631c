' Holds Diary_FindMessageRecipientsForPupilsViewModel items for one activity plan year and session
' and fills them from the server. GetItemsAsync passes both keys to DiaryProxy, hands the reply to
' LoadListAsync and returns it to the caller. Loading clears the list only on success and builds
' one attached item per returned model, awaiting each item's data-load initialisation in turn. It
' then raises a single change notification and refreshes the list. The constructors record the
' parent and container links that items reach through ParentCollection.
Option Explicit On
Option Strict On

Partial Public Class Diary_FindMessageRecipientsForPupilsViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_FindMessageRecipientsForPupilsViewModel)
#Region " Constructors"
    ''' <summary>
    ''' Performs no initialisation and leaves the parent and container links unset.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Create new instance of Diary_FindMessageRecipientsForPupils view
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
        'setup parent and container
        Me.ParentUpdateableViewModel = Nothing
        ' Container-only form: there is no updateable parent, no parent view model and no
        ' dependency view, and initialisation and toolbar setup follow.
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Create new instance of Diary_FindMessageRecipientsForPupils view
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' ParentViewModel is optional, and when it is omitted the updateable parent fills both
        ' roles.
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
    Public Function Add(ByVal Diary_FindMessageRecipientsForPupilsModel As Models.Diary_FindMessageRecipientsForPupilsModel) As Diary_FindMessageRecipientsForPupilsViewModel
        ' Constructing with Attach True puts the item into VmList, and the With initialiser sets
        ' the model afterwards.
        Return New Diary_FindMessageRecipientsForPupilsViewModel(Me, True) With {.ItemModel = Diary_FindMessageRecipientsForPupilsModel}
    End Function
#End Region


#Region " GetData"
    ''' <summary>
    ''' Get Records
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal ActivityplanYear As System.Guid,
                                        ByVal SessionNo As Integer) As Task(Of Core.ServerModelListReplyContext(Of Models.Diary_FindMessageRecipientsForPupilsModel))
        Dim ServerReply As Core.ServerModelListReplyContext(Of Models.Diary_FindMessageRecipientsForPupilsModel)
        ' Both keys go to the server in one request, and the reply is handed back to the caller
        ' after loading.
        ServerReply = Await New DataProxy.DiaryProxy(Me.UseMaster, False).FindMessageRecipientsForPupilsAsync(ActivityplanYear,
                                                                                                              SessionNo)
        Await Me.LoadListAsync(ServerReply)
        Return ServerReply
    End Function

    ''' <summary>
    ''' Load list
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of Models.Diary_FindMessageRecipientsForPupilsModel)) As Task
        ' A failure leaves existing items in place rather than clearing them, and any returned
        ' models are still added.
        If ServerReply.Success Then Me.VmList.Clear()
        For Each item In ServerReply.ModelList
            ' Because each await finishes before the next item is built, items initialise in the
            ' order the server returned them.
            Await New Diary_FindMessageRecipientsForPupilsViewModel(Me, True) With {.ItemModel = item}.InitialiseDataloadAsync()
        Next
        ' The change notification and refresh run once per load, after every item has been added.
        Me.RaisePropertyChanged("vmList")
        Me.RefreshCollectionList()
    End Function
#End Region

End Class
