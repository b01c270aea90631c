' Holds the ledger code lookup list for one screen. LoadLookupItemsAsync replaces vmLK with one
' view model per server record and links each one back through ParentCollection. It then announces
' the change to vmFilteredLK and selects the first eligible item. vmFilteredLK recomputes on each
' read from vmLK, the filter text and the ensemble settings. SetSelected depends on that filtered
' view, so indexes refer to filtered positions.
Imports System.Collections.ObjectModel
Imports System.ComponentModel.Composition
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Ledger Code ViewModel
''' </summary>
Public Class LKLedgerCodeViewModelCollection
    Inherits LKBaseViewModelCollection


#Region "Public Properties"

    ''' <summary>
    ''' This is the full, unfiltered list. Replacing it raises a change only for vmLK, not for
    ''' vmFilteredLK.
    ''' </summary>
    Private WithEvents m_vmLK As ObservableCollection(Of LKLedgerCodeViewModel)
    Public Property vmLK As ObservableCollection(Of LKLedgerCodeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKLedgerCodeViewModel))
            m_vmLK = value
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs) Handles m_vmLK.CollectionChanged

    End Sub

    ''' <summary>
    ''' Index -1 picks the first filtered item that is shown and not archived. Any other index is a
    ''' position in the filtered sequence, not in vmLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            CurrentLKModel = vmFilteredLK.Where(Function(i) i.ShowItem And Not i.Archive).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

#End Region

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Passes the refresh to the first item whose ID matches.
        vmLK.FirstOrDefault(Function(LK) LK.ID = ID).LookupChanged("")
    End Sub

#Region "Filtering"

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKLedgerCodeViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing

            Try
                ' A list supplied by the base class takes precedence. The prefix match on
                ' LedgerCodeDsc is used only when that list is Nothing.
                Dim filteredList As IEnumerable(Of LKLedgerCodeViewModel) = GetFilteredLKList()
                If filteredList IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return filteredList.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return filteredList.Where((Function(i) Not i.Archive)).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' The match ignores case because both sides are lowercased. For example,
                        ' the filter "ca" matches "Cash".
                        Return vmLK.Where((Function(x) x.LedgerCodeDsc.ToLower.StartsWith(LKFilter.ToLower))).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where((Function(x) x.LedgerCodeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive)).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception during filtering yields Nothing instead of a list.
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#Region "Item Lookup"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim SVLKReply As ServerLKModelListReplyContext(Of LKLedgerCodeModel)
        Dim LKProxy As New LedgerCodeProxy

        SVLKReply = Await LKProxy.LedgerCodeLookupAsync(Predicate, UseMaster)

        If Not SVLKReply.Success Then
            ' A failed lookup still replaces the list with an empty collection, so earlier items
            ' are cleared.
            vmLK = New ObservableCollection(Of LKLedgerCodeViewModel)
        Else

            vmLK = New ObservableCollection(Of LKLedgerCodeViewModel)

            For Each item As LKLedgerCodeModel In SVLKReply.ModelList
                ' Setting ParentCollection links each item back to this collection.
                Dim vItem As New LKLedgerCodeViewModel With {
                        .LKLedgerCodeModel = item,
                        .ParentCollection = Me
                    }
                Me.vmLK.Add(vItem)
            Next
        End If

        ' Raised by hand because vmFilteredLK is derived and the vmLK setter does not announce it.
        RaisePropertyChanged("vmFilteredLK")
        ' Selection runs only when something was loaded, so an empty list leaves CurrentLKModel
        ' unchanged.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return SVLKReply

    End Function

#End Region

End Class
