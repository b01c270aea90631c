' Holds hire lookup view models and loads them lazily from the hire proxy the first time the
' filtered list is read. VMFilteredLK starts a background load while VMLK is Nothing and returns
' Nothing until it arrives. LoadLookupItemsAsync then replaces VMLK and either auto-selects or
' raises a change notice for VMFilteredLK, so bound views read the list again. FilterChanged
' clears VMLK, so the next read reloads with the current LKFilter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core

Public Class LKHireViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Constructor"

    Public Sub New()
    End Sub
#End Region

#Region "Parsed Data"
    ReadOnly Property VMFilteredLK() As IEnumerable(Of LKHireViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If Not GettingData Then
                        ' The load is fire-and-forget, and the GettingData check is meant to stop
                        ' repeated reads from queuing more loads.
                        Task.Run(Function() LoadLargeTableHireRecordsAsync())
                    End If
                    Return Nothing
                End If
                Dim FilteredLK As IEnumerable(Of LKHireViewModel) = GetFilteredLKList()
                If FilteredLK IsNot Nothing Then Return FilteredLK
                ' This applies only when GetFilteredLKList gives Nothing: the first LookupTakeNo
                ' items are returned, and archived items are included only when IncludeArchive is
                ' set.
                If XperiosViewModel.IncludeArchive Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                ' A failure looks the same to callers as "not loaded yet".
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKHireViewModel)
    Public Property VMLK As ObservableCollection(Of LKHireViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKHireViewModel))
            ' The old collection is unhooked so it no longer raises ListChanged after it is
            ' replaced.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#End Region

#Region "Refresh"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' When VMLK is Nothing, the ?. operator makes this do nothing.
        Dim LKVM = VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault
        If LKVM IsNot Nothing Then LKVM.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

#End Region

#Region "Load Database Records"

    Private Async Function LoadLargeTableHireRecordsAsync() As Task
        ' A 36-character filter with a hyphen at index 8 is read as a hire ID and matched exactly,
        ' in lower case, with single quotes doubled.
        If LKFilter.Length = 36 Then
            If LKFilter.Substring(8, 1) = "-" Then
                Await LoadLookupItemsAsync("HireID = '" + LKFilter.ToLower.Replace("'", "''") + "'")
                Exit Function
            End If
        End If

        Dim Result As Boolean = Await MyBase.LoadLargeTableLKRecordsAsync()
        ' When the base load returns False and the filter has at least three characters, the
        ' filter is used as a prefix match on ApplicationDateTime.
        If Not Result AndAlso LKFilter.Length >= 3 Then
            Await LoadLookupItemsAsync("ApplicationDateTime like '" + LKFilter.Replace("'", "''") + "%'")
        End If
        GettingData = False
    End Function

#End Region

#Region "Initial Load"

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Core.ServerReplyContext)
        ' Returns an empty reply without loading, so the real load waits until VMFilteredLK is
        ' first read.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

#End Region

#Region "Load"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ServerReply As ServerLKModelListReplyContext(Of Models.LKHireModel) = Await New DataProxy.HireProxy().HireLookupAsync(Predicate)
        If Not ServerReply.Success Then
            ' A failed call leaves an empty collection, not Nothing, so VMFilteredLK does not
            ' start another load.
            VMLK = New ObservableCollection(Of LKHireViewModel)
        Else
            VMLK = New ObservableCollection(Of LKHireViewModel)
            For Each LKModel In ServerReply.ModelList
                VMLK.Add(New LKHireViewModel With {.LKHireModel = LKModel, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return ServerReply
    End Function

#End Region

#Region "SelectedIndex"

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' An index of -1 selects the first filtered item that is shown and not archived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region

End Class
