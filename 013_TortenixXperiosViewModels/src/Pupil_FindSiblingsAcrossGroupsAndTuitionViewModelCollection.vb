' Holds the sibling-search result items and loads them from the server. GetItemsAsync passes the
' pupil ID, debtor and start date to the pupil data proxy's sibling search, then LoadListAsync
' turns each returned model into an attached item view model, which the item constructor adds to
' VmList, and awaits each one's data load in turn. The constructors set the parent updateable,
' parent and container view models before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Pupil_FindSiblingsAcrossGroupsAndTuitionViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel)

    Sub New()
        MyBase.New()
    End Sub

#Region "Custom Constructors"

    ''' <summary>
    ''' Container-only form: there is no updateable parent and the collection is not a dependency
    ''' view model.
    ''' </summary>
    Sub New(ParentContainerViewModel As IContainerViewModel)

        'Runtime Parents can only be set once
        ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        MyBase.IsDependancyViewModel = False

        'Save a link to our containers
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub


    ''' <summary>
    ''' When no separate ParentViewModel is given, the updateable parent is used for it as well.
    ''' </summary>
    Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
        InitialiseViewModel()

        DefineMenuToolBar()


    End Sub
#End Region

#Region "Add - Called by consumer to add records to not yet saved."

    '** CLASS NOT MARKED AS INPUTDATACACHING = FALSE

    Public Function Add(ByVal Pupil_FindSiblingsAcrossGroupsAndTuitionModel As Pupil_FindSiblingsAcrossGroupsAndTuitionModel) As Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel

        'Instantiate our View Model and Add to Collection !
        Dim vm As New Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel(Me, True) With {.ItemModel = Pupil_FindSiblingsAcrossGroupsAndTuitionModel}

        'Return the view model
        Return vm

    End Function

#End Region

#Region "Get the list"

    ''' <summary>
    ''' The server reply is returned unchanged after loading, so the caller can check Success
    ''' itself.
    ''' </summary>
    Public Async Function GetItemsAsync(ByVal PupilID As System.Guid, ByVal Debtor As System.Guid, ByVal StartDate As System.DateTime) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Pupil_FindSiblingsAcrossGroupsAndTuitionModel))

        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Pupil_FindSiblingsAcrossGroupsAndTuitionModel)

        'Get list
        ServerReply = Await New Tortenix.Xperios.DataProxy.PupilProxy(MyBase.UseMaster, False).FindSiblingsAcrossGroupsAndTuitionAsync(PupilID, Debtor, StartDate)

        'Popluate the view model collection with the returned model collection() 
        Await LoadListAsync(ServerReply)

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossGroupsAndTuitionModel)) As Task

        Dim ServerReplyStatus As Core.ServerReplyContext

        'clear any old data
        If ServerReply.Success Then
            ' Old items are dropped only on success; otherwise VmList keeps its items and any
            ' models the reply carries are appended after them.
            VmList.Clear()
        End If

        'Add to the View Model Cache         
        For Each RecordModel In ServerReply.ModelList

            ' Passing True attaches the item, so its constructor already adds it to VmList and the
            ' loop must not add it again.
            Dim RecordVM As New Pupil_FindSiblingsAcrossGroupsAndTuitionViewModel(Me, True) With {.ItemModel = RecordModel}

            'read in the pocos data
            ServerReplyStatus = Await RecordVM.InitialiseDataloadAsync()

        Next

        'tell vb that we've changed
        MyBase.RaisePropertyChanged("vmList")

        ' Data loads are awaited one record at a time, so this refresh runs only after every item
        ' has finished loading.
        RefreshCollectionList()


    End Function


#End Region

End Class
