' Holds the school type lookup list and exposes a filtered, size-limited view of it for selection.
' LoadLookupItemsAsync replaces VMLK with view models built from the proxy reply, may auto-select
' the first filtered entry, and then signals that VMFilteredLK changed. VMFilteredLK applies
' LKFilter, IncludeArchive and LookupTakeNo anew on each read.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models

Public Class LKSchoolTypeViewModelCollection
     Inherits LKBaseViewModelCollection

#Region "ListAccess Methods"
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKSchoolTypeViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 is matched as a GUID against item
            ' IDs, ignoring case; this branch skips the archive and LookupTakeNo limits.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then ' look for a GUID
                Return From lk In VMLK Where lk.ID.ToString.ToLower = LKFilter.ToLower
            End If
            Try
                If VMLK Is Nothing Then Return Nothing
                Dim FilteredList As IEnumerable(Of LKSchoolTypeViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKSchoolTypeViewModel))

                ' A list from GetFilteredLKList takes precedence; otherwise entries match when
                ' their description starts with the filter, ignoring case, e.g. "pri" matches
                ' "Primary".
                If FilteredList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return From SLK In FilteredList Take XperiosViewModel.LookupTakeNo
                    Else
                        Return From SLK In FilteredList Where SLK.Archive = False Take XperiosViewModel.LookupTakeNo
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        Return From SLK In VMLK Where SLK.SchoolTypeDsc.ToLower.StartsWith(LKFilter.ToLower) Take XperiosViewModel.LookupTakeNo
                    Else
                        Return From SLK In VMLK Where SLK.SchoolTypeDsc.ToLower.StartsWith(LKFilter.ToLower) And SLK.Archive = False Take XperiosViewModel.LookupTakeNo
                    End If
                End If
            Catch ex As Exception
                ' An exception while building the query yields Nothing.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKSchoolTypeViewModel)
    Public Property VMLK As ObservableCollection(Of LKSchoolTypeViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKSchoolTypeViewModel))
            ' The handler moves with the collection, so a replaced list stops notifying this
            ' object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching ID is refreshed; no match does nothing.
        Dim VMChangedLK = (From SK In VMLK Where SK.ID = ID).FirstOrDefault
        If VMChangedLK IsNot Nothing Then VMChangedLK.LookupChanged("")
    End Sub
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Core.ServerReplyContext)
        Dim srcReply = Await (New DataProxy.SchoolTypeProxy).SchoolTypeLookupAsync(Predicate)
        If Not srcReply.Success Then
            ' A failed reply still leaves an empty, non-Nothing VMLK, and that reply is returned
            ' to the caller.
            VMLK = New ObservableCollection(Of LKSchoolTypeViewModel)
        Else
            VMLK = New ObservableCollection(Of LKSchoolTypeViewModel)
            For Each LK As LKSchoolTypeModel In srcReply.ModelList
                VMLK.Add(New LKSchoolTypeViewModel With {.LKSchoolTypeModel = LK, .ParentCollection = Me})
            Next
        End If
        If Me.AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)

        RaisePropertyChanged("VMFilteredLK")
        Return srcReply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 selects the first filtered entry, or Nothing when none match; other values
        ' index the filtered list, not VMLK.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync((From SK In VMFilteredLK).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#End Region

End Class
