' Holds purchase lookup view models loaded through the purchase proxy and exposes a filtered view
' of them for binding. LoadLookupItemsAsync replaces VMLK with a new collection, may auto-select
' an item, and then raises a change notice for VMFilteredLK so that bindings re-read the filter.
' VMFilteredLK evaluates LKFilter on every read, so selecting by index in SetSelectedAsync depends
' on the filter in force at that moment.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKPurchaseViewModelCollection : Inherits LKBaseViewModelCollection

    Public Sub New()

    End Sub

#Region "Properties"


    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKPurchaseViewModel)

        Get

            Dim RetreivedList As IEnumerable(Of LKPurchaseViewModel)

            If VMLK Is Nothing Then
                Return Nothing
            End If

            ' A 36-character filter with a hyphen at offset 8 is treated as GUID text and matched
            ' against each item's ID, ignoring case.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                RetreivedList = From x In VMLK Where x.ID.ToString.ToLower.Contains(LKFilter.ToLower)
                Return RetreivedList
            End If

            ' A filter starting with "#" has the "#" removed and keeps items whose comma-separated
            ' Tags include that exact entry, ignoring case, so "#urgent" matches "a,urgent" but
            ' not "urgent2".
            If LKFilter.StartsWith("#") Then

                ' Returns only items with tag containing LKFitler
                Dim tags = From x In VMLK Where x.Tags.ToLower.Split(",").Contains(LKFilter.ToLower.Substring(1))
                Return tags

            End If

            Try

                If VMLK Is Nothing Then
                    Return Nothing
                End If

                ' Other filters fall back to GetFilteredLKList, returning the full list when it
                ' yields Nothing, and returning Nothing on any exception.
                Dim tmp As IEnumerable(Of LKPurchaseViewModel) = GetFilteredLKList()

                If tmp IsNot Nothing Then
                    Return tmp
                End If

                Return VMLK

            Catch ex As Exception

                Return Nothing

            End Try

        End Get

    End Property

    Public Property VMLK As ObservableCollection(Of LKPurchaseViewModel)

    Get

        Return m_vmLK

    End Get
    Set(value As ObservableCollection(Of LKPurchaseViewModel))

        ' The handler is detached first so a replaced collection no longer calls ListChanged.
        If m_vmLK IsNot Nothing Then
            RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
        End If

        m_vmLK = value

        If m_vmLK IsNot Nothing Then
            AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
        End If

        RaisePropertyChanged("VMLK")

    End Set

    End Property

    Private m_vmLK As ObservableCollection(Of LKPurchaseViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "Methods"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' The lookup searches the unfiltered list, so hidden items are refreshed too, and an
        ' unknown ID does nothing.
        Dim o = (From x In VMLK Where x.ID = ID).FirstOrDefault

        If o IsNot Nothing Then o.LookupChanged("")

    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim srv As New PurchaseProxy


        Dim replyCtx As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await srv.PurchaseLookupAsync(Predicate)

        ' On failure the old items are still cleared, and the failed reply is returned.
        If replyCtx.Success = False Then

            VMLK = New ObservableCollection(Of LKPurchaseViewModel)

        Else

            VMLK = New ObservableCollection(Of LKPurchaseViewModel)

            For Each item In replyCtx.ModelList

                VMLK.Add(New LKPurchaseViewModel With {.LKPurchaseModel = item,
                                                       .ParentCollection = Me})
            Next

        End If

        If AutoSelect = True AndAlso VMLK.Count > 0 Then

            Await SetSelectedAsync(-1)

        End If

        RaisePropertyChanged("VMFilteredLK")

        Return replyCtx

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' An index of -1 picks the first filtered item that is shown and not archived, or Nothing
        ' if there is none.
        If Index = -1 Then

            Await SetCurrentLKViewModelAsync((From x In VMFilteredLK Where x.ShowItem = True And x.Archive = False).FirstOrDefault)

        Else

            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))

        End If

    End Function


#End Region

End Class
