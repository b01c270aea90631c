' Holds the loaded pay-scale lookup items and serves a filtered, size-limited view of them for
' selection. LoadLookupItemsAsync fills vmLK from the pay scale proxy and then picks a default
' CurrentLKModel through SetSelected. vmFilteredLK is worked out again on each read from vmLK, the
' base filter, LKFilter and the ensemble's archive and take-count settings. RefreshModifiedItem
' tells one loaded item that its lookup changed.
Imports System.Collections.ObjectModel
Imports System.CodeDom.Compiler

Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKPayScaleViewModelCollection
    Inherits LKBaseViewModelCollection

#Region " Filter "
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKPayScaleViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' A list from the base filter takes precedence; the description prefix match is
                ' used only when that list is Nothing.
                Dim vmFiltered As IEnumerable(Of LKPayScaleViewModel) = GetFilteredLKList()
                If Not vmFiltered Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then Return vmFiltered.Take(EnsembleViewModel.LookupTakeNo)
                    ' Archived items are dropped before Take, so the limit counts only entries
                    ' that can be shown.
                    Return vmFiltered.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    ' Case-insensitive prefix match: with LKFilter "gr", "Grade A" matches but
                    ' "Senior Grade" does not. With LookupTakeNo 10, at most ten matches are
                    ' returned.
                    If EnsembleViewModel.IncludeArchive Then Return vmLK.Where(Function(x) x.PayScaleDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Return vmLK.Where(Function(x) x.PayScaleDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' Any failure while filtering, such as a Nothing description or filter text, makes
                ' the whole view Nothing instead of raising.
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region " Collection "
    Public Property vmLK As ObservableCollection(Of LKPayScaleViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKPayScaleViewModel))
            ' Detaches from the old collection before swapping, so a replaced list no longer calls
            ' ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKPayScaleViewModel)

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
#End Region

#Region " Methods/Overrides "
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim lkProxy As New PayScaleProxy
        Dim mdlLK = Await lkProxy.PayScaleLookupAsync(Predicate, UseMaster)
        If mdlLK.Success = False Then
            ' A failed lookup still leaves an empty collection rather than Nothing, so later reads
            ' of vmLK.Count do not fail.
            vmLK = New ObservableCollection(Of LKPayScaleViewModel)
        Else
            vmLK = New ObservableCollection(Of LKPayScaleViewModel)
            For Each mdlItem In mdlLK.ModelList
                ' ParentCollection links each item back to this collection.
                vmLK.Add(New LKPayScaleViewModel With {.LKPayScaleModel = mdlItem, .ParentCollection = Me})
            Next
        End If
        ' vmFilteredLK has no setter, so its change must be raised here after vmLK is replaced.
        RaisePropertyChanged("vmFilteredLK")
        ' The default selection runs only when something loaded; the proxy result is returned
        ' whether or not it succeeded.
        If vmLK.Count > 0 Then SetSelected(-1)
        Return mdlLK
    End Function

    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first filtered item that is shown and not archived, or Nothing
            ' when none qualifies.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And Not x.Archive).FirstOrDefault
        Else
            ' Indexes into the filtered view, not vmLK; an index out of range gives Nothing.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim LK = vmLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        ' An ID that is not loaded is ignored; a match is told its lookup changed, with an empty
        ' argument.
        If LK IsNot Nothing Then LK.LookupChanged("")
    End Sub
#End Region

End Class
