' Fetches one-to-one diary summaries for an activity plan year through the diary proxy and builds
' a child view model for each returned model. GetItemsAsync gets the server reply, passes it to
' LoadListAsync, then returns the same reply so callers can check its Success flag. LoadListAsync
' replaces the list only when the reply succeeded, but it refreshes the current record either way.
Imports System.Threading.Tasks
Imports System.Drawing
Imports System.Runtime.CompilerServices

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Parsers
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.OpenAI


Public Class Diary_SelectOneToOneSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of Diary_SelectOneToOneSummaryViewModel)

#Region "Initialisation"

    Public Sub New()
    End Sub

    Public Sub New(ParentContainerViewModel As IContainerViewModel)
        'Instantiated as a root or global object
        Me.ParentUpdateableViewModel = Nothing
        Me.ParentViewModel = Nothing
        Me.IsDependancyViewModel = False

        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
    End Sub

    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent is passed, the updateable parent also serves as ParentViewModel.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()
    End Sub

#End Region

#Region "Properties"

#End Region

#Region "Methods"

    Public Function Add(Diary_SelectOneToOneSummaryModel As Models.Diary_SelectOneToOneSummaryModel) As Diary_SelectOneToOneSummaryViewModel
        Return New Diary_SelectOneToOneSummaryViewModel(Me, True) With {.ItemModel = Diary_SelectOneToOneSummaryModel}
    End Function

    Public Async Function GetItemsAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of Models.Diary_SelectOneToOneSummaryModel))
        Dim DiaryProxy = New DiaryProxy(UseMaster, False)
        Dim ServerReply = Await DiaryProxy.SelectOneToOneSummaryAsync(ActivityPlanYear)

        ' The reply is returned even if loading skipped it, so a failed call still reaches the
        ' caller.
        Await LoadListAsync(ServerReply)

        Return ServerReply
    End Function


    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.Diary_SelectOneToOneSummaryModel)) As Task
        If ServerReply.Success Then
            ' Clearing happens only on success, so a failed fetch leaves the earlier items in
            ' place.
            VmList.Clear()

            For Each Diary_SelectOneToOneSummaryModel In ServerReply.ModelList
                Dim Diary_SelectOneToOneSummaryViewModel As New Diary_SelectOneToOneSummaryViewModel(Me, True) With {.ItemModel = Diary_SelectOneToOneSummaryModel}
                ' Each item's data load is awaited before the next item is built, so items load
                ' one at a time, in server order.
                Await Diary_SelectOneToOneSummaryViewModel.InitialiseDataloadAsync
            Next

            RaisePropertyChanged(NameOf(VmList))
        End If

        ' Runs even after a failed reply, selecting the first record of whatever the list then
        ' holds.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
    End Function


#End Region

End Class
