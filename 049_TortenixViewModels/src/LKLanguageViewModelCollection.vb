' Holds the language lookup view models loaded from LanguageProxy and serves a filtered, capped
' view of them plus the current selection. LoadLookupItemsAsync replaces vmLK, whose setter moves
' the CollectionChanged handler to the new list. It then signals vmFilteredLK and selects the
' first shown, non-archived item. vmFilteredLK applies the archive rule and LookupTakeNo from
' EnsembleViewModel on every read.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKLanguageViewModelCollection
  Inherits LKBaseViewModelCollection

#Region "Public Properties"

  ''' <summary>
  ''' Returns the filtered set of records based on the Look-up filter property.
  ''' The number of items returned is limited to the take no value obtained from the take no property.
  ''' </summary>
  Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKLanguageViewModel)
    Get
      ' Before any load vmLK is Nothing, and so is the filtered list.
      If vmLK Is Nothing Then Return Nothing
      Try
        Dim toppedList As IEnumerable(Of LKLanguageViewModel)
        ' A non-null result from GetFilteredLKList takes precedence; the LanguageCode prefix match
        ' below is used only when it returns Nothing.
        Dim modList As IEnumerable(Of LKLanguageViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKLanguageViewModel))

        If modList IsNot Nothing Then
          If EnsembleViewModel.IncludeArchive Then
            toppedList = modList.Take(EnsembleViewModel.LookupTakeNo)
          Else
            toppedList = modList.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
          End If
        Else
          If EnsembleViewModel.IncludeArchive Then
            ' The prefix match ignores case by lowering both sides, e.g. filter "EN" with
            ' LookupTakeNo 3 keeps at most the first three codes starting with "en", in vmLK
            ' order.
            toppedList = vmLK.Where(Function(x) x.LanguageCode.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
          Else
            toppedList = vmLK.Where(Function(x) x.LanguageCode.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
          End If
        End If
        ' The returned sequence is a deferred query, so the LKFilter lambdas run when the caller
        ' enumerates it, not here.
        Return toppedList

      Catch ex As Exception
        Return Nothing
      End Try
    End Get
  End Property

  Private m_vmLK As ObservableCollection(Of LKLanguageViewModel)
  Public Property vmLK As ObservableCollection(Of LKLanguageViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKLanguageViewModel))
      ' Unhooking the old list before replacing it stops a discarded collection from still calling
      ' ListChanged.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("vmLK")
    End Set
  End Property

  Private Sub ListChanged(sender As Object, e As EventArgs)
    'Nothing needed here at present.
  End Sub

  ''' <summary>
  ''' Sets the current model based on the index passed and the contents of the filtered list.
  ''' </summary>
  Public Sub SetSelected(Index As Integer)
    If Index = -1 Then
      ' Index -1 picks the first filtered item with ShowItem set and not archived; other indexes
      ' pick by position and give Nothing when out of range.
      CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
    Else
      CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
    End If
  End Sub

#End Region

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Only the first item with the matching ID is told its lookup changed, with an empty string
    ' argument.
    vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim lp As New LanguageProxy
    Dim MLK As ServerLKModelListReplyContext(Of LKLanguageModel) = Await lp.LanguageLookupAsync(Predicate, UseMaster)
    If Not MLK.Success Then
      ' A failed load still leaves an empty, non-null collection, so the count check below and
      ' later readers work on it.
      vmLK = New ObservableCollection(Of LKLanguageViewModel)
    Else
      vmLK = New ObservableCollection(Of LKLanguageViewModel)
      For Each mlkm In MLK.ModelList
        Dim nlkm As New LKLanguageViewModel With {.LKLanguageModel = mlkm, .ParentCollection = Me}
        vmLK.Add(nlkm)
      Next
    End If
    RaisePropertyChanged("vmFilteredLK")
    ' A selection is made only when items were loaded; an empty load leaves CurrentLKModel as it
    ' was.
    If vmLK.Count > 0 Then SetSelected(-1)
    ' The proxy reply is returned whether or not it succeeded.
    Return MLK
  End Function

End Class
