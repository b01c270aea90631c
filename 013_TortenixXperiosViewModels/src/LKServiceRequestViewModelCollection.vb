' Holds service-request lookup view models loaded from the proxy and exposes a filtered view of
' them for binding. LoadLookupItemsAsync rebuilds VMLK from the proxy reply; the VMLK setter moves
' the collection-changed handler and raises a change notice. It may then select an item and
' finally raises a change notice for VMFilteredLK. SetSelectedAsync always picks from the filtered
' view, not from VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKServiceRequestViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "#AutoSelect Property"

#End Region

#Region "Items Property"
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKServiceRequestViewModel)
        Get
            ' A filter with 36 characters and a dash at index 8, as in
            ' "3f2504e0-4f89-11d3-9a0c-0305e82c3301", is treated as a GUID and matched exactly
            ' against each item's ID string.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso VMLK IsNot Nothing Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' If the result cannot be cast to this item type, the exception is caught and
                    ' the property yields Nothing.
                    Dim tmp As IEnumerable(Of LKServiceRequestViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKServiceRequestViewModel))
                    If tmp IsNot Nothing Then
                        Return tmp
                    Else
                        ' No filtered result means the whole unfiltered list is shown.
                        Return VMLK
                    End If
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKServiceRequestViewModel)
    Public Property VMLK As ObservableCollection(Of LKServiceRequestViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKServiceRequestViewModel))
            ' Remove any existing handler associated with m_vmLK
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            ' Store the new collection
            m_vmLK = value
            ' Add new handler
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            ' Notify binding clients
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "#Async Methods"
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim lookup = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        ' When no item has this ID, FirstOrDefault gives Nothing and no refresh happens.
        If lookup IsNot Nothing Then lookup.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ProxyResponse = Await New ServiceRequestProxy().ServiceRequestLookupAsync(Predicate)
        ' A failed call still leaves an empty collection, and the reply is returned so the caller
        ' can check Success.
        If ProxyResponse.Success = False Then
            VMLK = New ObservableCollection(Of LKServiceRequestViewModel)
        Else
            VMLK = New ObservableCollection(Of LKServiceRequestViewModel)
            For Each lkm In ProxyResponse.ModelList
                VMLK.Add(New LKServiceRequestViewModel With {.LKServiceRequestModel = lkm, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")
        Return ProxyResponse
    End Function

    Public Sub New()
        MyBase.New()

    End Sub
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 means the first filtered item that is shown and not archived, or Nothing if
            ' there is none.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' The index is a position in the filtered view, which can differ from the item's
            ' position in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#End Region

End Class
