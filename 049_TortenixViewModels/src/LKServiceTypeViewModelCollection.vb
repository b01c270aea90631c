' Holds the service-type lookup list and exposes a filtered, capped view of it.
' LoadLookupItemsAsync fetches models through ServiceTypeProxy, wraps each with a back-reference
' to this collection, replaces vmLK, announces vmFilteredLK and selects the first visible item.
' vmFilteredLK drops archived items unless EnsembleViewModel.IncludeArchive is set and returns at
' most EnsembleViewModel.LookupTakeNo items.
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Zendevio.ViewModels

Public Class LKServiceTypeViewModelCollection : Inherits LKBaseViewModelCollection

#Region "Overrides"

    ''' <summary>
    ''' An Index of -1 picks the first filtered item that is shown and not archived, or Nothing if
    ''' none qualifies; any other Index is read directly from vmFilteredLK.
    ''' </summary>
    Public Sub SetSelected(Index As Integer)
        If Index = -1 _
        Then

            Me.CurrentLKModel = Me.vmFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault
        Else
            Me.CurrentLKModel = Me.vmFilteredLK(Index)
        End If
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Searches the full list, not the filtered view, so hidden items can still be refreshed.
        Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync _
        (Optional Predicate As String = "" _
        , Optional UseMaster As Boolean = False _
        ) As Task(Of ServerReplyContext)

        Dim lst As New ServiceTypeProxy
        Dim tmp As ServerLKModelListReplyContext(Of LKServiceTypeModel)

        tmp = Await lst.ServiceTypeLookupAsync(Predicate, UseMaster)

        If tmp.Success _
        Then

            Me.vmLK = New ObservableCollection(Of LKServiceTypeViewModel)
            For Each LkModel As LKServiceTypeModel In tmp.ModelList
                Me.vmLK.Add _
                    (New LKServiceTypeViewModel With {.LKServiceTypeModel = LkModel _
                    , .ParentCollection = Me
                     })
            Next
        Else
            ' A failed reply still leaves an empty, non-null list, so vmFilteredLK yields an empty
            ' sequence rather than Nothing.
            Me.vmLK = New ObservableCollection(Of LKServiceTypeViewModel)
        End If
        RaisePropertyChanged("vmFilteredLK")

        ' Skipped on an empty list, so CurrentLKModel keeps its previous value.
        If Me.vmLK.Count > 0 Then SetSelected(-1I)

        Return tmp
    End Function

#End Region

#Region "Members"

    Private m_vmLK As ObservableCollection(Of LKServiceTypeViewModel)

    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKServiceTypeViewModel)
        Get
            If Me.vmLK Is Nothing Then Return Nothing

            Try
                Dim lst As IEnumerable(Of LKServiceTypeViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKServiceTypeViewModel))

                ' A list from GetFilteredLKList takes precedence over prefix matching on LKFilter.
                If lst IsNot Nothing _
                Then
                    If EnsembleViewModel.IncludeArchive Then
                        Return lst.Take(EnsembleViewModel.LookupTakeNo)
                    Else
                        Return lst.Where(Function(x) Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                    End If
                End If

                If EnsembleViewModel.IncludeArchive Then
                    ' Both sides are lowercased, so the filter "ab" matches "ABC Repair".
                    Return Me.vmLK.Where(Function(x) x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
                Else
                    Return Me.vmLK.Where(Function(x) x.ServiceTypeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso Not x.Archive).Take(EnsembleViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                ' A failure while filtering returns Nothing instead of raising an error.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property vmLK As ObservableCollection(Of LKServiceTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set
            ' The handler is detached from the old list before the swap, so a replaced collection
            ' no longer calls ListChanged.
            If m_vmLK IsNot Nothing _
                Then RemoveHandler m_vmLK.CollectionChanged _
                , AddressOf ListChanged

            m_vmLK = Value

            If m_vmLK IsNot Nothing _
                Then AddHandler m_vmLK.CollectionChanged _
                , AddressOf ListChanged

            RaisePropertyChanged("vmLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#End Region

End Class
