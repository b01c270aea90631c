' Holds attachment lookup view models fetched through ContactActivityAttachmentProxy and exposes a
' filtered, capped view of them for binding. Reading VMFilteredLK while VMLK is Nothing starts a
' background load chosen by the filter text and returns Nothing. The load replaces VMLK and then
' either auto-selects an item or raises a change notice for VMFilteredLK, so bindings read it
' again. FilterChanged clears VMLK, so the next read reloads, and GettingData stops a second load
' starting while one is running.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKContactActivityAttachmentViewModelCollection
    Inherits LKBaseViewModelCollection


    Public Sub New()

    End Sub

#Region "Properties"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKContactActivityAttachmentViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    End If

                    GettingData = True
                    Task.Run(Async Function()
                                 ' A filter of 36 characters with a hyphen at index 8 is treated
                                 ' as a Guid string and matched exactly, in lower case, against
                                 ' the attachment id; single quotes are doubled before the text is
                                 ' placed in the predicate.
                                 If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                     Await LoadLookupItemsAsync("ContactActivityAttachment = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                                     GettingData = False
                                 Else
                                     ' Otherwise a prefix match on AttachmentName is loaded only
                                     ' when LoadLargeTableLKRecordsAsync returns False and the
                                     ' filter has at least 3 characters; with a shorter filter
                                     ' VMLK can stay Nothing, so the next read starts another
                                     ' attempt.
                                     If Not Await LoadLargeTableLKRecordsAsync() AndAlso LKFilter.Length >= 3 Then
                                         Await LoadLookupItemsAsync("AttachmentName like '" & LKFilter.Replace("'", "''") & "%'")
                                     End If
                                     GettingData = False
                                 End If
                             End Function)

                    Return Nothing
                Else
                    ' GetFilteredLKList takes priority; only when it returns Nothing is VMLK
                    ' capped at LookupTakeNo items, with archived items left out unless
                    ' IncludeArchive is set.
                    Dim Local As IEnumerable(Of LKContactActivityAttachmentViewModel) = GetFilteredLKList()
                    If Local IsNot Nothing Then
                        Return Local
                    End If

                    If XperiosViewModel.IncludeArchive Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If

            Catch ex As Exception
                ' Any exception is reported to the binding the same way as a list that is not
                ' loaded yet.
                Return Nothing

            End Try

        End Get
    End Property

    Public Property VMLK() As ObservableCollection(Of LKContactActivityAttachmentViewModel)
        Set(ByVal value As ObservableCollection(Of LKContactActivityAttachmentViewModel))
            ' The handler is moved from the old collection to the new one, so a replaced list no
            ' longer calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            RaisePropertyChanged("VMLK")
        End Set

        Get
            Return m_vmLK
        End Get
    End Property
    Private m_vmLK As ObservableCollection(Of LKContactActivityAttachmentViewModel)

#End Region

#Region "Events"

    Private Sub ListChanged(sender As Object,
                            e As EventArgs)
    End Sub

#End Region

#Region "Methods"

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Only the first item with a matching id is refreshed; a Nothing list or no match does
        ' nothing.
        VMLK?.Where(Function(x) x.LKContactActivityAttachmentModel.ID = ID).FirstOrDefault()?.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing   'Clears the current list so the new filter is applied
    End Sub

#End Region

#Region "Data Access"

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim Reply As ServerLKModelListReplyContext(Of LKContactActivityAttachmentModel) =
                Await New ContactActivityAttachmentProxy().ContactActivityAttachmentLookupAsync(Predicate)

        If Not Reply.Success Then
            ' A failed reply still leaves an empty list rather than Nothing, so VMFilteredLK does
            ' not start another load until the filter changes.
            VMLK = New ObservableCollection(Of LKContactActivityAttachmentViewModel)
        Else
            VMLK = New ObservableCollection(Of LKContactActivityAttachmentViewModel)
            For Each Srv As LKContactActivityAttachmentModel In Reply.ModelList
                VMLK.Add(New LKContactActivityAttachmentViewModel With {
                         .LKContactActivityAttachmentModel = Srv,
                         .ParentCollection = Me
                        })
            Next
        End If

        ' With AutoSelect on and at least one item, index -1 selects the first shown, non-archived
        ' item instead of only raising the notice.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return Reply

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(
                    Function(x) x.ShowItem And
                                Not x.Archive).FirstOrDefault)
        Else
            ' Index is a position in VMFilteredLK, after the cap and archive filter, not a
            ' position in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

#End Region

End Class
