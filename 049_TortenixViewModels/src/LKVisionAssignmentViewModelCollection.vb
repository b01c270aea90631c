' Holds the lookup list of vision assignment view models, loads it through VisionAssignmentProxy,
' and keeps the current choice in CurrentLKModel. LoadLookupItemsAsync replaces vmLK, announces
' vmFilteredLK, and then selects the first shown, unarchived entry. Views read vmFilteredLK, which
' applies GetFilteredLKList when that returns a list.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionAssignmentViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Constructors"

    Public Sub New()
        MyBase.New()

    End Sub

#End Region 'Constructors

#Region "Collection"

    '########################################################################
    '#                           LK Collection                              #
    '########################################################################

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKVisionAssignmentViewModel)
        Get
            ' Returns Nothing when no list is loaded or the filter throws. A Nothing result from
            ' GetFilteredLKList means no filter applies, so the full vmLK is returned.
            If vmLK Is Nothing Then
                Return Nothing
            Else
                Try
                    Dim FilteredList As IEnumerable(Of LKVisionAssignmentViewModel) = GetFilteredLKList()
                    If FilteredList IsNot Nothing Then
                        Return FilteredList
                    Else
                        Return vmLK
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKVisionAssignmentViewModel)

    Public Property vmLK As ObservableCollection(Of LKVisionAssignmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal vmLKList As ObservableCollection(Of LKVisionAssignmentViewModel))
            ' The handler moves from the old collection to the new one, so a replaced list no
            ' longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = vmLKList
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Sub SetSelected(Index As Integer)
        If Index = -1 Then
            ' Index -1 picks the first entry with ShowItem set and Archive not set, or Nothing if
            ' there is none. Any other index counts positions in the filtered list, not in vmLK.
            CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' The lookup searches vmLK, so items hidden by the filter are refreshed too. An ID
        ' that is not in vmLK is ignored.
        vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    '########################################################################
    '#                           Specific Functions                         #
    '########################################################################

#End Region 'Collection

#Region "Initialize"

    Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim VisionAssignmentProxy As New VisionAssignmentProxy
        Dim ReturnModels = Await VisionAssignmentProxy.VisionAssignmentLookupAsync(Predicate, UseMaster)
        If Not ReturnModels.Success Then
            ' A failed lookup still leaves an empty list rather than Nothing, so vmFilteredLK and
            ' later calls have a collection to work on.
            vmLK = New ObservableCollection(Of LKVisionAssignmentViewModel)
        Else
            vmLK = New ObservableCollection(Of LKVisionAssignmentViewModel)
            For Each LK As LKVisionAssignmentModel In ReturnModels.ModelList
                Dim newLKModel As New LKVisionAssignmentViewModel
                newLKModel.LKVisionAssignmentModel = LK
                ' Links each item back to this collection.
                newLKModel.ParentCollection = Me
                vmLK.Add(newLKModel)
            Next
        End If
        ' The vmLK setter raises only "vmLK", so the filtered view is announced separately;
        ' selection is skipped when the list is empty.
        RaisePropertyChanged("vmFilteredLK")
        If vmLK.Count > 0 Then SetSelected(-1)
        ' The proxy result is returned whether or not it succeeded, so callers must check Success.
        Return ReturnModels
    End Function

#End Region 'Initialize

End Class
