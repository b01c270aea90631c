' Holds the exam-session lookup list and yields the filtered, size-capped subset shown to the
' user. LoadLookupItemsAsync fetches models through ExamSessionProxy, wraps each in an
' LKExamSessionViewModel linked back to this collection, announces vmFilteredLK and picks a
' default selection. vmFilteredLK then combines GetFilteredLKList with the LKFilter text, the
' IncludeArchive setting and LookupTakeNo from EnsembleViewModel.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKExamSessionViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKExamSessionViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' The archive filter and the LookupTakeNo cap are applied on top of
                ' GetFilteredLKList's result. Any exception raised while building the query
                ' returns Nothing.
                Dim IE As IEnumerable(Of LKExamSessionViewModel) = GetFilteredLKList()
                If IE IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return IE.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return IE.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    ' Matches by description prefix only, and applies only when GetFilteredLKList
                    ' gives Nothing.
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return vmLK.Where(Function(x) x.ExamSessionDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ExamSessionDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If


                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property


    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKExamSessionViewModel)
    Public Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKExamSessionViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKExamSessionViewModel))
            ' Moves the handler from the old collection to the new one, so only the current list
            ' reports to ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Sub SetSelected(Index As Integer)

        ' Index -1 picks the first filtered item that is shown and not archived, or Nothing if
        ' none qualifies; any other index counts positions in vmFilteredLK, not in vmLK.
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full list, ignoring the filter, and tells the first item with this ID that
        ' its lookup data changed.
        Dim lk As LKExamSessionViewModel = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault
        lk.LookupChanged("")
    End Sub

    Public Sub New
        MyBase.New()
        HelpPopupEnabled = True
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        'Filter by the first few letters of the displayname field
        Dim FirstLetterMatch = vmLK.Where(Function(x) (x.ExamSessionDsc.ToLower.StartsWith(LKFilter.ToLower) Or x.ExamSessionCode.ToLower.StartsWith(LKFilter.ToLower))).Take(EnsembleViewModel.LookupTakeNo)
        'Now filter on any part of the displayname field
        Dim PartFieldMatch = vmLK.Where(Function(x) x.ExamSessionDsc.ToLower.Contains(LKFilter.ToLower) And LKFilter.Length >= 4).Take(EnsembleViewModel.LookupTakeNo)
        ' Prefix matches on description or code come first, followed by substring matches on the
        ' description; the substring matches apply only when LKFilter has 4 or more characters,
        ' and Union drops repeats. For example, "spr" yields prefix matches only, while "spring"
        ' also adds descriptions containing it anywhere. Each part is capped at LookupTakeNo, so
        ' the union can hold up to twice that before vmFilteredLK caps it again.
        Return FirstLetterMatch.Union(PartFieldMatch)
    End Function

    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the name or the code to filter this list, or enter four of more characters of any part of the name"
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim dp As New ExamSessionProxy
        Dim Reply As ServerLKModelListReplyContext(Of LKExamSessionModel) = Await dp.ExamSessionLookupAsync(Predicate, UseMaster)
        ' Even on failure vmLK is replaced with an empty collection, so earlier items do not
        ' linger, and the failed reply is returned unchanged.
        If Not Reply.Success Then
            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKExamSessionViewModel)
        Else

            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKExamSessionViewModel)

            For Each mLK As LKExamSessionModel In Reply.ModelList
                Dim vmLookupItem As New LKExamSessionViewModel
                vmLookupItem.LKExamSessionModel = mLK
                ' ParentCollection links each item back to this collection.
                vmLookupItem.ParentCollection = Me
                vmLK.Add(vmLookupItem)
            Next
        End If
        ' vmFilteredLK is computed, so it is announced here after filling; the vmLK setter
        ' announces only vmLK.
        RaisePropertyChanged("vmFilteredLK")

        ' A default selection is made only when at least one item loaded.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return Reply
    End Function


End Class
