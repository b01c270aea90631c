' Holds a lookup list of invoice view models fetched through DLInvoiceProxy and exposes a
' filtered, size-capped view of it for binding. Reading vmFilteredLK while the list is Nothing can
' start a background load keyed on the current filter text. The load fills vmLK and raises change
' notifications so bindings read the property again. A filter change sets the list back to
' Nothing, so the next read loads again. m_LoadingFilter is shared by the getter and LoadBigList
' so the same filter is not loaded twice at once.
Imports Zendevio.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Collections.ObjectModel
Public Class LKDLInvoiceViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Constructor"
    Public Sub New()
    End Sub
#End Region
#Region "Overrides"
    ''' <summary>
    ''' All item view models in current scope
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKDLInvoiceViewModel)
        Get
            Try
                ' Returning Nothing here also tells bindings that no data is ready yet.
                If vmLK Is Nothing Then 'wait for predicate to load list 
                    If LoadLargeTableLKRecords() = False Then
                        ' Repeated reads with the same filter, such as "INV", start one load only,
                        ' because m_LoadingFilter already holds "INV" until that load ends.
                        If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
                            Dim filter As String = LKFilter
                            m_LoadingFilter = filter
                            ' The filter is copied into a local so the task keeps the text from
                            ' its launch. The task is not awaited, so the getter returns Nothing
                            ' at once.
                            Task.Run(Function() LoadBigList(filter)).ConfigureAwait(False)
                        End If
                    End If
                    Return Nothing
                End If
                Dim indList As IEnumerable(Of LKDLInvoiceViewModel) = GetFilteredLKList()
                If indList IsNot Nothing Then Return indList
                ' Both branches cap the result at LookupTakeNo items; archived entries are kept
                ' only when IncludeArchive is set.
                If EnsembleViewModel.IncludeArchive = True Then Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
                Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
            Catch ex As Exception
                ' An exception gives the same result as an unloaded list.
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Local list to store LK data. 
    ''' </summary>
    Dim m_vmLK As ObservableCollection(Of LKDLInvoiceViewModel)
    Private m_LoadingFilter As String
    Public Property vmLK As ObservableCollection(Of LKDLInvoiceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKDLInvoiceViewModel))
            ' The handler moves from the old collection to the new one, so only the current
            ' collection is watched.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' Index -1 selects the first visible, non-archived entry of the filtered view.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' The index counts positions in the filtered view, not in vmLK.
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    ''' <summary>
    ''' Force object with specific GUID to refresh itself. 
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' The null-conditional operators make this do nothing when the list is not loaded or the
        ' ID is absent.
        vmLK?.Where(Function(LK) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub
    ''' <summary>
    ''' called when Filter property is changed (on search) 
    ''' </summary>
    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of vmFilteredLK start a load for the new filter.
        vmLK = Nothing
    End Sub
    Private Async Function LoadBigList(filter As String) As Task
        Try
            ' This loads entries whose TransNo starts with the filter. Quotes are doubled, so O'B
            ' becomes 'O''B%'.
            Await LoadLookupItemsAsync("TransNo like '" & Replace(filter, "'", "''") & "%'")
            ' A load for an older filter that finishes last clears the list so the current filter loads again.
            If filter <> LKFilter Then vmLK = Nothing
        Finally
            ' The marker is cleared only if no newer filter has claimed it in the meantime.
            If m_LoadingFilter = filter Then m_LoadingFilter = Nothing
        End Try
        RaisePropertyChanged("vmFilteredLK")
    End Function
#End Region
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New DLInvoiceProxy
        Dim LKReply As ServerLKModelListReplyContext(Of LKDLInvoiceModel) = Await proxy.DLInvoiceLookupAsync(Predicate, UseMaster)
        If LKReply.Success = False Then
            ' A failed reply still leaves an empty collection rather than Nothing, so later reads
            ' do not start another load.
            vmLK = New ObservableCollection(Of LKDLInvoiceViewModel)
        Else
            vmLK = New ObservableCollection(Of LKDLInvoiceViewModel)
            For Each lkModel As LKDLInvoiceModel In LKReply.ModelList
                Dim vmTerapeut As New LKDLInvoiceViewModel
                vmTerapeut.LKDLInvoiceModel = lkModel
                vmTerapeut.ParentCollection = Me
                vmLK.Add(vmTerapeut)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' Nothing is selected when the reply held no models.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return LKReply
    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' This returns an empty reply without contacting the server.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
End Class
