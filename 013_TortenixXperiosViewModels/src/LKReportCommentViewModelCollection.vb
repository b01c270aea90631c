' Holds the report-comment view models for a lookup and exposes a filtered view of them for
' display and selection. LoadLookupItemsAsync replaces VMLK with a new collection built from
' ReportCommentProxy results, giving each item this collection as its parent. It then optionally
' restores a selection and raises VMFilteredLK. Selection indexes refer to the filtered sequence,
' not to VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKReportCommentViewModelCollection
  Inherits LKBaseViewModelCollection

  Public Sub New()
    MyBase.New()
  End Sub

  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKReportCommentViewModel)
    Get
      Try
        ' A 36-character filter with a hyphen at index 8 is treated as a GUID string and matched
        ' against item IDs, ignoring case, skipping the normal filter.
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
          Return VMLK.Where(Function(vm) String.Equals(vm.ID.ToString, LKFilter, StringComparison.OrdinalIgnoreCase))
        End If
        ' This check follows the GUID branch, so a GUID-shaped filter runs while VMLK is Nothing;
        ' the resulting exception is caught below.
        If VMLK Is Nothing Then Return Nothing
        Dim _itms As IEnumerable(Of LKReportCommentViewModel) = GetFilteredLKList()
        ' When GetFilteredLKList returns Nothing, the whole list is returned.
        If _itms Is Nothing Then Return VMLK
        Return _itms
      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKReportCommentViewModel)

  Public Property VMLK As ObservableCollection(Of LKReportCommentViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKReportCommentViewModel))
      ' Detaching from the old collection first keeps it from calling ListChanged after it has
      ' been replaced.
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
    Dim _vm As LKReportCommentViewModel = VMLK.Where(Function(vm) vm.ID = ID).FirstOrDefault
    ' An ID with no matching item is ignored; a match is refreshed by calling LookupChanged with
    ' an empty name.
    If _vm IsNot Nothing Then _vm.LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
    Dim _sr As ServerLKModelListReplyContext(Of LKReportCommentModel)
    _sr = Await (New ReportCommentProxy()).ReportCommentLookupAsync(Predicate)
    If Not _sr.Success Then
      ' A failed load still leaves an empty, non-null VMLK, so the Count check below is safe to
      ' evaluate.
      VMLK = New ObservableCollection(Of LKReportCommentViewModel)
    Else
      VMLK = New ObservableCollection(Of LKReportCommentViewModel)
      For Each _s As LKReportCommentModel In _sr.ModelList
        VMLK.Add(New LKReportCommentViewModel() With {.LKReportCommentModel = _s, .ParentCollection = Me})
      Next
    End If
    If AutoSelect AndAlso VMLK.Count > 0 Then
      ' Index -1 selects the first item in the filtered view that is already flagged IsSelected.
      Await SetSelectedAsync(-1)
    End If
    RaisePropertyChanged("VMFilteredLK")
    Return _sr
  End Function

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(c) c.IsSelected = True).FirstOrDefault)
    Else
      ' The index counts within VMFilteredLK: if the filter keeps only the third and fifth items
      ' of VMLK, an index of 1 selects the fifth.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function
End Class
