' Serves a lookup list of refund-line view models that loads lazily. Reading VMFilteredLK while
' VMLK is Nothing starts a background load and returns Nothing. The load then replaces VMLK and
' raises a change notification, so bound views read the list again. FilterChanged clears VMLK, so
' the next read reloads with the new filter. GettingData keeps repeated reads from starting
' overlapping loads.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKDLRefundLineViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKDLRefundLineViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLRefundLineViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then Return Nothing
                    GettingData = True
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 matches GUID
                                 ' text layout, so it is looked up by exact, lowercased line ID.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     ' Single quotes are doubled so the filter stays inside the
                                     ' predicate's string literal.
                                     Await LoadLookupItemsAsync("TransLineID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                     GettingData = False
                                 Else
                                     ' The TransID prefix search runs only when
                                     ' LoadLargeTableLKRecordsAsync returns False and the filter
                                     ' has at least 3 characters.
                                     If Not (Await LoadLargeTableLKRecordsAsync()) AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("TransID like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)
                    Return Nothing
                End If
                ' A non-Nothing result from GetFilteredLKList wins; otherwise at most LookupTakeNo
                ' items are returned, skipping archived ones unless IncludeArchive is set.
                Dim tmpCollection As IEnumerable(Of LKDLRefundLineViewModel) = GetFilteredLKList()
                If tmpCollection IsNot Nothing Then Return tmpCollection
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                Return (From x In VMLK Where x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                ' Any failure looks the same to callers as a list not yet loaded.
                Return Nothing
            End Try
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKDLRefundLineViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set
            ' The handler moves to the new collection, so a replaced collection no longer calls
            ' ListChanged.
            If Me.m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.m_vmLK = Value
            If Me.m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Refreshes only the first item with this ID, and does nothing if VMLK is Nothing or
        ' nothing matches.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        Me.VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim lkList = Await (New DataProxy.DLRefundLineProxy).DLRefundLineLookupAsync(Predicate)
        If Not lkList.Success Then
            ' A failed reply still leaves an empty, non-Nothing list, so reads do not reload until
            ' the filter changes.
            VMLK = New ObservableCollection(Of LKDLRefundLineViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDLRefundLineViewModel)
            For Each lkModel In lkList.ModelList
                VMLK.Add(New LKDLRefundLineViewModel With {.LKDLRefundLineModel = lkModel, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 selects the first filtered item that is shown and not archived.
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return lkList
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
