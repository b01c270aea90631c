' Holds teaching-contract lookup view models loaded from a proxy and exposes a filtered,
' size-limited view of them. LoadLookupItemsAsync replaces VMLK wholesale, optionally reselects
' the current model, then announces that VMFilteredLK changed. VMFilteredLK matches either an
' exact ID, GetFilteredLKList's result, or a description prefix, and drops archived items unless
' IncludeArchive is set. SetSelectedAsync reads from that filtered view, so selection depends on
' the current filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeachingContractViewModelCollection
  Inherits LKBaseViewModelCollection
  Private m_vmLK As ObservableCollection(Of LKTeachingContractViewModel)

  Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKTeachingContractViewModel)
    Get
      ' A 36-character filter with a hyphen at index 8 is treated as a GUID string and compared
      ' case-insensitively with ID.ToString().
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        Return VMLK.Where(Function(x) x.ID.ToString().ToLower = LKFilter.ToLower)
      Else
        Try
          If VMLK Is Nothing Then Return Nothing
          ' A non-Nothing result from GetFilteredLKList takes precedence; otherwise the prefix
          ' match on TeacherContractDsc below is used.
          Dim tmp As IEnumerable(Of LKTeachingContractViewModel) = GetFilteredLKList()
          If tmp IsNot Nothing Then
            If XperiosViewModel.IncludeArchive Then
              Return tmp.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return tmp.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
              If XperiosViewModel.IncludeArchive Then
                Return VMLK.Where(Function(x) x.TeacherContractDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
              Else
                Return VMLK.Where(Function(x) x.TeacherContractDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
              End If
          End If
        Catch ex As Exception
          ' Any exception while filtering yields Nothing instead of reaching the caller.
          Return Nothing
        End Try
      End If

    End Get
  End Property

  Public Property VMLK() As ObservableCollection(Of LKTeachingContractViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKTeachingContractViewModel))
      ' Detach from the old collection first so it no longer calls ListChanged after replacement.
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
    ' An unknown ID makes FirstOrDefault return Nothing, so the null-conditional call does
    ' nothing.
    VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
  End Sub
  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)

    Dim ctrlTeachingContract As TeachingContractProxy = New TeachingContractProxy

    Dim returnValues = Await ctrlTeachingContract.TeachingContractLookupAsync(Predicate)
    If Not returnValues.Success Then
      ' A failed reply still leaves an empty collection; callers check Success on the returned
      ' reply.
      VMLK = New ObservableCollection(Of LKTeachingContractViewModel)
    Else
      VMLK = New ObservableCollection(Of LKTeachingContractViewModel)
      For Each item In returnValues.ModelList
        VMLK.Add(New LKTeachingContractViewModel With {.LKTeachingContractModel = item, .ParentCollection = Me})
      Next
    End If

    ' Index -1 reselects the filtered item whose ID equals CurrentLKModel's ID, passing Nothing
    ' when none matches.
    If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
    RaisePropertyChanged("VMFilteredLK")
    Return returnValues

  End Function
  Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task

    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault())
    Else
      ' Index counts positions in the filtered, Take-limited sequence, not in VMLK.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If

  End Function
End Class
