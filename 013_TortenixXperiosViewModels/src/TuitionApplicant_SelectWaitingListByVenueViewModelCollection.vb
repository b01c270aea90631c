' Loads one venue's tuition applicant waiting list from a server proxy and wraps each returned
' model in a view model. GetItemsAsync queries the proxy with the venue contact ID, hands the
' reply to LoadListAsync, and returns the reply to the caller. The parameterised constructors set
' parent links before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models

Public Class TuitionApplicant_SelectWaitingListByVenueViewModelCollection
    Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectWaitingListByVenueViewModel)

#Region "Constructors"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' With only a container parent, the other parent links are cleared and the collection is
    ''' marked as not a dependency.
    ''' </summary>
    Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

        ParentUpdateableViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.InitialiseViewModel()

        Me.DefineMenuToolBar()

    End Sub

    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel

        ' When no separate parent is passed, the updateable parent also serves as the parent view
        ' model.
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

#Region "Add Function"

    Public Function Add(ByVal TuitionApplicant_SelectWaitingListByVenueModel As TuitionApplicant_SelectWaitingListByVenueModel) _
        As TuitionApplicant_SelectWaitingListByVenueViewModel

        ' The model is assigned but InitialiseDataloadAsync is not called here, unlike in
        ' LoadListAsync.
        Dim vm As New TuitionApplicant_SelectWaitingListByVenueViewModel(Me, True)
        vm.ItemModel = TuitionApplicant_SelectWaitingListByVenueModel

        Return vm

    End Function

#End Region

#Region "DataLoad Functions"

    Public Async Function GetItemsAsync(ByVal VenueContactID As Guid) _
        As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByVenueModel))

        Dim ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByVenueModel)

        ServerReply = Await (New DataProxy.TuitionApplicantProxy(UseMaster, False)).
                                            SelectWaitingListByVenueAsync(VenueContactID)

        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectWaitingListByVenueModel)) _
        As Task

        ' A failed reply leaves the existing items in place, yet the refresh below still runs.
        If ServerReply.Success Then

            VmList.Clear()

            ' Items are initialised one at a time, in the reply's order.
            For Each model In ServerReply.ModelList
                Await (New TuitionApplicant_SelectWaitingListByVenueViewModel(Me, True) With {.ItemModel = model}) _
                        .InitialiseDataloadAsync()

            Next

            RaisePropertyChanged("vmList")

        End If

        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.MoveFirst)

    End Function

#End Region

End Class
