' Backs a lookup list of payment schedule lines that loads itself lazily when first read. The
' first read of VMFilteredLK finds no list, starts a background query built from LKFilter and
' returns Nothing. LoadLookupItemsAsync then fills VMLK and either auto-selects an item or raises
' a change notice for VMFilteredLK, so bound views read it again. FilterChanged clears VMLK, which
' makes the next read query again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class LKPaymentScheduleLineViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Backing store for VMLK; the setter moves the CollectionChanged handler whenever it is
    ''' replaced.
    ''' </summary>
    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleLineViewModel)


    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKPaymentScheduleLineViewModel)
        Get
            Try
                If Me.VMLK Is Nothing Then
                    If (Me.GettingData) Then
                        Return Nothing
                    End If
                    'Load the linked List in background
                    System.Threading.Tasks.Task.Run(Async Function()
                                                        ' A 36-character filter with a hyphen at index 8 has
                                                        ' the textual GUID layout, so it is matched exactly
                                                        ' as an ID, lower-cased, instead of as a name
                                                        ' prefix.
                                                        If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                                            Await Me.LoadLookupItemsAsync("PaymentScheduleLine = '" + Me.LKFilter.ToLower.Replace("'", "''") + "'")
                                                            Return
                                                        End If
                                                        ' When LoadLargeTableLKRecordsAsync returns False, a
                                                        ' prefix search runs only for filters of three or
                                                        ' more characters; doubling quotes turns O'Br into
                                                        ' PaymentSchedule like 'O''Br%'.
                                                        If (Not Await Me.LoadLargeTableLKRecordsAsync) Then
                                                            If (Me.LKFilter.Length >= 3) Then
                                                                Await Me.LoadLookupItemsAsync("PaymentSchedule like '" + Me.LKFilter.Replace("'", "''") + "%'")
                                                            End If
                                                        End If

                                                        Me.GettingData = False
                                                    End Function)

                    Return Nothing
                End If
                ' A list from the base class's GetFilteredLKList takes precedence; otherwise at
                ' most LookupTakeNo rows are returned, with archived rows dropped unless
                ' IncludeArchive is set.
                Dim l As IEnumerable(Of LKPaymentScheduleLineViewModel) = Me.GetFilteredLKList()
                If l IsNot Nothing Then Return l
                If (XperiosViewModel.IncludeArchive) Then
                    Return Me.VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                Return Me.VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                ' Any failure while building the list yields Nothing, the same as a list that is
                ' not yet loaded.
                Return Nothing
            End Try
        End Get
    End Property

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        ' Loads nothing and returns an empty reply context.
        Dim l_rc As ServerReplyContext = Await Task.FromResult(New ServerReplyContext)

        Return l_rc
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim l_rc As ServerLKModelListReplyContext(Of LKPaymentScheduleLineModel) = Await (New PaymentScheduleLineProxy).PaymentScheduleLineLookupAsync(Predicate)
        ' A failed query still leaves an empty, non-null collection, so the getter does not start
        ' another query.
        If Not l_rc.Success Then
            Me.VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleLineViewModel)
        Else
            Me.VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleLineViewModel)
            For Each l_lkp As LKPaymentScheduleLineModel In l_rc.ModelList
                ' Each row keeps a reference back to this collection through ParentCollection.
                Me.VMLK.Add(New LKPaymentScheduleLineViewModel() With {.LKPaymentScheduleLineModel = l_lkp, .ParentCollection = Me})
            Next
        End If
        'Try to change the selected item to the first item

        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            ' Index -1 selects the first visible, non-archived row.
            Await SetSelectedAsync(-1)
        Else
            Me.RaisePropertyChanged("VMFilteredLK")
        End If
        Return l_rc
    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            ' FirstOrDefault passes Nothing when no row is shown and unarchived.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' ElementAtOrDefault passes Nothing for an index beyond the filtered list.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Property VMLK() As System.Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleLineViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKPaymentScheduleLineViewModel))
            ' The handler is removed from the old collection before the swap, so the old list no
            ' longer calls into this object.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property

    ''' <summary>
    ''' This method may be called after Inserting or Updating a record.
    ''' </summary>
    ''' <param name="ID"></param>
    ''' <remarks>It refreshes the list entry of the modified record.</remarks>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        If Me.VMLK Is Nothing Then Return
        ' Only a row already in the loaded list is refreshed; an unknown ID is ignored.
        Dim l_x As LKPaymentScheduleLineViewModel = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If l_x IsNot Nothing Then l_x.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of VMFilteredLK query again with the current
        ' filter.
        Me.VMLK = Nothing
    End Sub

End Class
