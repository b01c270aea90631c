' Keeps a lookup list of adjustment view models and fills it lazily from DLAdjustmentProxy. The
' first read of VMFilteredLK while VMLK is Nothing starts a background load and returns Nothing.
' LoadLookupItemsAsync replaces VMLK, then raises VMFilteredLK or selects an item, so bound views
' read the list again. FilterChanged clears VMLK, so the next read reloads it. SetSelectedAsync
' picks its item from the filtered view.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKDLAdjustmentViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKDLAdjustmentViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLAdjustmentViewModel)
        Get
            Try

                If VMLK Is Nothing Then
                    ' GettingData stops a second load from starting while one is running. The
                    ' Finally block resets it.
                    If GettingData Then Return Nothing
                    GettingData = True


                    Task.Run(Async Sub()
                                 Try
                                 ' A 36-character filter with a dash at index 8 is treated as a
                                 ' GUID text and matched exactly on TransID in lower case. Single
                                 ' quotes are doubled so the text stays inside the predicate's
                                 ' quotes.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("TransID = '" & LKFilter.ToLower().Replace("'", "''") & "'")
                                     Return
                                 End If
                                 ' The TransNo prefix search runs only when
                                 ' LoadLargeTableLKRecordsAsync returns False and the filter has
                                 ' at least 3 characters. For example, "AB" loads nothing here.
                                 If Not (Await LoadLargeTableLKRecordsAsync()) AndAlso LKFilter.Length >= 3 Then
                                     Await LoadLookupItemsAsync("TransNo like '" & LKFilter.Replace("'", "''") & "%'")
                                 End If
                                 Finally
                                     GettingData = False
                                 End Try
                             End Sub)
                    ' The caller gets Nothing at once, and the loaded items arrive later through
                    ' property change notifications.
                    Return Nothing
                End If

                ' A non-Nothing list from GetFilteredLKList is returned as it is, skipping the
                ' archive filter and the LookupTakeNo cap below.
                Dim xfilteredList As IEnumerable(Of LKDLAdjustmentViewModel) = GetFilteredLKList()
                If xfilteredList IsNot Nothing Then Return xfilteredList

                If XperiosViewModel.IncludeArchive() Then Return VMLK.Take(XperiosViewModel.LookupTakeNo)

                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                ' An exception gives the same Nothing as a list that has not loaded yet.
                Return Nothing
            End Try
        End Get
    End Property

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' The null-conditional operators make this do nothing when VMLK is unloaded or no item has
        ' the ID.
        VMLK?.Where(Function(x) (x.ID = ID)).FirstOrDefault?.LookupChanged("")


    End Sub
    Public Property VMLK As System.Collections.ObjectModel.ObservableCollection(Of LKDLAdjustmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKDLAdjustmentViewModel))
            ' The handler moves from the old collection to the new one, so the old collection no
            ' longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")

        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim rtn = Await New DLAdjustmentProxy().DLAdjustmentLookupAsync(Predicate)

        If rtn.Success = False Then
            ' An empty collection is still set on failure, so VMLK stops being Nothing and the
            ' getter will not start another load.
            VMLK = New ObjectModel.ObservableCollection(Of LKDLAdjustmentViewModel)
        Else
            VMLK = New ObjectModel.ObservableCollection(Of LKDLAdjustmentViewModel)

            For Each item In rtn.ModelList
                VMLK.Add(New LKDLAdjustmentViewModel() With {.LKDLAdjustmentModel = item,
                                                                            .ParentCollection = Me})

            Next

        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Needs to collect the most recent one, so index -1
            Await SetSelectedAsync(-1)    ' This should raise all the correct things

        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return rtn


    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' With -1, the first shown, non-archived item in the filtered view is selected, or Nothing
        ' if there is none.
        If Index = -1 Then
            ' Means get the most recent entry
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
            ' as opposed to being archived or something.
            Exit Function
        End If
        ' An index out of range selects Nothing through ElementAtOrDefault.
        Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))

    End Function

End Class
