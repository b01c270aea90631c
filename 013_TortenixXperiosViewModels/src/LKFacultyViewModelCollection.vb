' Holds the faculty lookup list and the filtered, size-capped view the UI binds to.
' LoadLookupItemsAsync replaces VMLK with view models built from the FacultyProxy reply, then may
' reselect the current item and announces VMFilteredLK. VMFilteredLK is recomputed on each read
' from VMLK, LKFilter and the XperiosViewModel settings, and SetSelectedAsync picks from it, so
' indices refer to filtered positions.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKFacultyViewModelCollection
  Inherits LKBaseViewModelCollection

  Public Sub New()
  End Sub

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKFacultyViewModel)
    Get
      ' A 36-character filter with a hyphen at position 8 has the shape of GUID text. This
      ' branch matches it against the item ID only and applies neither the archive filter nor the
      ' LookupTakeNo cap.
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        ' Both sides are lowercased, so GUID text typed in upper case still matches the item's ID.
        Return VMLK.Where(Function(x) x.ID.ToString().ToLower().StartsWith(LKFilter.ToLower()))
      Else
        Try
          If VMLK Is Nothing Then
            Return Nothing
          End If

          ' When GetFilteredLKList gives a list, it replaces the description match and only the
          ' archive filter and cap are applied to it.
          Dim filteredList As IEnumerable(Of LKFacultyViewModel) = GetFilteredLKList()

          If filteredList IsNot Nothing Then
            If XperiosViewModel.IncludeArchive Then
              Return filteredList.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return filteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            If XperiosViewModel.IncludeArchive Then
              ' Matching is a case-insensitive prefix test on FacultyDsc, e.g. filter "eng" keeps
              ' "Engineering" but not "Mechanical Engineering".
              Return VMLK.Where(Function(x) x.FacultyDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.FacultyDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          End If

        Catch ex As Exception
          Return Nothing
        End Try
      End If

    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKFacultyViewModel)
  Public Property VMLK As ObservableCollection(Of LKFacultyViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKFacultyViewModel))
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged(NameOf(VMLK))
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)

  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)

    Dim Item = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()

    Item.LookupChanged("")

  End Sub

  ''' <summary>
  ''' The proxy reply is returned in both cases; on failure VMLK becomes an empty collection rather
  ''' than Nothing.
  ''' </summary>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim retVal As ServerReplyContext

    Dim srmResult = Await New FacultyProxy().FacultyLookupAsync(Predicate)

    If srmResult.Success = False Then
      VMLK = New ObservableCollection(Of LKFacultyViewModel)
    Else
      VMLK = New ObservableCollection(Of LKFacultyViewModel)

      Dim x As LKFacultyModel
      For Each x In srmResult.ModelList
        VMLK.Add(New LKFacultyViewModel With {.LKFacultyModel = x, .ParentCollection = Me})
      Next x
    End If

    If AutoSelect Then
      If VMLK.Count > 0 Then
        Await SetSelectedAsync(-1)
      End If
    End If
    ' VMFilteredLK has no setter, so its change is announced here once VMLK and the selection are
    ' settled.
    RaisePropertyChanged("VMFilteredLK")

    retVal = srmResult
    Return retVal

  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' Index -1 reselects the filtered item matching CurrentLKModel; If(..., False) turns the
      ' Nothing from the lifted comparison into False when CurrentLKModel is Nothing.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
    Else
      ' An out-of-range index passes Nothing, e.g. Index 5 with three filtered items.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
    End If
  End Function

End Class
