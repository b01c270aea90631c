' Serves the issue lookup list, loading issue records from the server only when the filtered list
' is first read. Reading VMFilteredLK while VMLK is Nothing starts a background load and returns
' Nothing. The load fills VMLK and then raises a change notification, so bound views read the list
' again. The GettingData flag stops overlapping loads, and FilterChanged clears VMLK so the next
' read reloads.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Public Class LKIssueViewModelCollection : Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKIssueViewModel)
        Get
            Dim MyList As IEnumerable(Of LKIssueViewModel)
            Try
                If Me.VMLK Is Nothing Then
                    ' A load is already running, so no second background task is started.
                    If Me.GettingData = True Then Return Nothing
                    Me.GettingData = True
                    Task.Run(Async Function()
                                 ' Text of 36 characters with a dash at index 8 is treated as GUID
                                 ' text and matched exactly against IssueID, lowercased.
                                 If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                     ' Single quotes are doubled so the filter stays inside the
                                     ' SQL string literal.
                                     Await Me.LoadLookupItemsAsync("IssueID = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                     Me.GettingData = False
                                 Else
                                     ' If this returns False, the prefix search runs only for
                                     ' filters of at least 3 characters. For a 2-character filter
                                     ' no lookup query is issued here.
                                     If Await Me.LoadLargeTableLKRecordsAsync() = False Then
                                         If Me.LKFilter.Length >= 3 Then
                                             Await Me.LoadLookupItemsAsync("IssueSummary like '" & Me.LKFilter.Replace("'", "''") & "%'")
                                         End If
                                     End If
                                     Me.GettingData = False
                                 End If
                             End Function)
                    ' The caller gets Nothing for now, and the list arrives later through the
                    ' property change raised after loading.
                    Return Nothing
                End If
                MyList = Me.GetFilteredLKList()
                ' If GetFilteredLKList gives Nothing, the first LookupTakeNo items are returned,
                ' with archived ones left out unless IncludeArchive is set.
                If MyList Is Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return Me.VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return Me.VMLK.Where(Function(l) l.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
                Return MyList
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKIssueViewModel)
    Public Property VMLK() As System.Collections.ObjectModel.ObservableCollection(Of LKIssueViewModel)
        Set
            ' The handler is detached from the old collection before it is replaced.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = Value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.RaisePropertyChanged("VMLK")
        End Set
        Get
            Return m_vmLK
        End Get
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        'Retrieving required Item
        Dim LK As LKIssueViewModel = Me.VMLK?.Where(Function(l) l.ID = ID).FirstOrDefault
        ' Nothing happens when the list is not loaded or holds no item with this ID.
        If LK IsNot Nothing Then LK.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Because VMLK is Nothing, the next VMFilteredLK read starts a new load with the current
        ' filter.
        Me.VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ListReply As ServerLKModelListReplyContext(Of LKIssueModel) = Await New IssueProxy().IssueLookupAsync(Predicate)
        If ListReply.Success = False Then
            ' A failed reply still leaves an empty, non-Nothing collection, so reads stop starting
            ' new loads.
            Me.VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKIssueViewModel)()
        Else
            Me.VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKIssueViewModel)()
            For Each clm In ListReply.ModelList
                Me.VMLK.Add(New LKIssueViewModel With {.LKIssueModel = clm, .ParentCollection = Me})
            Next
        End If
        If Me.AutoSelect = True AndAlso Me.VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            Me.RaisePropertyChanged("VMFilteredLK")
        End If
        Return ListReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        '   Assumption given is that we are NOT setting new lookup item.
        '   Determining very first time setting index into list.
        If Index = -1 Then
            ' Index -1 picks the item whose ID equals Settings.DefaultSQLGuid. If no item matches,
            ' Nothing is passed.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK?.Where(Function(l) l.ID = Settings.DefaultSQLGuid).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

End Class
