' Keeps a lookup list of repairer view models loaded through RepairerProxy and exposes a filtered,
' size-capped view of it for selection. LoadLookupItemsAsync replaces VMLK with new wrappers,
' optionally auto-selects through SetSelectedAsync, then raises a change for VMFilteredLK so bound
' views re-read the filter. VMFilteredLK is recomputed on each read from LKFilter, IncludeArchive
' and LookupTakeNo.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKRepairerViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKRepairerViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKRepairerViewModel)
        Get
            ' A 36-character filter with "-" at index 8 is treated as an ID string and matched
            ' exactly against each item's ID text.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.LKRepairerModel.ID.ToString = LKFilter)
            End If
            Try
                If VMLK Is Nothing Then Return Nothing

                ' When GetFilteredLKList returns Nothing, the fallback below is a case-insensitive
                ' prefix match on ContactName. For example, with filter "ab" and IncludeArchive
                ' off, it yields non-archived contacts starting with "ab" or "AB", at most
                ' LookupTakeNo of them.
                Dim FilteredLK As IEnumerable(Of LKRepairerViewModel) = GetFilteredLKList()
                If FilteredLK IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then Return FilteredLK.Take(XperiosViewModel.LookupTakeNo)
                    Return FilteredLK.Where(Function(x) Not x.LKRepairerModel.Archive).Take(XperiosViewModel.LookupTakeNo)
                Else
                    If XperiosViewModel.IncludeArchive Then Return VMLK.Where(Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Return VMLK.Where(Function(x) Not x.LKRepairerModel.Archive AndAlso x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any exception while filtering yields Nothing rather than propagating.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKRepairerViewModel)
        Get
            Return m_vmLK
        End Get
        Set
            ' Unhooking the old collection first stops a replaced list from still calling
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged(NameOf(VMLK))
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID not found in VMLK is ignored.
        Dim FirstVmLK As LKRepairerViewModel = VMLK.Where(Function(x) x.LKRepairerModel.ID = ID).FirstOrDefault
        FirstVmLK?.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim LKListResponse = Await New RepairerProxy().RepairerLookupAsync(Predicate)
        If Not LKListResponse.Success Then
            ' A failed reply still replaces the list with an empty collection, so earlier items
            ' are dropped.
            VMLK = New ObservableCollection(Of LKRepairerViewModel)
        Else
            VMLK = New ObservableCollection(Of LKRepairerViewModel)
            For Each ThisLKModel In LKListResponse.ModelList
                ' Each wrapper gets ParentCollection set to this instance as a back-reference.
                VMLK.Add(New LKRepairerViewModel() With {.LKRepairerModel = ThisLKModel, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If
        RaisePropertyChanged(NameOf(VMFilteredLK))
        Return LKListResponse
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 selects the first filtered item whose LKRepairerModel is Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.LKRepairerModel Is Nothing).FirstOrDefault())
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
