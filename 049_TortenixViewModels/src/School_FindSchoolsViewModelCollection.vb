' Holds the School_FindSchoolsViewModel items for a school search, filling them from the server
' reply of SchoolProxy.FindSchoolsAsync. GetItems awaits the query and passes the reply to
' LoadList, which rebuilds vmList and raises change notifications for vmList and vmFilteredList.
' Items join vmList through their own constructor, so LoadList and Add only create them and assign
' the model.
Option Strict On
Option Explicit On
Imports Tortenix.Core.ViewModels
Public Class School_FindSchoolsViewModelCollection
    Inherits ListBaseViewModelCollection(Of School_FindSchoolsViewModel)


    Public Sub New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        Me.ParentRecordCardViewModel = Nothing
        ParentViewModel = Nothing
        IsDependancyViewModel = False
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' Without an explicit parent view model the record card serves as parent; a given one is
        ' cast to IUpdateableViewModel, and CType throws InvalidCastException if it does not
        ' implement that interface.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = CType(ParentViewModel, IUpdateableViewModel)
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.School_FindSchoolsModel))
        ' A failed reply leaves the current items in place; only a successful one clears and
        ' reloads them.
        If ServerReply.Success Then
            vmList.Clear()
            For Each ItemModel As Tortenix.Models.School_FindSchoolsModel In ServerReply.ModelList
                Dim NewItem As New Tortenix.ViewModels.School_FindSchoolsViewModel(Me, True)
                ' The model is assigned after the constructor has already added the item to
                ' vmList.
                NewItem.ItemModel = ItemModel
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If
        ' Selection is reset whenever the list holds items, including after a failed reply that
        ' kept the old ones.
        If vmList.Count > 0 Then SetSelected(-1, True)
    End Sub

    Public Overloads Function Add(School_FindSchoolsModel As Tortenix.Models.School_FindSchoolsModel) As School_FindSchoolsViewModel
        Dim ViewModel As New Tortenix.ViewModels.School_FindSchoolsViewModel(Me, True) With {.ItemModel = School_FindSchoolsModel}
        Return ViewModel
    End Function


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
    End Sub

    Public Shared ReadOnly Property School_FindSchoolsViewModelCollection_DesignMode As School_FindSchoolsViewModelCollection
        Get
            Dim ViewModelCollection As New School_FindSchoolsViewModelCollection(Nothing)
            Dim ItemViewModel As School_FindSchoolsViewModel
            ItemViewModel = School_FindSchoolsViewModel.School_FindSchoolsViewModel_DesignMode
            ViewModelCollection.vmList.Add(ItemViewModel)
            Return ViewModelCollection
        End Get
    End Property

    ''' <summary>
    ''' The reply is returned after loading so callers can check Success or read ModelList; the
    ''' items are already in vmList by then.
    ''' </summary>
    Public Overloads Async Function GetItems(LikeTown As String, LikeName As String) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.School_FindSchoolsModel))
        Dim DataProxy As New Tortenix.DataProxy.SchoolProxy()
        Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Models.School_FindSchoolsModel)
        ServerReply = Await DataProxy.FindSchoolsAsync(LikeTown, LikeName, False)
        LoadList(ServerReply)
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

End Class
