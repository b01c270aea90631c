' Holds a lookup list of exam session subject view models that is loaded through a data proxy and
' exposed as a filtered, capped view. Reading VMFilteredLK while VMLK is Nothing starts a
' background fetch. The fetch replaces VMLK, and the VMLK setter moves the change handler to the
' new list and raises notification. The load then either auto-selects an item or re-raises
' VMFilteredLK so bindings read it again. FilterChanged clears VMLK, so the next read of
' VMFilteredLK fetches again with the current filter.
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKExamSessionSubjectViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKExamSessionSubjectViewModel)
    ''' <summary>
    ''' The setter detaches the handler from the old collection before attaching it to the new one,
    ''' so a replaced collection no longer calls back into this object.
    ''' </summary>
    Public Property VMLK() As ObservableCollection(Of LKExamSessionSubjectViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKExamSessionSubjectViewModel))
            If (Not Me.m_vmLK Is Nothing) Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.m_vmLK = value
            If (Not Me.m_vmLK Is Nothing) Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal [ID] As System.Guid)
        ' If VMLK is Nothing or no item has this ID, tmp is Nothing and the null-conditional call
        ' does nothing.
        Dim tmp As LKExamSessionSubjectViewModel = VMLK?.Where(Function(x) x.ID = [ID]).FirstOrDefault
        tmp?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Setting VMLK to Nothing makes the next read of VMFilteredLK start GetDataAsync, which
        ' reloads the list with the current filter.
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim reply As ServerLKModelListReplyContext(Of LKExamSessionSubjectModel) = Await New DataProxy.ExamSessionSubjectProxy().ExamSessionSubjectLookupAsync(Predicate)

        ' On failure VMLK becomes an empty collection, not Nothing, so a later read of
        ' VMFilteredLK filters an empty list instead of starting another fetch.
        If (Not reply.Success) Then
            Me.VMLK = New ObservableCollection(Of LKExamSessionSubjectViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKExamSessionSubjectViewModel)
            For Each tmp As LKExamSessionSubjectModel In reply.ModelList
                Me.VMLK.Add(New LKExamSessionSubjectViewModel() With {.LKExamSessionSubjectModel = tmp, .ParentCollection = Me})
            Next
        End If

        If (Me.AutoSelect AndAlso Me.VMLK.Count > 0) Then
            Await Me.SetSelectedAsync(-1)
        Else
            Me.RaisePropertyChanged(NameOf(VMFilteredLK))
        End If
        Return reply
    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        ' Index -1 picks the first item that is shown and not archived. Any other index takes that
        ' position in the filtered view, and an out-of-range index yields Nothing.
        If (Index = -1) Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    Private Async Function GetDataAsync() As Task
        ' A 36-character filter with a hyphen at position 8 is treated as an identifier and
        ' matched exactly in lowercase. In every predicate, single quotes are doubled so the
        ' filter stays inside its quoted literal.
        If (Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-") Then
            Await Me.LoadLookupItemsAsync("ExamSessionSubject = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
        Else
            ' LoadLargeTableLKRecordsAsync is tried first. The ExamSession prefix query runs only
            ' when it returns False and the filter has at least three characters.
            If (Not (Await Me.LoadLargeTableLKRecordsAsync())) AndAlso (Me.LKFilter.Length >= 3) Then
                Await Me.LoadLookupItemsAsync("ExamSession like '" & Me.LKFilter.Replace("'", "''") & "%'")
            End If
            Me.GettingData = False
        End If
    End Function

    Public ReadOnly Property VMFilteredLK As System.Collections.Generic.IEnumerable(Of LKExamSessionSubjectViewModel)
        Get
            Try
                If (Me.VMLK Is Nothing) Then
                    If (Me.GettingData) Then
                        Return Nothing
                    Else
                        ' The fetch is not awaited, so this read returns Nothing.
                        ' LoadLookupItemsAsync later raises a change for this property, or
                        ' auto-selects, after filling VMLK.
                        Task.Run(Function() Me.GetDataAsync())
                    End If
                    Return Nothing
                Else
                    ' A non-Nothing result from GetFilteredLKList is returned as is. Otherwise
                    ' archived items are dropped unless IncludeArchive is set, and the result is
                    ' capped at LookupTakeNo items.
                    Dim filteredList As IEnumerable(Of LKExamSessionSubjectViewModel) = CType(Me.GetFilteredLKList, IEnumerable(Of LKExamSessionSubjectViewModel))
                    If (Not filteredList Is Nothing) Then
                        Return filteredList
                    End If

                    If (XperiosViewModel.IncludeArchive) Then
                        Return Me.VMLK.Take(XperiosViewModel.LookupTakeNo)
                    End If

                    Return Me.VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception while building the view makes the property return Nothing.
                Return Nothing
            End Try
        End Get
    End Property

End Class
