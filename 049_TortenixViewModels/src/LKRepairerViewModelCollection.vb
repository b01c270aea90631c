' Loads repairer lookup records through RepairerProxy, wraps each in an LKRepairerViewModel, and
' exposes a filtered, size-capped view of them for binding. LoadLookupItemsAsync replaces vmLK,
' raises a change for vmFilteredLK, then picks an initial selection with SetSelected(-1).
' vmFilteredLK uses the base class's filtered list when one exists, otherwise a case-insensitive
' ContactName prefix match, and drops archived items unless IncludeArchive is set.
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel
Imports System.Windows
Imports Tortenix.Core

Public Class LKRepairerViewModelCollection
    Inherits LKBaseViewModelCollection
#Region "Properties"
    Private m_vmLK As ObservableCollection(Of LKRepairerViewModel)
    Public Property vmLK As ObservableCollection(Of LKRepairerViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKRepairerViewModel))
            ' Detach from the old collection before swapping, so a replaced list no longer calls
            ' ListChanged.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKRepairerViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            ' Any error during filtering returns Nothing, the same as having no list, so callers
            ' must allow for Nothing.
            Try
                Dim LFiltered As IEnumerable(Of LKRepairerViewModel) = GetFilteredLKList()
                If Not LFiltered Is Nothing Then
                    If IncludeArchive Then
                        ' Both branches cap results at LookupTakeNo; this path returns a lazy
                        ' query, while the fallback below builds a list with ToList.
                        Return LFiltered.Take(LookupTakeNo)
                    Else
                        Return LFiltered.Where(Function(x) Not x.Archive).Take(LookupTakeNo)
                    End If
                Else
                    If IncludeArchive Then
                        ' Both sides are lowered, so a filter of "sm" matches "Smith".
                        Return vmLK.Where(Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#Region "Methods"
    Public Sub SetSelected(Index As Integer)
        ' -1 selects the first shown, non-archived filtered item, or Nothing; any other value
        ' indexes the filtered sequence, which is rebuilt on each access.
        If Index = -1 Then
            'Check to see if a LK has already been shown
            Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            'Set To Selected Index
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full list, not the filtered one, so hidden items still refresh.
        Dim LItem As LKRepairerViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If Not LItem Is Nothing Then LItem.LookupChanged()
    End Sub

#End Region

#Region "Data Access"
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim LDataProxy As New RepairerProxy
        Dim LResults = Await LDataProxy.RepairerLookupAsync(Predicate, UseMaster)
        If LResults.Success Then
            vmLK = New ObservableCollection(Of LKRepairerViewModel)
            'Loop through models creating view models
            For Each LModel In LResults.ModelList
                Dim Lvm As New LKRepairerViewModel
                Lvm.LKRepairerModel = LModel
                Lvm.ParentCollection = Me
                vmLK.Add(Lvm)
            Next
        Else
            ' On failure an empty collection is kept instead of Nothing, so the Count check below
            ' cannot fail.
            vmLK = New ObservableCollection(Of LKRepairerViewModel)
        End If
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return LResults
    End Function

#End Region


End Class
