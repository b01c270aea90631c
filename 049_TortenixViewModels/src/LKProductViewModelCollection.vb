' Holds the full list of product lookup view models and serves a filtered, size-capped view of it
' for selection. LoadLookupItemsAsync rebuilds the list from the product proxy, links each item
' back to this collection, and then picks a default entry. vmFilteredLK recomputes the view on
' every read from the base filter list or a name prefix filter. The view honours the archive
' setting and LookupTakeNo from EnsembleViewModel. SetSelected and RefreshModifiedItem read this
' list and view to update CurrentLKModel or a single item.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKProductViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of ViewModels.LKProductViewModel)
    '=== Override Collection ===
    ''' <summary>
    ''' The default entry list for the entire LK set.
    ''' </summary>
    Public Property vmLK() As ObservableCollection(Of ViewModels.LKProductViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of ViewModels.LKProductViewModel))
            ' Detaches the handler from the old list before attaching it to the new one, so a
            ' replaced list no longer raises into this collection.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    ''' <summary>
    ''' The current filtered list 
    ''' </summary>
    Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKProductViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                '=== Override Method ===
                Dim oFilterList As IEnumerable(Of LKProductViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKProductViewModel))

                If Not oFilterList Is Nothing Then
                    If EnsembleViewModel.IncludeArchive = True Then
                        Return oFilterList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return _
                            (From x In oFilterList
                                Where x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive = True Then
                        ' The match is a case-insensitive prefix test. For example, with LKFilter
                        ' "ab", the names "Abc" and "ABD" match but "xab" does not, and at most
                        ' LookupTakeNo matches are returned.
                        Return (From x As LKProductViewModel In vmLK
                                Where x.ProductName.ToLower.StartsWith(LKFilter.ToLower)).Take(
                            EnsembleViewModel.LookupTakeNo)
                    Else
                        Return (From x As LKProductViewModel In vmLK
                                Where x.ProductName.ToLower.StartsWith(LKFilter.ToLower) _
                                AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
                '=== Override Method ===
            Catch ex As Exception
                '=== Catch Block ===
                Return Nothing
            End Try
        End Get
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub


    Public Sub SetSelected(ByVal Index As Integer)

        ' Index -1 picks the first filtered item that is shown and not archived, even when
        ' archived items are included in the view. Other indexes go through ElementAtOrDefault, so
        ' an index past the end yields Nothing.
        If Index = -1 Then
            '=== Override Method ===
            Me.CurrentLKModel =
                (From x As LKProductViewModel In Me.vmFilteredLK
                 Where x.ShowItem = True And x.Archive = False).FirstOrDefault
            '=== Override Method ===
        Else
            Me.CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        ' Searches the full list, not the filtered view, so an item hidden by the filter is still
        ' refreshed; no match does nothing.
        Dim LK As ViewModels.LKProductViewModel = (From i As LKProductViewModel In vmLK Where i.ID = ID).FirstOrDefault
        If Not LK Is Nothing Then LK.LookupChanged()
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        '=== Override Method ===
        Dim oProxy As New ProductProxy()
        Dim repCtx As ServerLKModelListReplyContext(Of LKProductModel) = Await oProxy.ProductLookupAsync(Predicate, UseMaster)

        If repCtx.Success = False Then
            ' The list is replaced even on failure, leaving an empty list rather than stale items.
            Me.vmLK = New ObservableCollection(Of ViewModels.LKProductViewModel)

        Else

            Me.vmLK = New ObservableCollection(Of ViewModels.LKProductViewModel)
            For Each mLK In repCtx.ModelList

                Me.vmLK.Add(
                    New LKProductViewModel With {
                        .LKProductModel = mLK,
                        .ParentCollection = Me
                    }
                )
            Next

        End If
        ' vmFilteredLK has no backing field, so this notification is what makes bindings read it
        ' again after the reload.
        Me.RaisePropertyChanged("vmFilteredLK")

        If Me.vmLK.Count > 0 Then
            Me.SetSelected(-1)
        End If
        '=== Override Method ===

        Return repCtx
    End Function
    '=== Override Collection ===

End Class
