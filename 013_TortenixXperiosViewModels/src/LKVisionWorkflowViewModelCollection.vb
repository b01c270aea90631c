' Holds the loaded vision workflow view models and serves a filtered, size-limited view of them
' for lookup selection. LoadLookupItemsAsync replaces VMLK with a fresh collection built from
' VisionWorkflowProxy, optionally auto-selects an item, then raises a change on VMFilteredLK so
' bindings re-read it. VMFilteredLK is recomputed on every read from LKFilter, the archive setting
' and LookupTakeNo. SetSelectedAsync picks from that filtered view, so what gets selected depends
' on the current filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKVisionWorkflowViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "Properties"
  Private m_vmLK As ObservableCollection(Of LKVisionWorkflowViewModel)
  Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKVisionWorkflowViewModel)
    Get
      ' A 36-character filter with "-" at index 8 is treated as a Guid string. It is matched
      ' exactly against ID.ToString, without the take limit or the archive check.
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
          Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
        Else
          Try
            If VMLK Is Nothing Then
              Return Nothing
            End If
            Dim lqData As IEnumerable(Of LKVisionWorkflowViewModel)
            lqData = GetFilteredLKList()
            ' A non-Nothing result from GetFilteredLKList replaces the description match entirely;
            ' only the archive check and the take limit are applied to it.
            If lqData IsNot Nothing Then
              If XperiosViewModel.IncludeArchive() = True Then
                Return lqData.Take(XperiosViewModel.LookupTakeNo)
              Else
                Return lqData.Where(Function(x) (x.Archive = False)).Take(XperiosViewModel.LookupTakeNo)
              End If
            Else
              If XperiosViewModel.IncludeArchive() = True Then
                ' Otherwise the filter is a case-insensitive prefix of the description, e.g. "ins"
                ' matches "Inspect A".
                Return VMLK.Where(Function(x) x.VisionWorkflowDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
              Else
                ' When archived items are excluded, an item whose ID string equals the filter also
                ' matches.
                Return VMLK.Where(Function(x) (x.VisionWorkflowDsc.ToLower.StartsWith(LKFilter.ToLower) _
                                  Or x.ID.ToString = LKFilter) And (x.Archive = False)).Take(XperiosViewModel.LookupTakeNo)
              End If
            End If
          Catch ex As Exception
            ' Any exception raised while filtering makes the view Nothing rather than propagating.
            Return Nothing
          End Try
        End If
    End Get
  End Property
  Public Property VMLK() As ObservableCollection(Of LKVisionWorkflowViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKVisionWorkflowViewModel))
      ' The handler is detached from the old collection before the swap, so only the current
      ' collection reports changes to ListChanged.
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
#End Region

#Region "Constructors"
  Sub New()
  End Sub
#End Region

#Region "Event Handlers"
  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub
#End Region

#Region "Functions"
  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
    ' The null-conditionals make this a no-op when VMLK is Nothing or no item has the given ID.
    VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
  End Sub
#End Region

#Region "Server Calls"
  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
    Dim lc As ServerLKModelListReplyContext(Of LKVisionWorkflowModel)
    lc = Await New VisionWorkflowProxy().VisionWorkflowLookupAsync(Predicate)
    ' A failed lookup still leaves an empty collection in place, and lc is returned so the caller
    ' sees the error.
    If lc.Success = False Then
      VMLK = New ObservableCollection(Of LKVisionWorkflowViewModel)
    Else
      VMLK = New ObservableCollection(Of LKVisionWorkflowViewModel)
      For Each itm In lc.ModelList
        VMLK.Add(New LKVisionWorkflowViewModel With {.LKVisionWorkflowModel = itm, .ParentCollection = Me})
      Next
    End If
    ' Auto-selection runs only when items exist. Index -1 asks for a match by description instead
    ' of by position.
    If AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    End If
    RaisePropertyChanged("VMFilteredLK")
    Return lc
  End Function
  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' The first filtered item whose description equals LKFilter exactly is chosen; if none
      ' matches, Nothing is passed.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(lk) lk.VisionWorkflowDsc = LKFilter).FirstOrDefault)
    Else
      ' Index counts positions in the filtered view, not in VMLK.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function
#End Region

End Class
