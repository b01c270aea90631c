' Holds the list of bursary lookup view models behind a lookup control and computes the filtered,
' size-limited view that the control displays. LoadLookupItemsAsync fetches the models through the
' proxy, wraps each one in an LKBursaryViewModel, rebuilds vmLK and then selects a default item.
' vmFilteredLK is recomputed on every read from vmLK, LKFilter and the ensemble's archive and take
' settings. SetSelected indexes into that filtered view, not into vmLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKBursaryViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Classes"
#End Region

#Region "Constructors"
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Filtered representation of vmLK
    ''' - filtered by LKFilter and the archive setting
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKBursaryViewModel)
        Get
            ' Any exception during filtering is also caught and turned into Nothing, so callers
            ' must handle a Nothing result.
            If vmLK Is Nothing Then Return Nothing

            Try
                ' A non-Nothing list from the base filter takes priority over the local prefix
                ' match below; only the archive rule and the take limit are applied to it.
                Dim tmp As IEnumerable(Of LKBursaryViewModel) = GetFilteredLKList()

                If tmp IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return tmp.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return tmp.Where(Function(x) (x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

                If EnsembleViewModel.IncludeArchive Then
                    ' Case-insensitive prefix match: with LKFilter "ma", "Maths" matches but
                    ' "Summer" does not; at most LookupTakeNo items are returned.
                    Return vmLK.Where(Function(x) x.BursaryDsc.ToLower().StartsWith(LKFilter.ToLower())).Take(EnsembleViewModel.LookupTakeNo).ToList()
                Else
                    Return vmLK.Where(Function(x) x.BursaryDsc.ToLower().StartsWith(LKFilter.ToLower()) AndAlso (x.Archive = False)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                End If


            Catch ex As Exception

                Return Nothing

            End Try

        End Get
    End Property

    ''' <summary>
    '''   Lookup items that power current control. 
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKBursaryViewModel)
    Public Property vmLK As ObservableCollection(Of LKBursaryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKBursaryViewModel))
            ' The handler is detached from the old collection before the swap, so replaced lists
            ' no longer raise events into this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As System.EventArgs)

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    '''   Sets CurrentLKModel according to index
    ''' </summary>
    ''' <param name="Index"></param>
    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first shown, non-archived item of the filtered view as the
            ' default selection.
            CurrentLKModel = Me.vmFilteredLK?.Where(Function(x) (x.ShowItem = True) And (x.Archive = False)).FirstOrDefault
        Else
            ' Positions refer to the filtered view, and an out-of-range index yields Nothing.
            CurrentLKModel = Me.vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then Return
        Dim item = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        ' Only the first item with a matching ID is notified.
        If item IsNot Nothing Then item.LookupChanged("")

    End Sub
#End Region

#Region "Overrides"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim proxy As New DataProxy.BursaryProxy
        Dim rc = Await proxy.BursaryLookupAsync(Predicate, UseMaster)
        If rc.Success = False Then
            ' On failure vmLK is still replaced with an empty collection, so the control shows no
            ' items.
            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKBursaryViewModel)
        Else
            vmLK = New System.Collections.ObjectModel.ObservableCollection(Of LKBursaryViewModel)
            For Each model As Tortenix.Models.LKBursaryModel In rc.ModelList
                Dim vm = New LKBursaryViewModel
                vm.LKBursaryModel = model
                ' The back-reference lets each item reach its owning collection.
                vm.ParentCollection = Me

                vmLK.Add(vm)
            Next

        End If

        ' The filtered view is computed on read, so it is announced separately after vmLK is
        ' rebuilt.
        RaisePropertyChanged("vmFilteredLK")

        If vmLK.Count > 0 Then SetSelected(-1)

        ' The proxy result is returned as is, including on failure.
        Return rc

    End Function

#End Region

End Class
