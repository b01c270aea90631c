Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Business-type lookup list. The filtered view applies the typed prefix, the archive flag and
''' the EnsembleViewModel.LookupTakeNo limit.
''' </summary>
Public Class LKBusinessTypeViewModelCollection
    Inherits LKBaseViewModelCollection

    ' Lookup collection
    Private m_vmLK As ObservableCollection(Of LKBusinessTypeViewModel)

#Region " Lookup Filtering "

    ' LINQ selection of filtered lookup items
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKBusinessTypeViewModel)
        Get
            ' Create a filtered IEnumerable collection of Lookup
            If vmLK Is Nothing Then Return Nothing
            Try
                ' These queries are deferred, so the Try covers only building them. Errors
                ' raised later, while a caller enumerates them, are not caught here.
                Dim lklist As IEnumerable(Of LKBusinessTypeViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKBusinessTypeViewModel))

                ' When GetFilteredLKList supplies a list, only the archive flag and the take
                ' limit apply. The prefix test below runs only when it returns Nothing.
                If Not lklist Is Nothing Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return (From LK In lklist Take EnsembleViewModel.LookupTakeNo)
                    Else
                        Return (From LK In lklist Where Not LK.Archive Take EnsembleViewModel.LookupTakeNo)
                    End If
                End If
                If EnsembleViewModel.IncludeArchive Then
                    ' Both sides are lowered, so the prefix match ignores case. For example, a
                    ' filter of "ret" keeps "Retail".
                    Return (From LK In vmLK Where LK.BusinessTypeDsc.ToLower.StartsWith(LKFilter.ToLower) Take EnsembleViewModel.LookupTakeNo)
                Else
                    Return (From LK In vmLK Where LK.BusinessTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not LK.Archive Take EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Get
    End Property

    ' The lookup list, with a handler attached to its changes.
    Public Property vmLK As ObservableCollection(Of LKBusinessTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKBusinessTypeViewModel))
            ' Detach from the outgoing list first, so it no longer raises ListChanged on this
            ' collection.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    ' Handle List Change event
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ' Set a lookup item as selected
    Public Sub SetSelected(Index As Integer)
        ' -1 picks the first item that is shown and not archived. If none qualify,
        ' FirstOrDefault leaves CurrentLKModel as Nothing.
        If Index = -1 Then
            ' -1 means set the first shown, non-archived value
            Me.CurrentLKModel = (From LK In vmFilteredLK Where LK.ShowItem And LK.Archive = False).FirstOrDefault
        Else
            ' Index counts positions in the filtered, take-limited view, not in vmLK.
            Me.CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    ' Refresh the changed Item
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full list rather than the filtered view, so archived or filtered-out
        ' items can also be refreshed.
        Dim vmLookup As LKBusinessTypeViewModel = (From LK In vmLK Where LK.ID = ID).FirstOrDefault
        If Not vmLookup Is Nothing Then vmLookup.LookupChanged("")
    End Sub

#End Region

#Region " Get Items "

    ' Get all the lookup items
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' Call the Business Proxy.  'It is done here because the Async method cannot be overloaded,
        ' and the proxy classes should be able to operate in a 'non-async' context, but the Async form
        ' is only applied instantiation level.
        Dim pBTP As New BusinessTypeProxy
        Dim LKReply As ServerLKModelListReplyContext(Of LKBusinessTypeModel) = Await pBTP.BusinessTypeLookupAsync(Predicate, UseMaster)

        ' Check reply
        If Not LKReply.Success Then
            ' A failed reply still leaves an empty list, so vmLK is not Nothing after loading.
            ' The caller still receives the reply to inspect.
            vmLK = New ObservableCollection(Of LKBusinessTypeViewModel)
        Else
            ' Create the vmLookup Collection
            vmLK = New ObservableCollection(Of LKBusinessTypeViewModel)
            For Each BusType As LKBusinessTypeModel In LKReply.ModelList
                Dim vmBT As New LKBusinessTypeViewModel With {.LKBusinessTypeModel = BusType,
                                                                .ParentCollection = Me}
                vmLK.Add(vmBT)
            Next

        End If

        ' The vmLK setter only announces "vmLK", so the derived filtered view is announced
        ' here, after the rebuild.
        RaisePropertyChanged("vmFilteredLK")

        ' Select an item if BusType(s) found.
        If vmLK.Count > 0 Then SetSelected(-1)

        ' Return the call result
        Return LKReply
    End Function

#End Region

End Class
