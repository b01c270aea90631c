' Holds payment schedule lookup rows fetched through a server proxy and exposes a filtered,
' size-capped view of them for binding. Reading VMFilteredLK while VMLK is Nothing starts a
' background fetch and returns Nothing. The fetch then replaces VMLK and raises change
' notifications so the view is read again. FilterChanged clears VMLK, so the next read fetches
' again using the current filter.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy

Public Class LKPaymentScheduleViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Read Only Properties"

    ''' <summary>
    ''' Prefers GetFilteredLKList; otherwise caps the output at LookupTakeNo, skipping archived rows
    ''' unless IncludeArchive is set. For example, with a cap of 50, IncludeArchive off and 200 rows
    ''' of which 30 are archived, it returns the first 50 unarchived rows.
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKPaymentScheduleViewModel)
        Get
            Try
                If (VMLK Is Nothing) Then
                    If GettingData Then Return Nothing
                    ' The fetch is not awaited, so the caller gets Nothing now and relies on the
                    ' later VMFilteredLK notification.
                    Task.Run(Function() LoadFilteredLKRecordsAsync())
                    Return Nothing
                End If
                Dim ReturnList = GetFilteredLKList()
                If (ReturnList Is Nothing) Then
                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
                Return ReturnList
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
#End Region

#Region "Read Write Properties"

    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleViewModel)
    Public Property VMLK As Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleViewModel))
            ' Detaching from the old collection before the swap keeps the replaced collection from
            ' still calling ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")
        End Set
    End Property
#End Region


#Region "Data Collection Events"
    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
#End Region


#Region "Notification, LK call back when entity specifically modified directly"
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub


    Public Overrides Sub FilterChanged()
        VMLK = Nothing ' Flag memory collection as corrupt. Will be refreshed.
    End Sub
#End Region

#Region "Server Async Fetch Data"

    Private Async Function LoadFilteredLKRecordsAsync() As Task
        ' A 36-character filter with a hyphen at index 8 is treated as GUID text and matched
        ' exactly, in lowercase, against PaymentSchedule; doubling single quotes keeps them
        ' literal inside the SQL string.
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Await LoadLookupItemsAsync("PaymentSchedule = '" + LKFilter.ToLower.Replace("'", "''") + "'") 'Correct filter for large tables
            Exit Function 'Disregard other possible results
        End If

        Dim Handled = Await LoadLargeTableLKRecordsAsync()
        ' When the large-table path does not handle the filter, a filter of three or more
        ' characters becomes a prefix match, so "abc" gives Debtor like 'abc%'. Shorter filters
        ' fetch nothing here.
        If Handled = False AndAlso LKFilter.Length >= 3 Then
            Await LoadLookupItemsAsync("Debtor like '" + LKFilter.Replace("'", "''") + "%'") 'Correct filter for large tables
        End If
        GettingData = False
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Returns an empty reply without contacting the server, so rows appear only once
        ' VMFilteredLK is read.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ServerCR = Await (New PaymentScheduleProxy).PaymentScheduleLookupAsync(Predicate)

        ' On failure VMLK becomes an empty collection rather than Nothing, so VMFilteredLK will
        ' not start another fetch.
        If ServerCR.Success = False Then
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleViewModel)
        Else
            VMLK = New Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleViewModel)
            For Each m In ServerCR.ModelList
                VMLK.Add(New LKPaymentScheduleViewModel With {.LKPaymentScheduleModel = m, .ParentCollection = Me})
            Next
        End If
        ' When auto-selection runs, it replaces the VMFilteredLK notification.
        If AutoSelect = True AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1) Else RaisePropertyChanged("VMFilteredLK")

        Return ServerCR
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' -1 picks the first shown, unarchived row. Any other index reads the filtered view
        ' directly, and ElementAtOrDefault gives Nothing when the index is out of range.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True AndAlso x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If

    End Function


#End Region

End Class
