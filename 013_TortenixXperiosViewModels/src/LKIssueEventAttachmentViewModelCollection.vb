' Keeps a lazily loaded list of attachment lookup items and exposes a filtered view of it for
' binding. Reading VMFilteredLK while the list is empty starts a background load, which picks a
' query from the filter text and refills VMLK. After the load, either an item is auto-selected or
' change notification for VMFilteredLK is raised so bindings read the list again. FilterChanged
' clears VMLK so the next read reloads, and GettingData keeps a second load from starting while
' one runs.
Imports System.Collections.ObjectModel
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKIssueEventAttachmentViewModelCollection : Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKIssueEventAttachmentViewModel)
        Get
            Try
                ' No list yet: callers get Nothing now and the filled list after the load raises
                ' its notification.
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    Else
                        GettingData = True
                        Task.Run(AddressOf InitialLoadAsync)
                        Return Nothing
                    End If
                Else
                    ' Without a filtered result, the raw list is capped at LookupTakeNo items,
                    ' leaving out archived ones unless IncludeArchive is set.
                    Dim VMFOut As IEnumerable(Of LKIssueEventAttachmentViewModel) = GetFilteredLKList()
                    If VMFOut IsNot Nothing Then
                        Return VMFOut
                    Else
                        If XperiosViewModel.IncludeArchive = True Then
                            Return From l In VMLK Take XperiosViewModel.LookupTakeNo
                        Else
                            Return From l In VMLK Where l.Archive = False Take XperiosViewModel.LookupTakeNo
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

            Return Nothing
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKIssueEventAttachmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueEventAttachmentViewModel))
            ' Moves the CollectionChanged handler to the new collection so only the current one is
            ' observed.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            m_vmLK = value

            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKIssueEventAttachmentViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' No matching ID or no list leaves everything unchanged through the null-conditional
        ' calls.
        VMLK?.Where(Function(x) x.LKIssueEventAttachmentModel.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        ' Clearing the list makes the next VMFilteredLK read start a fresh load.
        VMLK = Nothing
    End Sub

    Private Async Function InitialLoadAsync() As Task
        ' A 36-character filter with "-" at index 8 is taken as a full ID and matched exactly on
        ' AttachmentID, lower-cased.
        If LKFilter.Length = 36 Then
            If LKFilter.Substring(8, 1) = "-" Then
                Await LoadLookupItemsAsync("AttachmentID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                GettingData = False
                Exit Function
            End If
        End If

        ' Prefix search runs only when the large-table load returns False and the filter has at
        ' least three characters, e.g. "o'b" becomes IssueEventID like 'o''b%'.
        If Not Await LoadLargeTableLKRecordsAsync() Then
            If LKFilter.Length >= 3 Then
                Await LoadLookupItemsAsync("IssueEventID like '" & LKFilter.Replace("'", "''") & "%'")
            End If
        End If
        GettingData = False
    End Function

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim x As New IssueEventAttachmentProxy
        Dim ServerReply = Await x.IssueEventAttachmentLookupAsync(Predicate)
        ' A failed reply still leaves an empty collection, so VMFilteredLK does not start another
        ' load.
        If ServerReply.Success = False Then
            VMLK = New ObservableCollection(Of LKIssueEventAttachmentViewModel)
        Else
            VMLK = New ObservableCollection(Of LKIssueEventAttachmentViewModel)
            For Each m In ServerReply.ModelList
                VMLK.Add(New LKIssueEventAttachmentViewModel With {.LKIssueEventAttachmentModel = m, .ParentCollection = Me})
            Next
        End If
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return ServerReply
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' Index -1 selects the first shown, non-archived item of the filtered view.
            Await SetCurrentLKViewModelAsync(VMFilteredLK?.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
End Class
