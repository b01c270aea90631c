' Holds loaded SMS price lookup items and serves a filtered, size-capped view of them.
' LoadLookupItemsAsync fills vmLK, links each wrapper back to this collection, then announces
' vmFilteredLK and selects a default item.
Imports System.Collections.ObjectModel
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core

Public Class LKSMSPriceViewModelCollection
  Inherits LKBaseViewModelCollection

  Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKSMSPriceViewModel)
    Get
      ' Before any load, Nothing is returned rather than an empty sequence.
      If vmLK Is Nothing Then Return Nothing
      Try
        ' A non-null GetFilteredLKList result takes precedence, and only the archive flag and take
        ' limit apply to it.
        Dim vmRoot As IEnumerable(Of LKSMSPriceViewModel) = GetFilteredLKList()
        If Not vmRoot Is Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            Return vmRoot.Take(EnsembleViewModel.LookupTakeNo)
          Else
            Return vmRoot.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            ' Case-insensitive prefix match: filter "ab" matches "Abc" but not "cAb".
            Return vmLK.Where(Function(x) x.SMSPriceDsc.ToLower.StartsWith(Me.LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
          Else
            Return vmLK.Where(Function(x) x.SMSPriceDsc.ToLower.StartsWith(Me.LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo).ToList()
          End If
        End If
      Catch ex As Exception
        ' Any exception, such as a null description or filter, yields Nothing.
        Return Nothing
      End Try
    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKSMSPriceViewModel)
  Public Property vmLK() As ObservableCollection(Of LKSMSPriceViewModel)
    Get
      Return Me.m_vmLK
    End Get
    Set(ByVal value As ObservableCollection(Of LKSMSPriceViewModel))

      ' Unhooking the old collection stops it raising into this object.
      If Me.m_vmLK IsNot Nothing Then
        RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      Me.m_vmLK = value
      If Me.m_vmLK IsNot Nothing Then
        AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      End If
      RaisePropertyChanged("vmLK")
    End Set
  End Property

  Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
  End Sub

  Public Sub SetSelected(Index As Integer)
    If Index = -1 Then
      ' Index -1 picks the first shown, non-archived item, or Nothing.
      Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
    Else
      Me.CurrentLKModel = vmFilteredLK(Index)
    End If
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    If Me.vmLK Is Nothing Then Return
    Dim LK = Me.vmLK.Where(Function(x) x.ID = ID).FirstOrDefault
    If LK IsNot Nothing Then LK.LookupChanged()
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim SMSPriceProxy As New SMSPriceProxy
    Dim Results = Await SMSPriceProxy.SMSPriceLookupAsync(Predicate, UseMaster)
    If Results.Success Then
      Me.vmLK = New ObservableCollection(Of LKSMSPriceViewModel)
      For Each LK In Results.ModelList
        Dim vmItem As New LKSMSPriceViewModel
        vmItem.LKSMSPriceModel = LK
        vmItem.ParentCollection = Me
        Me.vmLK.Add(vmItem)
      Next
    Else
      ' A failed load still leaves an empty collection, so the Count check below never meets
      ' Nothing.
      Me.vmLK = New ObservableCollection(Of LKSMSPriceViewModel)
    End If
    ' The vmLK setter announces only vmLK, so the derived view is announced here.
    RaisePropertyChanged("vmFilteredLK")
    If Me.vmLK.Count > 0 Then
      SetSelected(-1)
    End If
    Return Results
  End Function

End Class
