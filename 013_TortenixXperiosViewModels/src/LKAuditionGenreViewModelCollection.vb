' Loads audition-genre lookup items on demand and exposes a filtered, capped view of them for
' binding. Reading VMFilteredLK with no list loaded starts a background load and returns Nothing
' at once. The load replaces VMLK, and its setter and the VMFilteredLK notification let bindings
' re-read the view. FilterChanged clears VMLK, so the next read reloads with the current filter.
' SetSelectedAsync picks items from that same filtered view.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Public Class LKAuditionGenreViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKAuditionGenreViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAuditionGenreViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then Return Nothing
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 is treated as a
                                 ' GUID string and matched exactly, lowercased, on AuditionGenre.
                                 ' Any other filter tries the large-table load first. Only if that
                                 ' returns False and the filter has at least 3 characters does it
                                 ' run a prefix "like" search on Audition. Single quotes are
                                 ' doubled to keep the SQL literal intact.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("AuditionGenre = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                 Else
                                     If Not (Await LoadLargeTableLKRecordsAsync()) AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("Audition like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)
                    ' The loaded data arrives later through the VMLK setter, not through this
                    ' return value.
                    Return Nothing
                Else

                    Dim FilteredLKList As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
                    If FilteredLKList IsNot Nothing Then Return FilteredLKList
                    ' Archived items are dropped unless IncludeArchive is set, and the result is
                    ' capped: with 500 loaded and LookupTakeNo 50, only the first 50 are returned.
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception while filtering makes the property read as Nothing.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKAuditionGenreViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAuditionGenreViewModel))
            ' Moves the CollectionChanged subscription from the old list to the new one, so a
            ' discarded list no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim VMLKitem = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        VMLKitem.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        ' Setting the list to Nothing is what makes the next VMFilteredLK read start a fresh load.
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Does no loading and completes immediately with a new ServerReplyContext.
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim VMLKVMList As ServerLKModelListReplyContext(Of LKAuditionGenreModel) = Await (New DataProxy.AuditionGenreProxy).AuditionGenreLookupAsync(Predicate)
        ' A failed reply still leaves an empty list rather than Nothing, so VMFilteredLK won't
        ' start another load until the filter changes.
        If Not VMLKVMList.Success Then
            Me.VMLK = New ObservableCollection(Of LKAuditionGenreViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKAuditionGenreViewModel)
            For Each LKmodel As LKAuditionGenreModel In VMLKVMList.ModelList
                VMLK.Add(New LKAuditionGenreViewModel With {.LKAuditionGenreModel = LKmodel, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect on and at least one item, selecting the first item replaces the explicit
        ' VMFilteredLK notification.
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1) Else RaisePropertyChanged("VMFilteredLK")
        Return VMLKVMList
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' An index of -1 picks the first filtered item that is shown and not archived. Any other
        ' index addresses the filtered view, not VMLK.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
