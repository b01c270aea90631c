' Keeps the exam session applicant lookup list and loads it on demand. Reading VMFilteredLK while
' VMLK is Nothing starts a background load through the proxy and returns Nothing for now. When the
' load finishes, it fills VMLK and either auto-selects an item or raises a change notice for
' VMFilteredLK, so bindings read it again. FilterChanged clears VMLK, so the next read loads
' again.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.XPerios.Models
Public Class LKExamSessionApplicantViewModelCollection : Inherits LKBaseViewModelCollection

  Private m_vmLK As ObservableCollection(Of LKExamSessionApplicantViewModel)

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExamSessionApplicantViewModel)
    Get
      Try
        ' A Nothing list means either no load has run yet or the filter has changed since the last
        ' load.
        If VMLK Is Nothing Then
          If GettingData Then
            Return Nothing
          Else
            Task.Run(Async Function()
                       ' A 36-character filter with a hyphen at index 8 looks like GUID text, so
                       ' it is matched exactly in lower case rather than by prefix.
                       If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                         Await LoadLookupItemsAsync("ExamSessionApplicant = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                       Else
                         ' The prefix search runs only when LoadLargeTableLKRecordsAsync returns
                         ' False and the filter has at least three characters.
                         If Not Await LoadLargeTableLKRecordsAsync AndAlso LKFilter.Length >= 3 Then
                           Await LoadLookupItemsAsync("ExamSession like '" & LKFilter.Replace("'", "''") & "%'")
                         End If
                         GettingData = False
                       End If
                     End Function)
            Return Nothing
          End If
        End If
        ' When GetFilteredLKList gives Nothing, the list is capped at LookupTakeNo items, and
        ' archived items are dropped unless IncludeArchive is set.
        Dim m As IEnumerable(Of LKExamSessionApplicantViewModel) = GetFilteredLKList()
        If Not m Is Nothing Then
          Return m
        ElseIf XperiosViewModel.IncludeArchive Then
          Return VMLK.Take(XperiosViewModel.LookupTakeNo)
        Else
          Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Public Property VMLK As ObservableCollection(Of LKExamSessionApplicantViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKExamSessionApplicantViewModel))
      ' The handler moves to the new collection, so a replaced list no longer calls ListChanged.
      If Not m_vmLK Is Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If Not m_vmLK Is Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("VMLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
  End Sub

  Public Overrides Sub FilterChanged()
    VMLK = Nothing
  End Sub

  Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim SRC As ServerLKModelListReplyContext(Of LKExamSessionApplicantModel) = Await New ExamSessionApplicantProxy().ExamSessionApplicantLookupAsync(Predicate)
    ' A failed call still gets an empty collection, so VMLK is no longer Nothing and the getter
    ' does not start another load.
    If Not SRC.Success Then
      VMLK = New ObservableCollection(Of LKExamSessionApplicantViewModel)
    Else
      VMLK = New ObservableCollection(Of LKExamSessionApplicantViewModel)
      For Each ModelItem As LKExamSessionApplicantModel In SRC.ModelList
        VMLK.Add(New LKExamSessionApplicantViewModel With {.LKExamSessionApplicantModel = ModelItem, .ParentCollection = Me})
      Next
    End If
    If AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    Else
      RaisePropertyChanged("VMFilteredLK")
    End If
    Return SRC
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    ' An index of -1 picks the first item that is shown and not archived; other indexes use
    ' ElementAtOrDefault, which gives Nothing when the index is out of range.
    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
    Else
      Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
    End If
  End Function

End Class
