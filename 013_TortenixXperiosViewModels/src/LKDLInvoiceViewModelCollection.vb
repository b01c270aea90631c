' Loads invoice lookup records on demand and exposes a filtered, size-limited view of them.
' Reading VMFilteredLK while VMLK is Nothing starts a background load and returns Nothing. The
' load fills VMLK and raises a change notice for VMFilteredLK so bindings read it again.
' FilterChanged clears VMLK, so the next read reloads using the current LKFilter.
Imports System.Net.WebRequestMethods
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Public Class LKDLInvoiceViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKDLInvoiceViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    End If

                    ' The load is not awaited; the getter returns at once, and the finished load
                    ' signals through RaisePropertyChanged("VMFilteredLK").
                    Task.Run(Async Function()
                                 Await LoadTableLKRecordsAsync()
                             End Function)


                    Return Nothing
                End If
                ' A non-Nothing result here takes precedence over the archive and take rules
                ' below.
                Dim vmFiltered As IEnumerable(Of LKDLInvoiceViewModel) = GetFilteredLKList()
                If vmFiltered IsNot Nothing Then
                    Return vmFiltered
                End If

                ' Both branches cap the result at LookupTakeNo items; archived items are dropped
                ' unless IncludeArchive is set.
                If XperiosViewModel.IncludeArchive Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                ' An exception yields Nothing, the same result as "not loaded yet".
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK() As System.Collections.ObjectModel.ObservableCollection(Of LKDLInvoiceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKDLInvoiceViewModel))
            ' Detaches from the old list before replacing it, so ListChanged stays attached only
            ' to the current list.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKDLInvoiceViewModel)


    Private Sub ListChanged(sender As System.Object, e As System.EventArgs)
        ' This event handler is attached to CollectionChanged event of your list
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Update Lookup-item Name etc...
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next VMFilteredLK read start a fresh load with the new
        ' filter.
        VMLK = Nothing
    End Sub

    Private Async Function LoadTableLKRecordsAsync() As Task
        ' A 36-character filter with a hyphen at index 8 is treated as a Guid string and matched
        ' exactly on TransID in lowercase; single quotes are doubled for the SQL literal.
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Await LoadLookupItemsAsync($"TransID = '{LKFilter.ToLower.Replace("'", "''")}'")
        Else
            ' The TransNo prefix query runs only when the large-table load returns False and the
            ' filter has at least 3 characters, e.g. "INV" becomes TransNo like 'INV%'.
            If Await LoadLargeTableLKRecordsAsync() = False AndAlso LKFilter.Length >= 3 Then
                Await LoadLookupItemsAsync($"TransNo like '{LKFilter.Replace("'", "''")}%'")
            End If
            GettingData = False
        End If
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim reply As ServerLKModelListReplyContext(Of LKDLInvoiceModel) =
            Await (New DataProxy.DLInvoiceProxy).DLInvoiceLookupAsync(Predicate)
        If Not reply.Success Then
            ' On failure an empty list is still set, so VMLK is not Nothing and the getter does
            ' not start another load.
            VMLK = New ObjectModel.ObservableCollection(Of LKDLInvoiceViewModel)
            RaisePropertyChanged("VMFilteredLK")
            Return reply
        End If
        VMLK = New ObjectModel.ObservableCollection(Of LKDLInvoiceViewModel)
        For Each LKRecord As LKDLInvoiceModel In reply.ModelList
            VMLK.Add(New LKDLInvoiceViewModel With {.LKDLInvoiceModel = LKRecord,
                                                   .ParentCollection = Me})
        Next
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return reply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 selects the first item that is shown and not archived; any other index is
            ' positional, and an out-of-range index passes Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault())
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
