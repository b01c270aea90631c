' Abstract dialog base that holds a list of task-type collections and tracks which one is
' selected. Changing the selection stops list fetching on the old collection and clears its
' selected item, then starts fetching on the new one. FilteredTaskTypesList and
' CurrentTasksVisible are computed on every read, and only ListChanged raises their notifications,
' so callers must call it after the list contents change.
Imports System.ComponentModel
Imports Tortenix.Core.Types
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Public MustInherit Class TaskTypesViewModel
    Inherits DialogViewModel

    Public Property TaskTypesList As IEnumerable(Of TaskViewModelCollection)

    Public ReadOnly Property FilteredTaskTypesList As IEnumerable(Of TaskViewModelCollection)
        Get
            If TaskTypesList Is Nothing Then
                Return Nothing
            Else
                ' This is a deferred LINQ query, so CollectionVisible is read each time the result
                ' is enumerated, not when the getter runs.
                Return From x In TaskTypesList Where x.CollectionVisible
            End If
        End Get
    End Property

    Private m_SelectedTaskViewModelCollection As TaskViewModelCollection

    Public Property SelectedTaskViewModelCollection As TaskViewModelCollection
        Get
            Return m_SelectedTaskViewModelCollection
        End Get
        Set
            ' The comparison is by reference, so reassigning the same collection neither stops its
            ' fetch nor clears its selection. A different value, including Nothing, does both to
            ' the outgoing collection before the swap.
            If SelectedTaskViewModelCollection IsNot Nothing AndAlso SelectedTaskViewModelCollection IsNot Value Then
                m_SelectedTaskViewModelCollection.StopTaskGetList()
                SelectedTaskViewModelCollection.SelectedItem = Nothing
            End If

            If ChangePropertyValue(m_SelectedTaskViewModelCollection, Value) Then
                RaisePropertyChanged("SelectedTaskViewModelCollection")
            End If

            ' This runs even when the value did not change, so reassigning the current collection
            ' calls StartTaskGetList on it again.
            If SelectedTaskViewModelCollection IsNot Nothing Then
                m_SelectedTaskViewModelCollection.StartTaskGetList()
            End If
        End Set
    End Property

    Public ReadOnly Property CurrentTasksVisible As Boolean
        Get
            ' Count on an IEnumerable may enumerate the whole sequence. The loop returns True as
            ' soon as any collection holds at least one task.
            If TaskTypesList Is Nothing OrElse TaskTypesList.Count = 0 Then
                Return False
            Else
                For Each TaskType As TaskViewModelCollection In TaskTypesList
                    If TaskType.TaskViewModelList.Count > 0 Then
                        Return True
                    End If
                Next
                Return False
            End If
        End Get
    End Property

    Private m_TaskItemView As Object

    Public Property TaskItemView As Object
        Get
            Return m_TaskItemView
        End Get
        Set(value As Object)
            If ChangePropertyValue(m_TaskItemView, value) Then
                RaisePropertyChanged("TaskItemView")
            End If
        End Set
    End Property

    Public ReadOnly Property Name_Label As String
        Get
            Return "Name :"
        End Get
    End Property

    Public ReadOnly Property Request_Label As String
        Get
            Return "Request :"
        End Get
    End Property

    Public Sub SelectCurrentTaskType(TaskType As String)
        ' TaskTypesList must be set first, because querying Nothing throws. The match is exact,
        ' and with no match FirstOrDefault gives Nothing, which clears the selection through the
        ' setter.
        SelectedTaskViewModelCollection = (From x In TaskTypesList Where x.TaskType = TaskType).FirstOrDefault
    End Sub

    Public Sub ClearCurrentTaskType()
        SelectedTaskViewModelCollection = Nothing
    End Sub

    Public Sub ListChanged()
        RaisePropertyChanged("CurrentTasksVisible")
        RaisePropertyChanged("FilteredTaskTypesList")
    End Sub

    Public Sub ClearSelectedItem()
        If SelectedTaskViewModelCollection IsNot Nothing Then
            ' Clears the selected item to ensure that the edit button is correctly changed.
            ' Otherwise, objects that are known to have no properties would throw and exception
            ' because due to the bindinding the enabled property of the button is not re-assessed.
            SelectedTaskViewModelCollection.SelectedItem = Nothing
        End If
    End Sub

End Class
