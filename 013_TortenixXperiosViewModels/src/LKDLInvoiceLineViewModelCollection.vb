' Keeps a lazily loaded, observable list of invoice-line lookup view models and offers a filtered,
' capped view of it for binding. Reading VMFilteredLK while the list is Nothing starts a
' background load and returns Nothing. The load then replaces VMLK and raises change notices, so
' the binding reads the property again and gets data. FilterChanged clears VMLK, so the next read
' reloads under the new filter. After a load, AutoSelect picks the first shown, unarchived item.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios

Public Class LKDLInvoiceLineViewModelCollection
    Inherits LKBaseViewModelCollection

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Private m_vmLK As ObservableCollection(Of LKDLInvoiceLineViewModel)

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub New()
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLInvoiceLineViewModel)
        Get
            Try
                If VMLK Is Nothing Then

                    If Me.GettingData = True Then
                        Return Nothing
                    Else
                        ' Task.Run is not awaited, so the getter returns at once. Results reach
                        ' listeners only through the notices raised by LoadLookupItemsAsync.
                        Task.Run(Async Function()
                                     'we should pull in the info, it will auto update then the next time this function is called
                                     If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                         ' A 36-character filter with a hyphen at index 8 has the
                                         ' shape of a GUID string, so it is matched exactly
                                         ' against TransLineID in lower case. Single quotes are
                                         ' doubled before the text goes into the predicate.
                                         Await LoadLookupItemsAsync("TransLineID = '" & LKFilter.ToLower().Replace("'", "''") & "'")
                                     Else
                                         ' Otherwise a prefix search on TransID runs only if
                                         ' LoadLargeTableLKRecordsAsync returns False and the
                                         ' filter has at least three characters; for example "INV"
                                         ' becomes TransID like 'INV%'.
                                         If Await LoadLargeTableLKRecordsAsync() = False AndAlso LKFilter.Length >= 3 Then
                                             Await LoadLookupItemsAsync("TransID like '" & LKFilter.Replace("'", "''") & "%'")
                                         End If
                                         GettingData = False
                                     End If
                                 End Function)
                    End If

                    Return Nothing
                End If

                ' A non-Nothing result from GetFilteredLKList wins. Otherwise the whole list is
                ' capped at LookupTakeNo, and archived rows are dropped unless IncludeArchive is
                ' set.
                Dim lstFiltered As IEnumerable(Of LKDLInvoiceLineViewModel) = GetFilteredLKList()
                If lstFiltered IsNot Nothing Then
                    Return lstFiltered
                Else
                    If XperiosViewModel.IncludeArchive = True Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception

            End Try

            ' Any exception in the getter ends up here, so bindings get Nothing rather than an
            ' error.
            Return Nothing
        End Get
    End Property

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Public Property VMLK As ObservableCollection(Of LKDLInvoiceLineViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKDLInvoiceLineViewModel))
            ' Detaching from the old collection before the swap stops a discarded list from still
            ' calling ListChanged.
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

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item whose model has the given TransLineID is refreshed. The
        ' null-conditionals turn a missing list or no match into a no-op.
        VMLK?.Where(Function(x) x.LKDLInvoiceLineModel.TransLineID = ID).FirstOrDefault()?.LookupChanged("")
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////////////////
    'refresh the server collection
    Public Overrides Sub FilterChanged()
        ' A Nothing list is what makes the next VMFilteredLK read start a fresh load.
        VMLK = Nothing
        'we can't load from within this thread!
    End Sub

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        ' Replies at once with an empty context and makes no server call.
        Return Await Task.FromResult(New Tortenix.Xperios.Core.ServerReplyContext)
    End Function

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim lmlrc = Await New Tortenix.Xperios.DataProxy.DLInvoiceLineProxy().DLInvoiceLineLookupAsync(Predicate)
        ' A failed lookup still leaves an empty, non-Nothing list, so VMFilteredLK does not start
        ' another load until the filter changes.
        If lmlrc.Success = False Then
            VMLK = New ObservableCollection(Of LKDLInvoiceLineViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDLInvoiceLineViewModel)
            For Each Item In lmlrc.ModelList
                VMLK.Add(New LKDLInvoiceLineViewModel With {
                    .LKDLInvoiceLineModel = Item,
                    .ParentCollection = Me
                })
            Next
        End If

        If Me.AutoSelect = True AndAlso VMLK.Count > 0 Then
            'this will do the setCurrentLKViewModel which will load us up..
            Await SetSelectedAsync(-1)
        Else
            ' Without this notice, bindings that got Nothing earlier would not read the new list.
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return lmlrc
    End Function

    '////////////////////////////////////////////////////////////////////////////////////////////////
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' This read re-runs the getter; if VMLK is Nothing, it starts a load and this method
        ' exits.
        If Me.VMFilteredLK Is Nothing Then Exit Function
        If Index = -1 Then
            ' Index -1 selects the first item with ShowItem true and Archive false. If none
            ' qualifies, Nothing is passed.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, capped sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
