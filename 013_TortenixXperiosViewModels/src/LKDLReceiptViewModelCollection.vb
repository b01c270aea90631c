' Holds a lazily loaded, observable list of receipt lookup view models and exposes a filtered,
' size-limited view of it. Reading VMFilteredLK while no list is loaded starts a background load.
' A 36-character filter with a hyphen at index 8 gets a TransID equality query. Any other filter
' first goes to the large-table loader, then falls back to a TransNo prefix query when that
' returns false and the filter has at least three characters. Each load replaces VMLK, then either
' auto-selects an item or raises a change notice for VMFilteredLK. FilterChanged clears VMLK so
' that the next read reloads.
Imports System.Threading.Tasks
Imports Tortenix.XPerios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class LKDLReceiptViewModelCollection
  Inherits Tortenix.Xperios.ViewModels.LKBaseViewModelCollection

  Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKDLReceiptViewModel)

  ''' <summary>
  ''' Returns Nothing while no list is loaded, so bindings see no items until a later change notice
  ''' makes them read again; any exception also yields Nothing.
  ''' </summary>
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLReceiptViewModel)
    Get
      Try
        If VMLK Is Nothing Then
          If GettingData Then Return Nothing
          ' The task is not awaited, so the getter returns at once and the loaded list arrives
          ' later through VMLK and the change notices.
          Task.Run(Function() GetLargeTableLKAsync())
          Return Nothing
        End If

        Dim filteredLK As IEnumerable(Of LKContactViewModel) = GetFilteredLKList()
        ' A non-null result from GetFilteredLKList is returned as it is, ahead of the archive and
        ' count limits below.
        If filteredLK IsNot Nothing Then Return filteredLK

        If XperiosViewModel.IncludeArchive Then
          Return VMLK.Take(XperiosViewModel.LookupTakeNo)
        Else
          Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
        End If

      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Public Property VMLK As System.Collections.ObjectModel.ObservableCollection(Of LKDLReceiptViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKDLReceiptViewModel))
      ' Detaching from the old collection before the swap stops a replaced list from still calling
      ' ListChanged.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("VMLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim vmItem As LKDLReceiptViewModel = VMLK.Where(Function(x) x.LKDLReceiptModel.ID = ID).FirstOrDefault
    If vmItem IsNot Nothing Then vmItem.LookupChanged("")
  End Sub

  Public Overrides Sub FilterChanged()
    ' Clearing the list makes the next VMFilteredLK read start a fresh load with the current
    ' filter.
    VMLK = Nothing
  End Sub

  Private Async Function GetLargeTableLKAsync() As Task
    ' A GUID string in 8-4-4-4-12 form has 36 characters with a hyphen at index 8, so such input
    ' is matched exactly on TransID.
    If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
      ' Single quotes are doubled so the filter text stays inside the quoted literal.
      Await LoadLookupItemsAsync("TransID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
      Return
    End If
    If Not Await LoadLargeTableLKRecordsAsync AndAlso LKFilter.Length >= 3 Then
      Await LoadLookupItemsAsync("TransNo like '" & LKFilter.Replace("'", "''") & "%'")
    End If
    GettingData = False
  End Function

  Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

    Return Await Task.FromResult(New ServerReplyContext)
  End Function

  Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
    Dim c As ServerLKModelListReplyContext(Of LKDLReceiptModel) = Await New Tortenix.Xperios.DataProxy.DLReceiptProxy().DLReceiptLookupAsync(Predicate)
    If Not c.Success Then
      ' A failed reply still leaves an empty, non-null list, so VMFilteredLK stops starting new
      ' loads.
      VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKDLReceiptViewModel)
    Else
      VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKDLReceiptViewModel)
      For Each lkItem In c.ModelList
        VMLK.Add(New LKDLReceiptViewModel With {.LKDLReceiptModel = lkItem, .ParentCollection = Me})
      Next
    End If
    If AutoSelect AndAlso VMLK.Count > 0 Then
      Await SetSelectedAsync(-1)
    Else
      RaisePropertyChanged("VMFilteredLK")
    End If
    Return c
  End Function


  Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
    ' Index -1 selects the first filtered item that is shown and not archived; any other value is
    ' a position in VMFilteredLK.
    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem AndAlso
                                                               Not x.Archive).
                                                     FirstOrDefault)
      Return
    End If

    Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
  End Function

End Class
