Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKSchoolViewModelCollection
    Inherits LKBaseViewModelCollection


    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKSchoolViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSchoolViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    'load the large table records object
                    If Not GettingData Then
                        Task.Run(Async Function()
                                     ' A 36-character filter with a dash at index 8 is taken as a
                                     ' GUID, so only that one school is loaded by its SchoolID
                                     ' instead of searching by name.
                                     If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                         ' Single quotes are doubled so the filter text stays
                                         ' inside the quoted literal of the predicate.
                                         Await LoadLookupItemsAsync("SchoolID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                     Else
                                         Dim Loaded As Boolean = Await LoadLargeTableLKRecordsAsync()
                                         ' A name search on the server only runs for 3 or more
                                         ' characters, which keeps very short filters from loading
                                         ' large result sets.
                                         If Not Loaded AndAlso LKFilter.Length >= 3 Then
                                             Await LoadLookupItemsAsync("ContactName like '" & LKFilter.Replace("'", "''") & "%'")
                                         End If
                                         GettingData = False
                                     End If
                                 End Function)
                    End If

                    ' The getter returns Nothing while the load runs in the background.
                    ' LoadLookupItemsAsync later raises VMFilteredLK so bindings read the list
                    ' again.
                    Return Nothing
                Else
                    'First check if the "directry" can resolve it otherwise we need to do a full table search
                    Dim LookupList As IEnumerable(Of LKSchoolViewModel) = GetFilteredLKList()

                    'if a lookup list was created then we have exaclty what we need to see and we can
                    'just return that
                    If LookupList IsNot Nothing Then Return LookupList


                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any error in filtering gives Nothing rather than throwing from the getter.
                Return Nothing
            End Try
        End Get
    End Property

#Region "Public Interface Methods"

    Public Property VMLK As Collections.ObjectModel.ObservableCollection(Of LKSchoolViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As Collections.ObjectModel.ObservableCollection(Of LKSchoolViewModel))
            ' The old collection is unhooked before being replaced, so its changes no longer reach
            ' ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' When triggered the lookup list becomes invalid and so will
    ''' make xrequest to get updated info
    ''' </summary>
    Public Overrides Sub FilterChanged()
        ' Clearing VMLK makes the next read of VMFilteredLK fetch fresh data from the server.
        VMLK = Nothing
    End Sub

    ''' <summary>
    ''' Returns a filted list based on the check done on the lookupfilter
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)

        Dim Source As IEnumerable(Of LKSchoolViewModel) = If(XperiosViewModel.IncludeArchive, VMLK.AsEnumerable(), VMLK.Where(Function(x) x.Archive = False))

        'if it contains an @ then its and email address that is being searched
        If LKFilter.Contains("@") Then
            Return Source.Where(Function(x) x.Email.ToLower.Contains(LKFilter.ToLower) Or x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
        ElseIf Not Text.RegularExpressions.Regex.IsMatch(LKFilter, "[a-zA-Z]+") And LKFilter.Length > 5 Then
            'this is used to filter on the phone number or the DfE number

            Return Source.Where(Function(x) x.LandLine1.Replace(" ", "").ToLower.StartsWith(LKFilter.Replace(" ", "")) Or x.DFENumber.Replace(" ", "").ToLower.StartsWith(LKFilter.Replace(" ", ""))).Take(XperiosViewModel.LookupTakeNo)
        Else
            Dim LKList = Source.Where(Function(x) x.ContactName.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
            Return LKList
        End If
    End Function

    ''' <summary>
    ''' Used in the LKRecord Window to load lookup lists that fall within a filter condition
    ''' </summary>
    ''' <param name="Predicate"></param>
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim schlLKList = Await New DataProxy.SchoolProxy().SchoolLookupAsync(Predicate)

        If schlLKList.Success Then

            VMLK = New ObjectModel.ObservableCollection(Of LKSchoolViewModel)

            For Each schlLK As LKSchoolModel In schlLKList.ModelList
                VMLK.Add(New LKSchoolViewModel With {.LKSchoolModel = schlLK, .ParentCollection = Me})
            Next
        Else
            ' A failed load still sets an empty list, not Nothing, so the next read of
            ' VMFilteredLK does not start another load and the Count check below does not fail.
            VMLK = New ObjectModel.ObservableCollection(Of LKSchoolViewModel)
        End If

        ' When auto-selecting, -1 picks the first filtered entry already flagged IsSelected.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return schlLKList

    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    ''' <summary>
    ''' Used to update the state of the Lookup object in the current list
    ''' </summary>
    ''' <param name="ID"></param>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

#End Region
End Class
