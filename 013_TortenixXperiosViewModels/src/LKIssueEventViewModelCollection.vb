' Keeps a lookup list of issue-event view models and gives bindings a filtered, size-capped view
' of it. Reading VMFilteredLK while VMLK is null starts a background load chosen by the filter
' text and returns Nothing at once. The load replaces VMLK and then raises a change notice (or
' selects an item), so the view reads again. FilterChanged clears VMLK, so the next read reloads.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKIssueEventViewModelCollection
    Inherits LKBaseViewModelCollection
    Private m_vmLK As ObservableCollection(Of LKIssueEventViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKIssueEventViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    End If
                    Task.Run(Async Function()
                                 ' A 36-character filter with a hyphen at index 8 is taken as a
                                 ' GUID and matched exactly on IssueEventID in lower case; single
                                 ' quotes are doubled to keep the predicate literal.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("IssueEventID = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                 Else
                                     ' Otherwise the large-table loader runs first, and a prefix
                                     ' match on IssueID is requested only if it returns False and
                                     ' the filter has at least three characters, so "AB" loads
                                     ' nothing here.
                                     If Await LoadLargeTableLKRecordsAsync() = False AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("IssueID like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)
                    ' The caller gets Nothing now and sees the data after the change notice from
                    ' LoadLookupItemsAsync.
                    Return Nothing

                End If

                ' A non-null list from GetFilteredLKList wins over the archive and take rules
                ' below.
                Dim ret As IEnumerable(Of LKIssueEventViewModel) = GetFilteredLKList()
                If ret IsNot Nothing Then
                    Return ret
                End If

                ' Archived items are hidden unless IncludeArchive is set, and at most LookupTakeNo
                ' items are returned.
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                Else
                    Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)

                End If

            Catch ex As Exception
                ' Any exception gives the same Nothing as the still-loading case.
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKIssueEventViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKIssueEventViewModel))
            ' The handler moves to the new collection, so only the current list raises
            ' ListChanged.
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

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub



    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with a matching IssueEventID is told to refresh; a null VMLK or no
        ' match does nothing.
        VMLK?.Where(Function(x) x.LKIssueEventModel.IssueEventID = ID).FirstOrDefault?.LookupChanged()


    End Sub

    Public Overrides Sub FilterChanged()

        ' A null VMLK makes the next VMFilteredLK read start a fresh load.
        Me.VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ctx = Await (New DataProxy.IssueEventProxy).IssueEventLookupAsync(Predicate)
        ' A failed reply still leaves an empty, non-null list, so the getter stops starting new
        ' loads.
        If ctx.Success = False Then
            VMLK = New ObservableCollection(Of LKIssueEventViewModel)
        Else
            VMLK = New ObservableCollection(Of LKIssueEventViewModel)

            For Each iss In ctx.ModelList
                VMLK.Add(New LKIssueEventViewModel With {.LKIssueEventModel = iss, .ParentCollection = Me})
            Next
        End If
        ' With AutoSelect on and items present, an item is selected instead of VMFilteredLK being
        ' raised here.
        If AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return ctx

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' Index -1 selects the first filtered item that is shown and not archived, or Nothing
            ' if there is none.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

End Class
