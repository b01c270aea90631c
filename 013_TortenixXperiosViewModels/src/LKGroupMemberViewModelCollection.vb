' Supplies the group member lookup list that the UI binds to, and loads it lazily. When no list is
' held, reading VMFilteredLK starts a background read. That read builds a query predicate from
' LKFilter and passes it to LoadLookupItemsAsync. The load fetches records through
' GroupMemberProxy, rebuilds VMLK, and then either auto-selects an item or raises a change notice
' so the binding reads the list again. FilterChanged clears VMLK, so the next read of the list
' triggers a fresh load.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKGroupMemberViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKGroupMemberViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGroupMemberViewModel)
        Get
            Try
                ' With no list loaded, this returns Nothing at once, and the background read fills
                ' VMLK later.
                If Me.VMLK Is Nothing Then
                    If Not Me.GettingData Then
                        Task.Run(Function() ReadAllRecordsAsync())
                    End If
                    Return Nothing
                End If
                Dim lst As IEnumerable(Of LKContactViewModel) = Me.GetFilteredLKList
                If lst IsNot Nothing Then
                    Return lst
                End If
                ' Take caps the result at LookupTakeNo items. Archived items are dropped unless
                ' IncludeArchive is set.
                If XperiosViewModel.IncludeArchive Then
                    Return Me.VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return Me.VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKGroupMemberViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKGroupMemberViewModel))
            ' The handler is moved from the old collection to the new one, so only the current
            ' collection reports changes here.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim vm = Me.VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        vm.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next read of VMFilteredLK start a reload with the new
        ' filter.
        Me.VMLK = Nothing
    End Sub
    Public Overrides Function GetHelpText(ControlName As String) As String
        Return "Start typing the first few characters of the Group name to filter this list, or type # followed by a Tag name to list any with the Tag assigned."
    End Function
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext())
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim LKReply = Await New GroupMemberProxy().GroupMemberLookupAsync(Predicate)
        If Not LKReply.Success Then
            Me.VMLK = New ObservableCollection(Of LKGroupMemberViewModel)
        Else
            ' A failed reply still leaves an empty collection rather than Nothing.
            Me.VMLK = New ObservableCollection(Of LKGroupMemberViewModel)
            For Each LKm In LKReply.ModelList
                Me.VMLK.Add(New LKGroupMemberViewModel With {.LKGroupMemberModel = LKm, .ParentCollection = Me})
            Next
        End If
        ' Auto-select raises no change notice itself; it picks the first visible item instead.
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return LKReply
    End Function
    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 means the first item that is shown and not archived, or Nothing if no item
            ' qualifies.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
            Return
        End If
        Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
    End Function
    Private Async Function ReadAllRecordsAsync() As Task
        ' A filter of 36 characters with a hyphen at offset 8 is taken as an ID. It is lowercased
        ' and matched exactly.
        If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
            Await Me.LoadLookupItemsAsync("GroupMemberID = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
            Return
        End If
        ' Otherwise, if the large-table load returns False and the filter has at least 3
        ' characters, a prefix match is used. For example, "abc" becomes GroupID like 'abc%'.
        If Not Await Me.LoadLargeTableLKRecordsAsync AndAlso Me.LKFilter.Length >= 3 Then
            Await Me.LoadLookupItemsAsync("GroupID like '" & Me.LKFilter.Replace("'", "''") & "%'")
        End If
        Me.GettingData = False
    End Function
End Class
