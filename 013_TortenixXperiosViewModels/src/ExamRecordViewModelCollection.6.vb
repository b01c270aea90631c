' Loads exam record view models into this collection from proxy queries filtered by teacher or by
' tuition applicant. Each query hands its reply to LoadListAsync, and only a collection that is
' not a dependency view model then loads its lookups. LoadDependantListAsync merges a given model
' list instead, reusing view models whose ExamRecord key matches.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)

#Region "Load SQLite"

    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))

        Dim Proxy As New ExamRecordProxy(Me.UseMaster)
        Dim reply = Await Proxy.GetExamRecordModelListByTeacherIDAsync(TeacherID)

        ' ClearList defaults to False in these public loaders but to True in LoadListAsync, so
        ' these callers append to the list unless told otherwise.
        Await Me.LoadListAsync(reply, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

        Return reply
    End Function

    Public Async Function GetItemsByTuitionApplicantAsync(TuitionApplicant As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))

        Dim Proxy As New ExamRecordProxy(Me.UseMaster)
        Dim reply = Await Proxy.GetExamRecordModelListByTuitionApplicantAsync(TuitionApplicant)

        Await Me.LoadListAsync(reply, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

        Return reply
    End Function
#End Region

#Region "Load Data List"
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ExamRecordModel), Optional ClearList As Boolean = True) As Task

        ' On a failed reply the list is left unchanged and no notifications fire, but the reply is
        ' still returned to the caller.
        If Not ServerReply.Success Then Return

        If ClearList Then
            Me.VmList.Clear()
        End If

        For Each item In ServerReply.ModelList

            ' The view model is not kept here; it receives this collection as its first argument.
            Await New ExamRecordViewModel(Me, True, item).InitialiseDataloadAsync()
        Next

        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")

    End Function

    Public Async Function LoadDependantListAsync(ItemList As List(Of ExamRecordModel)) As Task

        Dim viewModel As ExamRecordViewModel
        For Each item In ItemList
            ' If no view model has the same ExamRecord key, a new one is built; otherwise the
            ' existing one takes the fresh model.
            viewModel = Me.VmList.Where(Function(x) x.ExamRecord = item.ExamRecord).FirstOrDefault
            If viewModel Is Nothing Then
                viewModel = New ExamRecordViewModel(Me, True, item)
            Else
                viewModel.ItemModel = item
            End If

            Await viewModel.InitialiseDataloadAsync
            ' Unlike LoadListAsync, each item also loads its linked tables, and no property change
            ' is raised afterwards.
            Await viewModel.GetLinkedTablesAsync
        Next

    End Function
#End Region

End Class
