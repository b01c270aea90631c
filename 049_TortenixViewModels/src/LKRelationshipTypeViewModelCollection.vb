' Holds the list of relationship-type lookup view models, loads it from the server, and exposes a
' filtered, size-limited view of it for selection. LoadLookupItemsAsync replaces vmLK with new
' view models, each linked back to this collection, then announces a change to vmFilteredLK and
' picks a default item. vmFilteredLK applies the EnsembleViewModel settings for including archived
' items and for the take count. SetSelected and RefreshModifiedItem then act on the loaded list.
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports System.Security
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels

Public Class LKRelationshipTypeViewModelCollection
    Inherits LKBaseViewModelCollection


#Region "5. Data Variable"
    ''' <summary>
    ''' Backing field, assigned only through the vmLK setter so that the CollectionChanged handler
    ''' is attached to the current list alone.
    ''' </summary>
    Private m_vmLK As ObservableCollection(Of LKRelationshipTypeViewModel)
#End Region
#Region "6.2 Data Model Properties"

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKRelationshipTypeViewModel)
        Get
            ' Any exception while filtering yields Nothing instead of propagating to the binding.
            Try
                If vmLK Is Nothing Then
                    Return Nothing
                End If
                ' When GetFilteredLKList returns a list, only the archive rule and the take limit
                ' are applied to it, and the result is a lazy query that is evaluated on each
                ' enumeration.
                Dim LK As IEnumerable(Of LKRelationshipTypeViewModel) = GetFilteredLKList()
                If LK IsNot Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return LK.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return LK.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If EnsembleViewModel.IncludeArchive Then
                        ' Otherwise a case-insensitive prefix match on the description is used.
                        ' For example, LKFilter "pa" matches "Parent" but not "Grandparent", and
                        ' ToList fixes the result at this moment.
                        Return vmLK.Where(Function(x) x.RelationshipTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK.Where(Function(x) x.RelationshipTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo).ToList()

                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKRelationshipTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set

            'First, detach changed handler from the collection (included null check),

            If m_vmLK Is Nothing = False Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            'Set the private value to the new value
            m_vmLK = Value

            'Now add the the collection back to the colleciton changed event
            If m_vmLK Is Nothing = False Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            'Now raise the property changed to inform the UI that the collection has changed
            RaisePropertyChanged("vmLK")

        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(ByVal Index As Integer)
        If Index = -1 Then
            ' An index of -1 means no explicit choice, so the first filtered item that has
            ' ShowItem set and is not archived is chosen, or Nothing if there is none.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            ' ElementAtOrDefault yields Nothing for an out-of-range index, for example 5 in a
            ' three-item filtered list.
            CurrentLKModel = vmFilteredLK.ElementAtOrDefault(Index)
        End If

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID that is not in vmLK is ignored. Otherwise the matching item is told through
        ' LookupChanged to refresh.
        Dim ModifiedItem As LKRelationshipTypeViewModel = vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault
        If ModifiedItem IsNot Nothing Then ModifiedItem.LookupChanged("")

    End Sub
#End Region

#Region "Load Lookup"
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim proxy As New RelationshipTypeProxy
        Dim LKReply As ServerLKModelListReplyContext(Of LKRelationshipTypeModel)
        LKReply = Await proxy.RelationshipTypeLookupAsync(Predicate, UseMaster)
        ' Both branches start from a new collection, so a failed load leaves an empty list rather
        ' than the previous items.
        If LKReply.Success = False Then
            vmLK = New ObservableCollection(Of LKRelationshipTypeViewModel)
        Else
            vmLK = New ObservableCollection(Of LKRelationshipTypeViewModel)
            For Each LK As LKRelationshipTypeModel In LKReply.ModelList
                Dim LKVM As New LKRelationshipTypeViewModel
                LKVM.LKRelationshipTypeModel = LK
                LKVM.ParentCollection = Me
                vmLK.Add(LKVM)
            Next
        End If
        RaisePropertyChanged("vmFilteredLK")
        ' A default item is selected only when something was loaded. The reply, failed or not, is
        ' still returned to the caller.
        If vmLK.Count > 0 Then
            SetSelected(-1)
        End If
        Return LKReply
    End Function
#End Region


End Class
