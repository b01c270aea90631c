' Keeps the full list of ledger code lookup view models and produces a filtered, size-limited view
' of it for lookups. LoadLookupItemsAsync replaces VMLK with fresh items from LedgerCodeProxy,
' then optionally reselects the current item and tells bindings that VMFilteredLK changed.
' VMFilteredLK matches either by ID or by description prefix, honouring the archive setting and
' LookupTakeNo. SetSelectedAsync reads the current item from that filtered view, so selection
' depends on the active filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Extends the property change notifier
''' </summary>
Public Class LKLedgerCodeViewModelCollection

  Inherits LKBaseViewModelCollection

#Region "Collection"
  '''<summary>
  ''' Holds the entire collection of lookup items
  '''</summary>
  Public Property VMLK() As ObservableCollection(Of LKLedgerCodeViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal Value As ObservableCollection(Of LKLedgerCodeViewModel))
      ' Detaching from the outgoing collection before attaching to the new one keeps only the
      ' current collection wired to ListChanged.
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = Value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      'UI triggers
      RaisePropertyChanged("VMLK")
    End Set
  End Property
  Private m_vmLK As ObservableCollection(Of LKLedgerCodeViewModel)

  Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
  End Sub

#End Region

#Region "Refresh"
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Only the first item with a matching ID is refreshed; an unknown ID does nothing.
    Dim model = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
    If model IsNot Nothing Then model.LookupChanged("")
  End Sub
#End Region

#Region "Search/Lookup"

  '''<summary>
  ''' Returns only items that start with the Filter
  '''<summary>
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLedgerCodeViewModel)
    Get
      Dim list As IEnumerable(Of LKLedgerCodeViewModel)
      Dim filterId As Guid
      ' A 36-character filter with a hyphen at position 8 that parses as a GUID in text form is
      ' matched by ID. This path applies neither the archive filter nor the LookupTakeNo limit.
      If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, filterId) AndAlso VMLK IsNot Nothing Then
        list = VMLK.Where(Function(x) x.ID = filterId)
      Else
        ' Where and Take are deferred, so this Catch covers building the query; errors raised
        ' while filtering appear when the caller enumerates the result.
        Try
          'Return only items that start with the Filter
          If VMLK Is Nothing Then Return Nothing
          ' A non-null list from GetFilteredLKList replaces the built-in description match, though
          ' the archive rule and LookupTakeNo still apply.
          Dim list2 As IEnumerable(Of LKLedgerCodeViewModel) = GetFilteredLKList()
          If list2 IsNot Nothing Then
            If XperiosViewModel.IncludeArchive Then
              Return list2.Take(XperiosViewModel.LookupTakeNo)
            Else
              Return list2.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            End If
          Else
            If XperiosViewModel.IncludeArchive Then
              ' Prefix match ignores case: filter "ca" matches "Cash" and "CASH" but not "Petty
              ' Cash".
              Return VMLK.Where(Function(x) x.LedgerCodeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.Archive = False AndAlso x.LedgerCodeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            End If
          End If
        Catch ex As Exception
          Return Nothing
        End Try
      End If
      ' Only the ID branch reaches here; the other branches return directly.
      Return list
    End Get
  End Property

#End Region

#Region "Load"
  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
    Dim RP As ServerLKModelListReplyContext(Of LKLedgerCodeModel) = Await New LedgerCodeProxy().LedgerCodeLookupAsync(Predicate)
    If RP.Success = False Then
      ' A failed load still leaves an empty collection rather than Nothing, so filtering and
      ' counting afterwards still work.
      VMLK = New ObservableCollection(Of LKLedgerCodeViewModel)
    Else
      VMLK = New ObservableCollection(Of LKLedgerCodeViewModel)
      For Each LedgerCodeModel As LKLedgerCodeModel In RP.ModelList
        ' Each item records this collection as its parent.
        VMLK.Add(New LKLedgerCodeViewModel() With {.LKLedgerCodeModel = LedgerCodeModel, .ParentCollection = Me})
      Next
    End If

    ' Reselects the item matching the current model only when something was loaded.
    If AutoSelect = True AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
    RaisePropertyChanged("VMFilteredLK")
    Return RP
  End Function
#End Region


#Region "Set/Return/Find Lookup"

  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
    If Index = -1 Then
      ' When CurrentLKModel is Nothing the comparison yields Nothing, which If turns into False,
      ' so no item matches and Nothing is passed on.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault())
    Else
      ' The index refers to the filtered view, not to VMLK.
      Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
    End If
  End Function


#End Region

End Class
