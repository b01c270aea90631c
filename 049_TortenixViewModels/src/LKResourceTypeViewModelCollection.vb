' Holds the resource type lookup list and serves a filtered, capped view of it for selection.
' LoadLookupItemsAsync fetches models through the data proxy and wraps each one in a view model
' linked back to this collection. It then assigns vmLK, announces vmFilteredLK and selects a
' default item. vmFilteredLK is recomputed on every read and is Nothing until vmLK has been set.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.Collections.ObjectModel

Public Class LKResourceTypeViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKResourceTypeViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKResourceTypeViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                Dim _List As IEnumerable(Of LKResourceTypeViewModel) = GetFilteredLKList()
                ' A list returned by GetFilteredLKList takes precedence and only gets the archive
                ' filter and the LookupTakeNo cap; otherwise the description prefix is matched
                ' here.
                If _List IsNot Nothing Then
                    If IncludeArchive Then
                        Return _List.Take(LookupTakeNo)
                    Else
                        Return _List.Where(Function(x) Not x.Archive).Take(LookupTakeNo)
                    End If

                Else
                    If IncludeArchive Then
                        ' Both sides are lowercased, so a filter "pr" matches "Printer" and
                        ' "PROJECTOR"; an exception raised while the query is built yields
                        ' Nothing.
                        Return vmLK.Where(Function(x) x.ResourceTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(LookupTakeNo)
                    Else
                        Return vmLK.Where(Function(x) x.ResourceTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKResourceTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKResourceTypeViewModel))
            ' Detaching from the old collection before replacing it stops a discarded list from
            ' still calling ListChanged.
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
            ' An index of -1 picks a default, the first item that is shown and not archived. Other
            ' indexes address the filtered view, and ElementAtOrDefault gives Nothing when the
            ' index is out of range.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault()
        Else
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)
        ' Only the first item with the given ID is refreshed, and LookupChanged receives an empty
        ' string.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim oProxy As New DataProxy.ResourceTypeProxy
        Dim oResult = Await oProxy.ResourceTypeLookupAsync(Predicate, UseMaster)
        If oResult.Success = False Then
            ' Both outcomes assign a fresh collection, so after loading vmLK is never Nothing and
            ' a failed load leaves an empty list.
            Me.vmLK = New ObservableCollection(Of LKResourceTypeViewModel)
        Else
            Me.vmLK = New ObservableCollection(Of LKResourceTypeViewModel)
            For Each model In oResult.ModelList
                vmLK.Add(New LKResourceTypeViewModel With {.LKResourceTypeModel = model, .ParentCollection = Me})
            Next
        End If

        ' vmFilteredLK has no setter, so its change must be raised explicitly after vmLK is
        ' replaced.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)

        ' The proxy result is returned as-is, failures included, while the list has already been
        ' reset.
        Return oResult

    End Function

End Class
