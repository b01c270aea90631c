' Supplies a lazily loaded, filtered lookup list of audition applicants for binding. Reading
' VMFilteredLK while VMLK is Nothing starts a background server load and returns Nothing.
' LoadLookupItemsAsync then fills VMLK and raises VMFilteredLK (or auto-selects), so the binding
' reads the list again. FilterChanged clears VMLK to force the next read to reload.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKAuditionApplicantViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKAuditionApplicantViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAuditionApplicantViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    ' GettingData stops repeated reads from starting overlapping loads; each load
                    ' path resets it when it finishes.
                    If GettingData = True Then Return Nothing
                    GettingData = True
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 is taken as a
                                 ' GUID and matched exactly in lower case; single quotes are
                                 ' doubled to keep the predicate valid.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("AuditionApplicant = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                     GettingData = False
                                 Else
                                     ' The prefix search on Audition runs only if the large-table
                                     ' load returns False and the filter has at least 3
                                     ' characters.
                                     If Await LoadLargeTableLKRecordsAsync() = False AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("Audition like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)
                    Return Nothing
                End If
                ' A list from GetFilteredLKList wins; otherwise at most LookupTakeNo items are
                ' returned, and archived ones are dropped unless IncludeArchive is set.
                Dim results As IEnumerable(Of LKAuditionApplicantViewModel) = GetFilteredLKList()
                If results IsNot Nothing Then Return results
                If XperiosViewModel.IncludeArchive = True Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any error looks the same to the binding as a load still in progress.
                Return Nothing
            End Try
        End Get
    End Property


    Public Property VMLK As ObservableCollection(Of LKAuditionApplicantViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKAuditionApplicantViewModel))
            ' Moves the CollectionChanged handler from the old collection to the new one.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property


    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub


    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed; nothing happens if VMLK is Nothing
        ' or no item matches.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' An index of -1 picks the first item that is shown and not archived; an index out of
            ' range selects Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault())
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim reply As ServerLKModelListReplyContext(Of Models.LKAuditionApplicantModel) = Await New AuditionApplicantProxy().AuditionApplicantLookupAsync(Predicate)

        If reply.Success = False Then
            ' A failed reply still leaves an empty collection rather than Nothing, so VMFilteredLK
            ' does not start another load.
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantViewModel)
        Else
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantViewModel)
            For Each ent In reply.ModelList
                ' Sets ParentCollection so each item can refer back to this collection.
                VMLK.Add(New LKAuditionApplicantViewModel() With {.LKAuditionApplicantModel = ent, .ParentCollection = Me})
            Next
        End If
        If AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return reply
    End Function


End Class
