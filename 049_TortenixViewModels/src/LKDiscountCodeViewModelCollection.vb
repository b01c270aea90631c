' Holds discount-code lookup view models loaded through a proxy and exposes a filtered,
' size-limited view of them for selection. LoadLookupItemsAsync replaces vmLK with a fresh
' collection, raises change notification for vmFilteredLK, then selects the first visible
' non-archived item. vmFilteredLK uses GetFilteredLKList when that yields a list, and otherwise
' filters by code prefix. Archived items are dropped unless EnsembleViewModel.IncludeArchive is
' set, and results are capped at LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' ViewModel class for Discount Codes
''' </summary>
Public Class LKDiscountCodeViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Properties"

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKDiscountCodeViewModel)
    Get
      ' Before any load vmLK is Nothing, so callers get Nothing rather than an empty list.
      If vmLK Is Nothing Then Return Nothing
      Try
        ' When this yields Nothing, the prefix match on LKFilter below is used; both sides are
        ' lowercased, so filter "sum" matches "SUMMER10".
        Dim theList As IEnumerable(Of LKDiscountCodeViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKDiscountCodeViewModel))
        If theList IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive = True Then
            Return theList.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return theList.Where(Function(x) (x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive = True Then
            Return vmLK.Where(Function(x) (x.DiscountCode.ToLower.StartsWith(LKFilter.ToLower))).Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return vmLK.Where(Function(x) (x.DiscountCode.ToLower.StartsWith(LKFilter.ToLower) AndAlso (x.Archive = False))).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
      Catch Ex As Exception
        ' Any exception during filtering, such as a null DiscountCode or LKFilter, yields Nothing
        ' instead of propagating.
        Return Nothing
      End Try

    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKDiscountCodeViewModel)
  Public Property vmLK As ObservableCollection(Of LKDiscountCodeViewModel)
    Get
      Return m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKDiscountCodeViewModel))
      ' Detaching from the old collection first stops a replaced collection from still calling
      ' ListChanged.
      If m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      m_vmLK = value
      If m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("vmLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

#End Region
#Region "Select"

  ''' <summary>
  ''' Sets the selected index.
  ''' </summary>
  ''' <param name="Index"></param>
  ''' <remarks></remarks>
  Public Sub SetSelected(Index As Int32)
    If Index = -1 Then
      ' Index -1 picks the first item that is shown and not archived; with no such item
      ' CurrentLKModel becomes Nothing.
      CurrentLKModel = vmFilteredLK.Where(Function(x) (x.ShowItem And (x.Archive = False))).FirstOrDefault
    Else
      ' ElementAtOrDefault gives Nothing for an out-of-range index instead of throwing.
      CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End If
  End Sub

#End Region

#Region "Lookups"
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim RefLK = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
    ' An ID with no matching item does nothing.
    If RefLK IsNot Nothing Then RefLK.LookupChanged("")
  End Sub

#End Region

#Region "List Lookups"
  ''' <summary>
  ''' Loads the discount codes.
  ''' </summary>
  ''' <param name="Predicate"></param>
  ''' <remarks></remarks>
  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

    Dim proxy As New DiscountCodeProxy
    Dim LReply = Await proxy.DiscountCodeLookupAsync(Predicate, UseMaster)
    ' A failed reply still leaves an empty, non-null vmLK, so the Count check below works.
    If Not LReply.Success Then
      vmLK = New ObservableCollection(Of LKDiscountCodeViewModel)
    Else
      vmLK = New ObservableCollection(Of LKDiscountCodeViewModel)

      For Each Lookup As LKDiscountCodeModel In LReply.ModelList
        Dim NewLookupVM = New LKDiscountCodeViewModel
        NewLookupVM.LKDiscountCodeModel = Lookup
        NewLookupVM.ParentCollection = Me
        vmLK.Add(NewLookupVM)
      Next
    End If
    ' Raised explicitly because vmFilteredLK is computed and has no setter to notify.
    RaisePropertyChanged("vmFilteredLK")
    If vmLK.Count > 0 Then
      SetSelected(-1)
    End If
    Return LReply
  End Function

#End Region

End Class
