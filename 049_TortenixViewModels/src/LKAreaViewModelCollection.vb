' Holds the area lookup entries as view models, loads them from the area data proxy and exposes a
' filtered view capped at LookupTakeNo items. LoadLookupItemsAsync replaces vmLK, announces
' vmFilteredLK and then picks a default entry through SetSelected(-1). The filtered view uses the
' list from GetFilteredLKList when there is one, and otherwise matches the start of AreaDsc
' against LKFilter.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKAreaViewModelCollection : Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKAreaViewModel)

    Public Overloads ReadOnly Property vmFilteredLK As IEnumerable(Of LKAreaViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try

                ' If the list cannot be cast to this item type, the cast throws and the Catch
                ' below returns Nothing.
                Dim list As IEnumerable(Of LKAreaViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKAreaViewModel))
                If Not list Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return list.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return list.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Both sides are lowercased, so the match ignores case: a filter of "No"
                        ' matches "North".
                        Return vmLK.Where(Function(x) x.AreaDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.AreaDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
                    End If

                End If

            Catch ex As Exception
                ' Any failure yields Nothing, and SetSelected checks for that before using the
                ' result.
                Return Nothing
            End Try
        End Get
    End Property
    Public Property vmLK As ObservableCollection(Of LKAreaViewModel)
        Set(value As ObservableCollection(Of LKAreaViewModel))
            ' The handler is removed from the old collection before the swap, so a replaced
            ' collection no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged(NameOf(vmLK))
        End Set
        Get
            Return m_vmLK
        End Get
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim DataProxy As New AreaProxy
        Dim ServerReply = Await DataProxy.AreaLookupAsync(Predicate, UseMaster)
        ' Both branches assign a new collection, so vmLK is never Nothing after a load, which the
        ' Count check below relies on.
        If ServerReply.Success = False Then 'No Data
            vmLK = New ObservableCollection(Of LKAreaViewModel)
        Else
            vmLK = New ObservableCollection(Of LKAreaViewModel)
            For Each LK As LKAreaModel In ServerReply.ModelList
                Dim NewLK As New LKAreaViewModel With {
                .LKAreaModel = LK,
                .ParentCollection = Me
            }
                vmLK.Add(NewLK)
            Next
        End If
        RaisePropertyChanged(NameOf(vmFilteredLK))
        If vmLK.Count > 0 Then SetSelected(-1)
        Return ServerReply
    End Function
    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Takes the first shown, non-archived item, or Nothing if there is none.
            If vmFilteredLK IsNot Nothing Then Me.CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            ' Index counts into the filtered, capped sequence, not into vmLK.
            Me.CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Does nothing when no items are loaded or when no item has this ID.
        Dim LK = vmLK?.Where(Function(x) x.ID = ID).FirstOrDefault
        LK?.LookupChanged()
    End Sub
End Class
