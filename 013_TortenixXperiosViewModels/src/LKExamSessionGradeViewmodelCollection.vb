' Keeps a lookup list of exam session grade view models that loads lazily through
' ExamSessionGradeProxy. Reading VMFilteredLK while VMLK is Nothing starts a background load and
' returns Nothing. The load fills VMLK in LoadLookupItemsAsync, which then either auto-selects an
' item or raises a change notice for VMFilteredLK so bindings read it again. FilterChanged sets
' VMLK to Nothing so the next read reloads with the current filter.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client

Public Class LKExamSessionGradeViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKExamSessionGradeViewModel)

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKExamSessionGradeViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    ' If a load is already flagged as running, no second one starts.
                    If GettingData = True Then Return Nothing
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8, such as
                                 ' "0f8fad5b-d9cb-469f-a165-70867728950e", is treated as an id and
                                 ' matched exactly in lowercase. Single quotes are doubled for the
                                 ' SQL literal.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("ExamSessionGrade = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                 Else
                                     ' A prefix search runs only when LoadLargeTableLKRecordsAsync
                                     ' returns False and the filter has at least 3 characters; for
                                     ' example, "Fal" becomes "ExamSession like 'Fal%'".
                                     If Await LoadLargeTableLKRecordsAsync() = False Then
                                         If LKFilter.Length >= 3 Then Await LoadLookupItemsAsync("ExamSession like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If

                                     GettingData = False
                                 End If
                             End Function)
                    Return Nothing
                Else
                    ' A non-Nothing list from GetFilteredLKList wins. Otherwise at most
                    ' LookupTakeNo items are returned, and archived ones are dropped unless
                    ' IncludeArchive is set.
                    Dim _filtered As IEnumerable(Of LKExamSessionGradeViewModel) = GetFilteredLKList()
                    If _filtered IsNot Nothing Then
                        Return _filtered
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

            ' Only reached after an exception is swallowed, so callers then see Nothing, as they
            ' do while loading.
            Return Nothing

        End Get

    End Property

    Public Property VMLK() As ObservableCollection(Of LKExamSessionGradeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKExamSessionGradeViewModel))
            ' The handler moves from the old collection to the new one, so only the current
            ' collection is watched.
            If m_vmLK Is Nothing = False Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK Is Nothing = False Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Does nothing when VMLK is Nothing or no item has this ID.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")

    End Sub


    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Dim R As ServerReplyContext = Await Task.FromResult(New ServerReplyContext())

        Return R
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim R As ServerLKModelListReplyContext(Of LKExamSessionGradeModel) = Await New ExamSessionGradeProxy().ExamSessionGradeLookupAsync(Predicate)

        ' A failed reply still leaves an empty, non-Nothing collection, so the getter stops
        ' starting new loads.
        If R.Success = False Then
            VMLK = New ObservableCollection(Of LKExamSessionGradeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKExamSessionGradeViewModel)

            For Each itm In R.ModelList
                VMLK.Add(New LKExamSessionGradeViewModel() With {.LKExamSessionGradeModel = itm, .ParentCollection = Me})
            Next

        End If

        ' When auto-selecting, SetSelectedAsync(-1) runs instead of the explicit change notice.
        If AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else

            RaisePropertyChanged("VMFilteredLK")

        End If

        Return R

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' -1 selects the first filtered item that is shown and not archived.
        If Index = -1 Then

            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)

            Exit Function

        End If

        Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))

    End Function


End Class
