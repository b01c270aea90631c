' Keeps the task-result lookup items as view models and exposes a filtered, size-capped view of
' them for binding. LoadLookupItemsAsync fetches items through TaskResultProxy and replaces VMLK,
' whose setter moves the change handler to the new collection. Only then can SetSelectedAsync pick
' an item from VMFilteredLK, and the final property-change notice makes bindings re-read the
' filtered view. VMFilteredLK is recomputed on every read from LKFilter and the archive settings.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Public Class LKTaskResultViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKTaskResultViewModel)
    Public Sub New()
    End Sub

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKTaskResultViewModel)
        Get
            Try
                'ELign vagy nem archiv elemeket nézzük?
                If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                    Return VMLK.Where(Function(x) x.TaskResultDsc.ToLower.StartsWith(LKFilter.ToLower))
                End If


                If VMLK Is Nothing Then Return Nothing

                ' A non-Nothing result from GetFilteredLKList takes precedence over the full VMLK
                ' list.
                Dim xList As IEnumerable(Of LKTaskResultViewModel) = GetFilteredLKList()
                If xList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then Return xList.Take(XperiosViewModel.LookupTakeNo)
                    Return xList.Where(Function(x) Not x.LKTaskResultModel.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If

                If XperiosViewModel.IncludeArchive Then Return VMLK.Where(Function(x) Not x.LKTaskResultModel.Archive).Take(XperiosViewModel.LookupTakeNo)
                Return VMLK.Where(Function(x) Not x.LKTaskResultModel.Archive AndAlso Not x.LKTaskResultModel.Archive).Take(XperiosViewModel.LookupTakeNo)

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK() As ObservableCollection(Of LKTaskResultViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTaskResultViewModel))
            ' Detaching from the outgoing collection stops its changes from reaching ListChanged
            ' after it is replaced.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' With duplicate IDs, only the first match is refreshed.
        Dim vm = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        vm.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim Reply = Await New TaskResultProxy().TaskResultLookupAsync(Predicate)
        If Not Reply.Success Then
            ' A failed reply still replaces the list with an empty one, so items from an earlier
            ' load do not remain.
            VMLK = New ObservableCollection(Of LKTaskResultViewModel)
        Else
            VMLK = New ObservableCollection(Of LKTaskResultViewModel)
            For Each Item In Reply.ModelList
                VMLK.Add(New LKTaskResultViewModel() With {.LKTaskResultModel = Item, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 selects the first filtered item whose ShowItem is True.
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged("VMFilteredLK")
        Return Reply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True).FirstOrDefault())
        Else
            ' An index outside the filtered view, such as 5 when only 3 items pass, yields
            ' Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
