' Holds exam session applicant lookup rows as view models and exposes a filtered, capped sequence
' for binding. Reading vmFilteredLK while vmLK is empty may start a background server load, which
' raises a change notice so bindings read it again. LoadLookupItemsAsync rebuilds vmLK from the
' proxy reply, links each item back to this collection and picks a default selection.
' FilterChanged clears vmLK, so the next read loads again.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKExamSessionApplicantViewModelCollection
    Inherits LKBaseViewModelCollection


    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKExamSessionApplicantViewModel)
        Get
            Try
                ' While nothing is loaded the getter returns Nothing at once. A server load starts
                ' only if LoadLargeTableLKRecords returns False and the filter has at least three
                ' characters.
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        If LKFilter.Length >= 3 Then
                            Task.Run(Async Function()
                                         ' Quotes are doubled so the filter stays inside the
                                         ' literal, and the trailing % makes a prefix match, e.g.
                                         ' O'Br becomes ExamSession like 'O''Br%'.
                                         Await LoadLookupItemsAsync("ExamSession like '" & LKFilter.Replace("'", "''") & "%'", False)
                                         RaisePropertyChanged("vmFilteredLK")
                                     End Function).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                Else
                    ' A non-Nothing result from GetFilteredLKList wins. Otherwise at most
                    ' LookupTakeNo items are returned, and archived items are left out unless
                    ' IncludeArchive is set.
                    Dim mFilteredList As IEnumerable(Of LKExamSessionApplicantViewModel) = GetFilteredLKList()
                    If mFilteredList IsNot Nothing Then
                        Return mFilteredList
                    Else
                        If IncludeArchive Then
                            Return vmLK.Take(LookupTakeNo)
                        Else
                            Return vmLK.Where(Function(x) x.Archive = False).Take(LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any error reads as Nothing, the same as not loaded.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKExamSessionApplicantViewModel)
    Public Property vmLK() As ObservableCollection(Of LKExamSessionApplicantViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKExamSessionApplicantViewModel))
            ' Moves the handler from the old list to the new one, so a replaced list no longer
            ' calls ListChanged.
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
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing if no list is loaded or no item has this ID.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        vmLK = Nothing
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim mApplicantProxy As New ExamSessionApplicantProxy()
        Dim mReply As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel) =
            Await mApplicantProxy.ExamSessionApplicantLookupAsync(Predicate, UseMaster)
        If Not mReply.Success Then
            ' A failed reply still sets an empty list, so later reads filter it instead of
            ' starting a new load.
            vmLK = New ObservableCollection(Of LKExamSessionApplicantViewModel)
        Else
            vmLK = New ObservableCollection(Of LKExamSessionApplicantViewModel)
            For Each LK As LKExamSessionApplicantModel In mReply.ModelList
                Dim mSubjectViewModel As New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = LK}
                mSubjectViewModel.ParentCollection = Me
                vmLK.Add(mSubjectViewModel)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            ' -1 selects the first shown, non-archived item, or Nothing if there is none.
            SetSelected(-1)
        End If
        Return mReply
    End Function


    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK?.Where(Function(x) x.ShowItem And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty reply and does not call the server.
    ''' </summary>
    Public Overloads Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Dim mReply As New ServerReplyContext
        Return Await Task.FromResult(mReply)
    End Function
End Class
