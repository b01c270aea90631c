' Builds the lookup list of request-connection view models and the filtered view of it that the UI
' binds to. LoadLookupItemsAsync fetches models through RequestConnectionProxy, wraps each in a
' view model that points back to this collection, and stores the result in VMLK. Replacing VMLK
' raises a change notification, and each load also raises one for VMFilteredLK so bindings
' re-query the filter. SetSelectedAsync picks the current item from the filtered view, so it
' depends on LKFilter and the archive setting.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class LKRequestConnectionViewModelCollection
  Inherits LKBaseViewModelCollection


  'Properties
  Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKRequestConnectionViewModel)
    Get
      ' A 36-character filter with a dash at index 8 is treated as a GUID string and matched
      ' against each item's ID prefix, without the archive rule or the take limit.
      If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
        Return VMLK.Where(Function(x) x.ID.ToString.ToLower.StartsWith(LKFilter.ToLower))
      Else
        Try
          If VMLK Is Nothing Then Return Nothing
          ' The shared filtered list wins when available; otherwise a case-insensitive prefix
          ' match on the status is used, so "Pen" matches "pending".
          Dim FilteredList As IEnumerable(Of LKRequestConnectionViewModel) = GetFilteredLKList()
          If FilteredList IsNot Nothing Then
            If XperiosViewModel.IncludeArchive Then Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
            Return FilteredList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
          Else
            If XperiosViewModel.IncludeArchive Then
              Return VMLK.Where(Function(x) x.RequestConnectionStatus.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Else
              Return VMLK.Where(Function(x) x.RequestConnectionStatus.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            End If
          End If
        Catch ex As Exception
          ' Any failure while filtering yields Nothing rather than an exception in a binding.
          Return Nothing
        End Try
      End If
    End Get
  End Property
  Public Property VMLK As ObservableCollection(Of LKRequestConnectionViewModel)
    Get
      Return m_vmLK
    End Get
    Set(value As ObservableCollection(Of LKRequestConnectionViewModel))
      ' The handler is moved from the old collection to the new one, so the replaced collection
      ' does not keep this object subscribed.
      If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      m_vmLK = value
      If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
      RaisePropertyChanged("VMLK")
    End Set
  End Property
  Private m_vmLK As ObservableCollection(Of LKRequestConnectionViewModel)

  'Construtor
  Public Sub New()
    MyBase.new
  End Sub

  'Methods

  Private Sub ListChanged(sender As Object, e As EventArgs)
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim Item As LKRequestConnectionViewModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
    ' The first item with a matching ID is refreshed; an unknown ID does nothing.
    If Item IsNot Nothing Then Item.LookupChanged("")
  End Sub

  Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

    Dim RESTSrv As New RequestConnectionProxy
    Dim Reply As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await RESTSrv.RequestConnectionLookupAsync(Predicate)
    ' A failed reply still leaves an empty, non-null list. The reply is returned so the caller can
    ' check Success.
    If Not Reply.Success Then
      VMLK = New ObservableCollection(Of LKRequestConnectionViewModel)
    Else
      VMLK = New ObservableCollection(Of LKRequestConnectionViewModel)
      For Each iModel As LKRequestConnectionModel In Reply.ModelList
        ' ParentCollection links each item back to this collection.
        VMLK.Add(New LKRequestConnectionViewModel With {
                    .LKRequestConnectionModel = iModel,
                    .ParentCollection = Me
                  })
      Next
    End If

    ' Index -1 requests the first visible, non-archived item.
    If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

    RaisePropertyChanged("VMFilteredLK")

    Return Reply

  End Function
  Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

    If Index = -1 Then
      Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
    Else
      ' ElementAtOrDefault gives Nothing for an index outside the filtered view instead of
      ' throwing.
      Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
    End If

  End Function

End Class
