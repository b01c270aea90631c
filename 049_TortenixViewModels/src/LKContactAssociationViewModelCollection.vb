' Keeps a lookup list of contact-association view models that a filter box reads through
' vmFilteredLK. When no list is loaded and LoadLargeTableLKRecords returns False, a read with at
' least three filter characters starts one background load of rows whose ContactID begins with the
' filter. The load then raises a change notice so that bound readers read the list again.
' FilterChanged clears the list and the pending load, so the next read starts over. Results are
' capped at EnsembleViewModel.LookupTakeNo, and archived rows are hidden unless IncludeArchive is
' set.
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class LKContactAssociationViewModelCollection
    Inherits LKBaseViewModelCollection
    ''' <summary>
    ''' Task of the running prefix load, kept so that repeated reads start only one load at a time.
    ''' </summary>
    Private m_LookupLoad As Task
    Private Async Function LookupChangedListAsync() As Task
        ' The load yields first, so the read that started it returns before the list is
        ' filled, and the change notice below comes after that read.
        Await Task.Yield()
        Try
            ' Quotes in the filter are doubled so that a typed apostrophe stays inside the
            ' literal; for example, O'B becomes ContactID like 'O''B%'.
            Await LoadLookupItemsAsync("ContactID like '" & LKFilter.Replace("'", "''") & "%'")
        Catch ex As Exception
            ' An empty list replaces the failed load, so later reads return an empty result
            ' instead of starting loads again until the filter changes.
            vmLK = New ObservableCollection(Of LKContactAssociationViewModel)
        End Try
        RaisePropertyChanged("vmFilteredLK")
    End Function
    ReadOnly Property vmFilteredLK() As IEnumerable(Of LKContactAssociationViewModel)
        Get
            Try
                Dim ReturnList As IEnumerable(Of LKContactAssociationViewModel)
                If vmLK Is Nothing Then
                    If Not LoadLargeTableLKRecords() Then
                        ' With fewer than three characters nothing loads, so a filter of "Jo"
                        ' returns Nothing. Reads made while a load is still running do not start a
                        ' second one.
                        If LKFilter.Length >= 3 AndAlso (m_LookupLoad Is Nothing OrElse m_LookupLoad.IsCompleted) Then
                            m_LookupLoad = LookupChangedListAsync()
                        End If
                    End If
                    ' Nothing is returned while data is pending, and the caller gets the list
                    ' later through the change notice.
                    Return Nothing
                End If
                ' A non-Nothing result from GetFilteredLKList takes precedence over the default
                ' capped list below.
                ReturnList = GetFilteredLKList()
                If ReturnList IsNot Nothing Then
                    Return ReturnList
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return (From x In vmLK Where x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any error while building the list yields Nothing rather than an exception to the
                ' binding.
                Return Nothing
            End Try
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKContactAssociationViewModel)
    Public Property vmLK() As ObservableCollection(Of LKContactAssociationViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKContactAssociationViewModel))
            ' The handler moves to the new collection, so a replaced list no longer calls
            ' ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
        'Called when list is serialized from server
    End Sub
    Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' An index of -1 picks the first shown, non-archived item of the filtered list.
            CurrentLKModel = (From x In vmFilteredLK Where x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' The index counts within the filtered, capped list, not within vmLK.
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        Dim vmAssociation As LKContactAssociationViewModel
        If vmLK Is Nothing Then Return
        ' Only a loaded item with the matching ID is refreshed, and unknown IDs are ignored.
        vmAssociation = (From LK In vmLK Where LK.ID = ID).FirstOrDefault
        If vmAssociation IsNot Nothing Then vmAssociation.LookupChanged()
    End Sub
    Public Overrides Sub FilterChanged()
        ' Clearing the task reference lets the next read start a fresh load even if the old one is
        ' still running.
        m_LookupLoad = Nothing
        vmLK = Nothing
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ContactAssociationProxy As New ContactAssociationProxy
        Dim ModelListContext As ServerLKModelListReplyContext(Of LKContactAssociationModel)
        ModelListContext = Await ContactAssociationProxy.ContactAssociationLookupAsync(Predicate, UseMaster)
        If Not ModelListContext.Success Then
            ' A failed reply still leaves an empty list, so readers stop triggering loads.
            vmLK = New ObservableCollection(Of LKContactAssociationViewModel)
        Else
            vmLK = New ObservableCollection(Of LKContactAssociationViewModel)
            For Each LKModel As LKContactAssociationModel In ModelListContext.ModelList
                Dim vm As New LKContactAssociationViewModel
                vm.LKContactAssociationModel = LKModel
                vm.ParentCollection = Me
                vmLK.Add(vm)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Selection follows the notice and happens only when rows came back.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return ModelListContext
    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' No items are loaded here, and an empty reply is returned; lists load on demand through
        ' vmFilteredLK.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
