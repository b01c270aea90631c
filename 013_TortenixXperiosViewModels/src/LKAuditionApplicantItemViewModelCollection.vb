' Keeps a lookup list of audition applicant items that loads itself when first read. Reading
' VMFilteredLK while VMLK is Nothing starts a background load and returns Nothing.
' LoadLookupItemsAsync fetches matching models through the proxy, wraps them in a fresh VMLK, and
' then either auto-selects an item or raises PropertyChanged for VMFilteredLK so bound views read
' the list again. FilterChanged clears VMLK, so the next read reloads with the current filter.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKAuditionApplicantItemViewModelCollection
    Inherits LKBaseViewModelCollection


    Public ReadOnly Property VMFilteredLK() As Collections.Generic.IEnumerable(Of LKAuditionApplicantItemViewModel)
        Get
            Try
                'First we check if 'VMLK' is set
                If (Me.VMLK Is Nothing) Then
                    If Me.GettingData Then
                        Return Nothing
                    Else
                        ' The task is not awaited. The getter returns Nothing at once, and the
                        ' data arrives later through the PropertyChanged raised by
                        ' LoadLookupItemsAsync.
                        Task.Run(Async Function()
                                     ' A 36-character filter with a hyphen at index 8 has the GUID
                                     ' text form, so it is looked up exactly, in lower case.
                                     ' Single quotes are doubled to keep the predicate string
                                     ' intact.
                                     If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                         Await Me.LoadLookupItemsAsync("AuditionApplicantItem = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                     Else
                                         If Not Await Me.LoadLargeTableLKRecordsAsync() Then
                                             'LKFilter may not be long enough
                                             If Me.LKFilter.Length >= 3 Then
                                                 ' For example, the filter O'Br gives
                                                 ' AuditionApplicant like 'O''Br%'. A filter shorter
                                                 ' than three characters loads nothing, and VMLK
                                                 ' stays Nothing.
                                                 Await Me.LoadLookupItemsAsync("AuditionApplicant like '" & Me.LKFilter.Replace("'", "''") & "%'")
                                             End If
                                         End If
                                         Me.GettingData = False
                                     End If
                                 End Function)
                    End If
                    Return Nothing
                End If

                'Next we check if we want only a part of the collection
                Dim tempList = Me.GetFilteredLKList()
                ' A non-null list from GetFilteredLKList takes precedence over the capped list
                ' below.
                If Not tempList Is Nothing Then
                    Return tempList
                End If

                If XperiosViewModel.IncludeArchive Then
                    Return (Me.VMLK.Take(XperiosViewModel.LookupTakeNo))
                Else
                    ' Archived items are dropped before the LookupTakeNo cap is applied, so the
                    ' cap counts only active items.
                    Return (From x In Me.VMLK Where x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                End If


            Catch ex As Exception
                ' Any exception reads the same to callers as data not yet loaded.
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK() As Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantItemViewModel))
            ' Detaching from the old collection stops it from still calling ListChanged after it
            ' is replaced.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantItemViewModel)


    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If VMLK Is Nothing Then Return
        Dim item = (From x In VMLK Where x.Id = ID).FirstOrDefault
        If Not item Is Nothing Then
            item.LookupChanged("")
        End If
    End Sub

    Public Overrides Sub FilterChanged()
        ' The next read of VMFilteredLK sees VMLK as Nothing and starts a new load.
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        ' No load happens up front; an empty reply is returned.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim replyContext = Await New AuditionApplicantItemProxy().AuditionApplicantItemLookupAsync(Predicate)

        If Not replyContext.Success Then
            ' A failed reply still sets an empty, non-Nothing VMLK, so reads stop starting new
            ' loads.
            Me.VMLK = New Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantItemViewModel)
        Else

            Me.VMLK = New Collections.ObjectModel.ObservableCollection(Of LKAuditionApplicantItemViewModel)
            For Each LK In replyContext.ModelList
                Me.VMLK.Add(New LKAuditionApplicantItemViewModel() With {.LKAuditionApplicantItemModel = LK, .ParentCollection = Me})
            Next
        End If

        ' When auto-selecting, SetSelectedAsync is relied on instead of raising VMFilteredLK here.
        If (Me.AutoSelect AndAlso Me.VMLK.Count > 0) Then
            Await Me.SetSelectedAsync(-1)
        Else
            Me.RaisePropertyChanged("VMFilteredLK")
        End If

        Return replyContext
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 picks the first item with ShowItem set that is not archived. If none
            ' exists, Nothing is passed.
            Await Me.SetCurrentLKViewModelAsync((From x In Me.VMFilteredLK Where x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            ' An out-of-range index yields Nothing rather than an exception.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
