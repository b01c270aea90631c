' Holds the resource repair lookup list and loads it lazily: reading VMFilteredLK while VMLK is
' Nothing starts a background server query chosen from LKFilter and returns Nothing meanwhile.
' LoadLookupItemsAsync fills VMLK from ResourceRepairProxy, then either auto-selects an item or
' raises a change for VMFilteredLK so bound views read it again. FilterChanged clears VMLK, so the
' next read queries again.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKResourceRepairViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKResourceRepairViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKResourceRepairViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then Return Nothing
                    ' Runs off the calling thread so the getter returns at once; results arrive
                    ' when LoadLookupItemsAsync sets VMLK.
                    Task.Run(Async Function()
                                 ' A 36-character filter with a dash at index 8 is treated as a
                                 ' GUID and matched exactly on ResourceRepairID, lowercased, with
                                 ' single quotes doubled.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("ResourceRepairID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                     Exit Function
                                 End If

                                 ' The ResourceID prefix query runs only when
                                 ' LoadLargeTableLKRecordsAsync returns False and the filter has
                                 ' three or more characters, for example O'Ne becomes ResourceID
                                 ' like 'O''Ne%'.
                                 If Await LoadLargeTableLKRecordsAsync() = False AndAlso LKFilter.Length >= 3 Then
                                     Await LoadLookupItemsAsync("ResourceID like '" & LKFilter.Replace("'", "''") & "%'")
                                 End If

                                 GettingData = False
                             End Function)
                    Return Nothing
                Else
                    Dim tmpList As IEnumerable(Of LKResourceRepairViewModel)

                    tmpList = GetFilteredLKList()

                    ' Returns the GetFilteredLKList result when it is not Nothing; otherwise at
                    ' most LookupTakeNo items, with archived ones dropped unless IncludeArchive is
                    ' set.
                    If tmpList IsNot Nothing Then

                        Return tmpList

                    ElseIf XperiosViewModel.IncludeArchive = True Then

                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)

                    Else

                        Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)

                    End If

                End If
            Catch ex As Exception

            End Try
            ' Reached only after a caught exception, since every other path returns earlier.
            Return Nothing
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKResourceRepairViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKResourceRepairViewModel))
            ' Moves the CollectionChanged subscription to the new collection so a replaced list no
            ' longer calls ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim tmpVM As LKResourceRepairViewModel

        ' Does nothing when VMLK is Nothing or no item has the ID.
        tmpVM = VMLK?.Where(Function(x) x.LKResourceRepairModel.ResourceRepairID = ID).FirstOrDefault

        tmpVM?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim tmpResults As ServerLKModelListReplyContext(Of LKResourceRepairModel)

        tmpResults = Await New ResourceRepairProxy().ResourceRepairLookupAsync(Predicate)

        ' A failed reply still leaves an empty, non-Nothing VMLK, so VMFilteredLK will not query
        ' again until FilterChanged runs.
        If tmpResults.Success = False Then
            VMLK = New ObservableCollection(Of LKResourceRepairViewModel)
        Else
            VMLK = New ObservableCollection(Of LKResourceRepairViewModel)

            For Each tmpItem As LKResourceRepairModel In tmpResults.ModelList
                VMLK.Add(New LKResourceRepairViewModel With {.LKResourceRepairModel = tmpItem, .ParentCollection = Me})
            Next
        End If

        If AutoSelect = True AndAlso VMLK.Count > 0 Then

            Await SetSelectedAsync(-1)

        Else

            RaisePropertyChanged("VMFilteredLK")

        End If

        Return tmpResults
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 picks the first shown, non-archived item; an out-of-range index gives Nothing.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function
End Class
