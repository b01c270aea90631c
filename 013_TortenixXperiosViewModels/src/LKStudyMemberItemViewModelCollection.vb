' Maintains a lookup list of study member items that loads lazily and in the background. The first
' read of VMFilteredLK starts the load and returns Nothing. The load fills VMLK through
' LoadLookupItemsAsync, which then either auto-selects an item or raises a change notice for
' VMFilteredLK so the view reads it again. GettingData stops overlapping loads. FilterChanged
' clears VMLK so that the next read loads again with the current LKFilter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKStudyMemberItemViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKStudyMemberItemViewModel)
        Get
            ' Any exception while filtering makes the property return Nothing instead of throwing.
            Try
                If VMLK Is Nothing Then
                    ' A load is already running, so no second one is started and the caller gets
                    ' Nothing until the load finishes and notifies.
                    If GettingData = True Then Return Nothing
                    GettingData = True
                    Task.Run(Async Function()
                                 '## CODE SMELL!!
                                 If LKFilter.Length = 36 Then
                                     ' A filter of exactly 36 characters with a hyphen as its
                                     ' ninth character is matched exactly, in lower case, against
                                     ' StudyMemberItem instead of being used as a name prefix.
                                     If LKFilter.Substring(8, 1) = "-" Then
                                         Await LoadLookupItemsAsync("StudyMemberItem = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                         GettingData = False
                                         Exit Function
                                     End If
                                 End If
                                 ' When LoadLargeTableLKRecordsAsync returns False, a prefix
                                 ' search runs only for filters of three or more characters.
                                 ' Single quotes are doubled, so the filter O'Br becomes
                                 ' StudyMember like 'O''Br%'.
                                 If Not Await LoadLargeTableLKRecordsAsync() Then
                                     If LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("StudyMember like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                 End If
                                 GettingData = False
                             End Function)
                    Return Nothing
                End If
                Dim LKList As IEnumerable(Of LKContactViewModel)

                LKList = GetFilteredLKList()
                If LKList IsNot Nothing Then
                    Return LKList
                End If

                ' The result is capped at LookupTakeNo items, and archived items are left out
                ' unless IncludeArchive is set.
                If XperiosViewModel.IncludeArchive Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)

                Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKStudyMemberItemViewModel)
    Public Property VMLK As ObservableCollection(Of LKStudyMemberItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKStudyMemberItemViewModel))
            ' The handler is taken off the old collection before it is replaced, so that only the
            ' current collection stays wired to ListChanged.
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
        If VMLK Is Nothing Then Exit Sub
        ' The first item with a matching ID is refreshed. If there is no match, the ?. call does
        ' nothing.
        Dim ModifiedItem = (From ViewModel In VMLK Where ViewModel.ID = ID).FirstOrDefault

        ModifiedItem?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' A Nothing collection makes the next read of VMFilteredLK start a new load.
        VMLK = Nothing
    End Sub
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply without calling the server, since loading happens on the first
        ' read of VMFilteredLK.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim ServerReply = Await (New StudyMemberItemProxy).StudyMemberItemLookupAsync(Predicate)

        ' A failed reply still leaves an empty collection, so VMFilteredLK shows no items and does
        ' not start another load.
        If ServerReply.Success = False Then
            VMLK = New ObservableCollection(Of LKStudyMemberItemViewModel)
        Else
            VMLK = New ObservableCollection(Of LKStudyMemberItemViewModel)

            For Each LKitem In ServerReply.ModelList
                VMLK.Add(New LKStudyMemberItemViewModel With {.LKStudyMemberItemModel = LKitem, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect on and at least one item, selecting the item also refreshes the view.
        ' Otherwise the view is told to read VMFilteredLK again.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return ServerReply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' An index of -1 picks the first visible, non-archived item in the filtered list, or
        ' Nothing if there is none.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync((From Item In VMFilteredLK Where Item.ShowItem = True And Item.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))

        End If

    End Function
End Class
