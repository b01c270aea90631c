' Supplies a bindable lookup list of tuition applicant view models, loaded from
' TuitionApplicantProxy on demand. Reading VMFilteredLK while VMLK is Nothing starts a background
' load and returns Nothing. LoadLookupItemsAsync then fills VMLK and either auto-selects an item
' or raises a change notification for VMFilteredLK, so bound views read it again. FilterChanged
' clears VMLK, which makes the next read reload.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTuitionApplicantViewModelCollection
    Inherits LKBaseViewModelCollection


    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKTuitionApplicantViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If Not GettingData Then
                        System.Threading.Tasks.Task.Run(Async Function()
                                                            ' A 36-character filter with a hyphen at index 8 is
                                                            ' treated as a GUID string and matched on
                                                            ' TuitionApplicant in lower case. Single quotes are
                                                            ' doubled so the filter stays inside the predicate's
                                                            ' string literal.
                                                            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                                                Await LoadLookupItemsAsync($"TuitionApplicant = '{LKFilter.ToLower.Replace("'", "''")}'")
                                                            Else
                                                                ' When LoadLargeTableLKRecordsAsync returns False, a
                                                                ' filter of three or more characters loads the
                                                                ' applicants whose PupilID starts with it. Shorter
                                                                ' filters load nothing here.
                                                                If Not Await LoadLargeTableLKRecordsAsync() Then
                                                                    If LKFilter.Length >= 3 Then
                                                                        Await LoadLookupItemsAsync($"PupilID like '{LKFilter.Replace("'", "''")}%'")
                                                                    End If
                                                                End If
                                                                GettingData = False
                                                            End If
                                                        End Function)
                    End If
                    ' Nothing is returned while the load runs. The notification raised after
                    ' loading makes bindings read the property again.
                    Return Nothing
                Else

                    ' A non-Nothing result from GetFilteredLKList is used as it is, without the
                    ' archive and count limits below.
                    Dim TestLK As IEnumerable(Of LKTuitionApplicantViewModel) = GetFilteredLKList()
                    If Not TestLK Is Nothing Then
                        Return TestLK
                    End If

                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        ' Archived items are left out unless IncludeArchive is set. Either way, at
                        ' most LookupTakeNo items are returned.
                        Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception gives the same result as the not-yet-loaded case.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKTuitionApplicantViewModel)
    Property VMLK As ObservableCollection(Of LKTuitionApplicantViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKTuitionApplicantViewModel))
            ' The handler is detached from the old collection so that only the current collection
            ' reports changes.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed. Nothing happens if VMLK is Nothing
        ' or no item matches.
        VMLK?.Where(Function(x) x.LKTuitionApplicantModel.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        ' No load happens up front; the items arrive through VMFilteredLK on first read.
        Return Await System.Threading.Tasks.Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Reply As ServerLKModelListReplyContext(Of LKTuitionApplicantModel) = Await New TuitionApplicantProxy().TuitionApplicantLookupAsync(Predicate)

        ' A failed reply still leaves an empty collection, so VMFilteredLK returns an empty list
        ' rather than starting another load.
        If Not Reply.Success Then
            VMLK = New ObservableCollection(Of LKTuitionApplicantViewModel)
        Else
            VMLK = New ObservableCollection(Of LKTuitionApplicantViewModel)
            For Each LKFee As LKTuitionApplicantModel In Reply.ModelList
                VMLK.Add(New LKTuitionApplicantViewModel() With {
                    .LKTuitionApplicantModel = LKFee,
                    .ParentCollection = Me
                })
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
            ' An index of -1 selects the first shown, non-archived item. Any other index picks
            ' that position, or Nothing when it is out of range.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) (x.ShowItem = True) And (x.Archive = False)).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
