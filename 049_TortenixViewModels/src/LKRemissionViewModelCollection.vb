' Holds the loaded remission lookup list and the filtered subset a picker shows.
' LoadLookupItemsAsync fetches the models, wraps each in an LKRemissionViewModel linked back
' through ParentCollection, replaces vmLK, announces vmFilteredLK and selects a default item.
' vmFilteredLK takes GetFilteredLKList when it returns a list, or else a prefix match on
' RemissionDsc, drops archived items unless IncludeArchive is set, and caps the count at
' LookupTakeNo.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel
Public Class LKRemissionViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns Nothing before loading or when any step throws; with LKFilter "per" and LookupTakeNo
    ''' 10, at most ten items whose description starts with "Per", in any case, are returned.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKRemissionViewModel)
        Get
            If (vmLK Is Nothing) Then Return Nothing
            Try
                Dim _FilteredList As IEnumerable(Of LKRemissionViewModel) = GetFilteredLKList()

                If Not _FilteredList Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then ' If Archive is included put everything in the return list

                        ' This branch returns a lazy query over the custom list, while the prefix
                        ' branches below build a list with ToList.
                        Return _FilteredList.Take(EnsembleViewModel.LookupTakeNo)

                    Else

                        Return _FilteredList.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)

                    End If

                Else

                    If EnsembleViewModel.IncludeArchive Then ' If Archive is included put everything in the return list

                        Return vmLK.Where(Function(x) x.RemissionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()

                    Else

                        Return vmLK.Where(Function(x) x.RemissionDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()

                    End If

                End If

            Catch ex As Exception

                Return Nothing

            End Try

        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKRemissionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKRemissionViewModel))
            ' The CollectionChanged subscription is moved from the old collection to the new one,
            ' so a replaced list stops raising ListChanged here.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKRemissionViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)


        ' Index -1 picks the first filtered item with ShowItem set and not archived, or Nothing if
        ' there is none; any other Index is a position in the filtered view, not in vmLK.
        If Index = -1 Then

            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault

        Else

            CurrentLKModel = vmFilteredLK(Index)

        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        ' The full list is searched, so items hidden by the filter are refreshed too; an unknown
        ' ID does nothing.
        Dim _LK As LKRemissionViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If _LK IsNot Nothing Then _LK.LookupChanged("")

    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim _RemissionProxy As New RemissionProxy

        Dim _Result As ServerLKModelListReplyContext(Of LKRemissionModel) = Await _RemissionProxy.RemissionLookupAsync(Predicate, UseMaster)

        If _Result.Success = False Then

            ' On failure vmLK becomes an empty collection rather than Nothing, so the Count check
            ' below and vmFilteredLK still work, and the failed result is still returned.
            vmLK = New ObservableCollection(Of LKRemissionViewModel)

        Else

            vmLK = New ObservableCollection(Of LKRemissionViewModel)

            For Each _LK As LKRemissionModel In _Result.ModelList

                Dim _NewLK As New LKRemissionViewModel
                _NewLK.LKRemissionModel = _LK
                ' Each item is linked back to this collection as its parent.
                _NewLK.ParentCollection = Me
                vmLK.Add(_NewLK)

            Next

        End If

        ' vmFilteredLK is computed from vmLK, so its bindings are told to re-read after the list
        ' is replaced.
        RaisePropertyChanged("vmFilteredLK")

        ' A default is chosen only when items exist, as SetSelected reads the filtered list.
        If vmLK.Count > 0 Then

            SetSelected(-1) ' by default select the item that is set as ShowItem

        End If

        Return _Result

    End Function

End Class
