' Holds the lookup list of event evidence view models and exposes a filtered, capped view of it
' for binding. Reading VMFilteredLK while the backing list is Nothing starts a background load,
' which builds a query from the current filter text and fills VMLK through LoadLookupItemsAsync.
' Setting VMLK moves the collection-changed handler to the new list and raises change
' notification, and FilterChanged clears it so the next read reloads. After a load, either the
' first visible non-archived item is selected or VMFilteredLK change notification is raised.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKEventEvidenceViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKEventEvidenceViewModel)
        Get
            Try
                ' A Nothing list means no data yet; the binding gets Nothing while the fetch runs,
                ' and LoadLookupItemsAsync later raises VMFilteredLK so the view reads again.
                If VMLK Is Nothing Then
                    If GettingData Then Return Nothing
                    Task.Run(Function() FirstLoadLargeTableLKRecordsAsync())
                    Return Nothing
                End If
                Dim tfi As IEnumerable(Of LKContactViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKContactViewModel))
                If tfi IsNot Nothing Then
                    Return CType(tfi, IEnumerable(Of LKEventEvidenceViewModel))
                End If
                ' At most LookupTakeNo items come back, e.g. with a limit of 50 and 200 rows only
                ' the first 50; archived rows are dropped first unless IncludeArchive is set.
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKEventEvidenceViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKEventEvidenceViewModel))
            ' Detaching from the old list keeps its changes from reaching this instance once it is
            ' replaced.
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
    Private m_vmLK As ObservableCollection(Of LKEventEvidenceViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim tfi = From fi In VMLK
                  Where fi.ID = ID
        tfi.FirstOrDefault().LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of VMFilteredLK start a fresh load with the new
        ' filter.
        VMLK = Nothing
    End Sub

    Private Async Function FirstLoadLargeTableLKRecordsAsync() As Task
        ' Filter text shaped like a GUID (36 characters, hyphen at index 8) is queried as an exact
        ' lowercase match on EventEvidence; any other filter of at least 3 characters becomes a
        ' prefix match on EventDelegate, unless the large-table load was cancelled. Single quotes
        ' are doubled to stay inside the SQL string literal.
        If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
            Await LoadLookupItemsAsync("EventEvidence = '" & LKFilter.ToLower.Replace("'", "''") & "'")
        Else
            Dim tcancelled = Await LoadLargeTableLKRecordsAsync()
            If Not tcancelled Then
                If LKFilter.Length >= 3 Then
                    Await LoadLookupItemsAsync("EventDelegate like '" & LKFilter.Replace("'", "''") & "%'")
                End If
            End If
            GettingData = False
        End If
    End Function

#Region "Server Lookup"
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        ' No initial load is done; an empty reply is returned at once.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim tRS = Await New EventEvidenceProxy().EventEvidenceLookupAsync(Predicate)

        ' A failed reply still yields an empty list, so VMFilteredLK does not keep starting loads.
        If Not tRS.Success Then
            VMLK = New ObservableCollection(Of LKEventEvidenceViewModel)
        Else
            VMLK = New ObservableCollection(Of LKEventEvidenceViewModel)
            For Each tDI In tRS.ModelList
                VMLK.Add(New LKEventEvidenceViewModel With {.LKEventEvidenceModel = tDI, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return tRS

    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 picks the first item in the filtered view that is shown and not archived.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

#End Region

End Class
