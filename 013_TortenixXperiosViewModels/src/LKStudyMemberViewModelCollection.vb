' Exposes a lazily loaded, filtered list of study-member lookup view models for binding. Reading
' VMFilteredLK while VMLK is Nothing starts a background load and returns Nothing. The load builds
' a new VMLK from the proxy reply and then raises a change notification for VMFilteredLK, so a
' bound reader reads again and gets the list. FilterChanged clears VMLK, which makes the next read
' reload. When AutoSelect is set and items arrived, the first visible unarchived item is selected
' instead of raising that notification.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKStudyMemberViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKStudyMemberViewModel)
        Get
            Try
                ' The GettingData flag stops repeated reads during a load from starting a second
                ' task, and each of those reads returns Nothing.
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    Else
                        GettingData = True
                        ' The task is not awaited, so the getter returns at once, and the Finally
                        ' clears GettingData whether the load succeeds or throws.
                        Task.Run(Async Function()
                                     Try
                                         ' A 36-character filter with a hyphen at index 8 has the
                                         ' GUID text layout, so it is matched exactly on
                                         ' StudyMember in lower case, with single quotes doubled
                                         ' inside the predicate.
                                         If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                             Await LoadLookupItemsAsync("StudyMember = '" & LKFilter.ToLower().Replace("'", "''") & "'")
                                             Return
                                         ElseIf Not Await LoadLargeTableLKRecordsAsync() AndAlso LKFilter.Length >= 3 Then
                                             Await LoadLookupItemsAsync("Study like '" & LKFilter.Replace("'", "''") & "%'")
                                         End If
                                     Finally
                                         GettingData = False
                                     End Try
                                 End Function)
                        Return Nothing
                    End If
                End If
                ' A non-Nothing result from GetFilteredLKList wins. Otherwise at most LookupTakeNo
                ' items are returned, with archived items dropped unless IncludeArchive is set.
                Dim FilteredLKs As IEnumerable(Of LKStudyMemberViewModel) = GetFilteredLKList()
                If FilteredLKs IsNot Nothing Then Return FilteredLKs
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception

            End Try
            Return Nothing
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKStudyMemberViewModel)
    Public Property VMLK As ObservableCollection(Of LKStudyMemberViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKStudyMemberViewModel))
            ' The CollectionChanged handler moves from the old collection to the new one, so
            ' ListChanged stays attached only to the current list.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed. If VMLK is Nothing or no item
        ' matches, nothing happens.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub
#Region "Base Class Requirements"
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Proxy As New StudyMemberProxy()
        Dim Reply As ServerLKModelListReplyContext(Of LKStudyMemberModel)
        Reply = Await Proxy.StudyMemberLookupAsync(Predicate)
        ' A failed reply still sets an empty collection, so VMLK is not Nothing and the next read
        ' of VMFilteredLK does not reload.
        If Not Reply.Success Then
            VMLK = New ObservableCollection(Of LKStudyMemberViewModel)
        Else
            VMLK = New ObservableCollection(Of LKStudyMemberViewModel)
            For Each Item In Reply.ModelList
                VMLK.Add(New LKStudyMemberViewModel() With {.LKStudyMemberModel = Item, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return Reply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' FirstOrDefault passes Nothing when no item in the filtered list is both shown and
            ' unarchived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True AndAlso x.Archive = False).FirstOrDefault())
            Return
        End If
        Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End Function

#End Region
End Class
