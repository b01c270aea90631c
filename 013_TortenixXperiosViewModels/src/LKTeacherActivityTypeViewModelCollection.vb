' Holds the teacher activity type lookup list for a view and exposes a filtered, size-capped view
' of it. LoadLookupItemsAsync replaces VMLK with a fresh list from TeacherActivityTypeProxy, may
' select the item matching TeacherActivityTypeId, then announces a change to VMFilteredLK so
' bindings re-read it. VMFilteredLK is recomputed on each read from LKFilter and the archive and
' take settings on XperiosViewModel.
Imports System.Collections.ObjectModel
Imports System.Web
Imports Tortenix.Xperios.Client.Common
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeacherActivityTypeViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "Collection handling"
  Private m_vmLK As ObservableCollection(Of LKTeacherActivityTypeViewModel)

  Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub
#End Region

#Region "Public properites"
  Public Property VMLK As ObservableCollection(Of LKTeacherActivityTypeViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKTeacherActivityTypeViewModel))
      ' Detaching from the old list before swapping keeps a replaced collection from still calling
      ' ListChanged.
      If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged(NameOf(VMLK))
    End Set
  End Property

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKTeacherActivityTypeViewModel)
    Get
      ' A 36-character filter with a dash at index 8 is taken as a hyphenated Guid and matched
      ' against ID ignoring case, bypassing the archive filter and the LookupTakeNo cap.
      If Not VMLK Is Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        Return VMLK.Where(Function(x) String.Equals(x.ID.ToString, LKFilter, StringComparison.OrdinalIgnoreCase))
      End If

      Try
        If VMLK Is Nothing Then
          Return Nothing
        Else
          ' A non-Nothing result from GetFilteredLKList takes precedence; otherwise the list is
          ' filtered below by description prefix, made case-insensitive through ToLower.
          Dim FilteredList As IEnumerable(Of LKTeacherActivityTypeViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKTeacherActivityTypeViewModel))
          If Not FilteredList Is Nothing Then
            If XperiosViewModel.IncludeArchive Then
              ' Returns at most LookupTakeNo items.
              Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            If XperiosViewModel.IncludeArchive Then
              Return VMLK.Where(Function(x)
                                  Return x.TeacherActivityTypeDsc.ToLower.StartsWith(LKFilter.ToLower)
                                End Function).
                                  Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x)
                                  Return x.TeacherActivityTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso
                                            x.Archive = False
                                End Function).
                                  Take(XperiosViewModel.LookupTakeNo)
            End If


          End If
        End If
      Catch ex As Exception
        ' Where and Take are deferred, so only errors raised while building the query are caught
        ' here; errors inside the lambdas surface when the caller enumerates.
        Return Nothing
      End Try

    End Get
  End Property

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' FirstOrDefault yields Nothing when no item has this ID, and then nothing is refreshed.
    Dim LKViewModel As LKTeacherActivityTypeViewModel = VMLK.
                                                 Where(Function(x) x.ID = ID).
                                                 FirstOrDefault

    If Not LKViewModel Is Nothing Then LKViewModel.LookupChanged()

  End Sub
#End Region

#Region "LK Service"

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Core.ServerReplyContext)
    Dim Reply = Await New TeacherActivityTypeProxy().TeacherActivityTypeLookupAsync(Predicate)

    ' A failed reply still leaves an empty collection rather than Nothing, so VMFilteredLK stays
    ' enumerable.
    If Not Reply.Success Then
      VMLK = New ObservableCollection(Of LKTeacherActivityTypeViewModel)
    Else
      VMLK = New ObservableCollection(Of LKTeacherActivityTypeViewModel)
      For Each LKModel As LKTeacherActivityTypeModel In Reply.ModelList
        VMLK.Add(New LKTeacherActivityTypeViewModel With {
                   .LKTeacherActivityTypeModel = LKModel,
                   .ParentCollection = Me})
      Next
    End If

    If AutoSelect Then
      If VMLK.Count > 0 Then Await SetSelectedAsync(-1)
    End If

    RaisePropertyChanged(NameOf(VMFilteredLK))

    Return Reply
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' Searches the filtered view, so an item hidden by the archive setting or the take cap is
      ' not found and Nothing is passed.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ID = TeacherActivityTypeId).FirstOrDefault)
    Else
      ' Index counts positions in VMFilteredLK, not VMLK; VB indexes an IEnumerable through
      ' ElementAtOrDefault, so an out-of-range index passes Nothing.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If

  End Function
#End Region

  ''' <summary>
  ''' The teacher activity type that SetSelectedAsync(-1) selects when the list loads. Guid.Empty
  ''' (none) until set.
  ''' </summary>
  Public Property TeacherActivityTypeId As Guid

End Class
