' Loads prospectus item lookup view models through a proxy and exposes them both as a full list
' and as a filtered view. LoadLookupItemsAsync replaces VMLK with a fresh collection, which is
' empty when the call fails, and links each item back to this collection. It may then auto-select
' an item and signals that the filtered view changed. SetSelectedAsync picks items from the
' filtered view, so the current filter decides what an index means.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Collections
Imports Tortenix.Xperios.Core

Public Class LKProspectusItemViewModelCollection : Inherits LKBaseViewModelCollection


#Region "ViewModel Members"
    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKProspectusItemViewModel)
        Get
            Dim result As IEnumerable(Of LKProspectusItemViewModel) = Nothing

            ' A 36-character filter with a hyphen at index 8 is treated as a hyphenated GUID, and
            ' the query keeps only the item with that ID.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                result = From v In VMLK
                         Where v.ID = Guid.Parse(LKFilter)
            Else


                Try
                    ' With no list loaded, the result is Nothing rather than an empty sequence;
                    ' any exception below also yields Nothing.
                    If VMLK Is Nothing Then Return Nothing


                    Dim filteredList = GetFilteredLKList()

                    If filteredList IsNot Nothing Then

                        result = filteredList
                    Else

                        result = VMLK

                    End If

                Catch ex As Exception

                    Return Nothing

                End Try
            End If


            Return result
        End Get
    End Property

    Private _VMLK As ObservableCollection(Of LKProspectusItemViewModel)
    Public Property VMLK() As ObservableCollection(Of LKProspectusItemViewModel)
        Get
            Return _VMLK
        End Get
        Set(value As ObservableCollection(Of LKProspectusItemViewModel))
            ' Unhooking the old collection first stops a replaced list from still calling
            ' ListChanged.
            If (_VMLK IsNot Nothing) Then
                RemoveHandler _VMLK.CollectionChanged, AddressOf ListChanged
            End If

            _VMLK = value

            If (_VMLK IsNot Nothing) Then
                AddHandler _VMLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An unknown ID matches nothing and the method does nothing.
        Dim vm = (From l In VMLK Where l.ID = ID).FirstOrDefault

        If vm IsNot Nothing Then vm.LookupChanged("")

    End Sub
#End Region

#Region "ViewModel Methods"

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim proxy As New ProspectusItemProxy()

        Dim lkResult = Await proxy.ProspectusItemLookupAsync(Predicate)

        If lkResult.Success = False Then

            VMLK = New ObservableCollection(Of LKProspectusItemViewModel)

        Else


            VMLK = New ObservableCollection(Of LKProspectusItemViewModel)

            For Each lkValue In lkResult.ModelList
                Dim lk As New LKProspectusItemViewModel() With {.LKProspectusItemModel = lkValue, .ParentCollection = Me}
                VMLK.Add(lk)
            Next
        End If

        ' Index -1 selects the first item in the filtered view whose ShowItem is True.
        If Me.AutoSelect AndAlso VMLK.Count > 0 Then

            Await Me.SetSelectedAsync(-1)
        End If

        ' The VMLK setter raises only "VMLK", so the filtered view is announced here.
        RaisePropertyChanged("VMFilteredLK")

        Return lkResult
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(v) v.ShowItem = True).FirstOrDefault)
        Else
            ' Index counts positions in the filtered sequence, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region

End Class
