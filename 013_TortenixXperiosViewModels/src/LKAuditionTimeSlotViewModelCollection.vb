' Holds the audition time slot lookup items for a view and loads them on demand through
' AuditionTimeSlotProxy. Reading VMFilteredLK while VMLK is Nothing starts a background load and
' returns Nothing. The load builds the view models, assigns VMLK, then either auto-selects an item
' or raises a change for VMFilteredLK so bindings read it again. FilterChanged clears VMLK, so the
' next read queries again with the current LKFilter.
Imports Tortenix.Xperios.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Public Class LKAuditionTimeSlotViewModelCollection : Inherits LKBaseViewModelCollection


    Private m_vmLK As ObservableCollection(Of LKAuditionTimeSlotViewModel)
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAuditionTimeSlotViewModel)
        Get
            ' Any exception while building the list yields Nothing, the same value returned while
            ' loading.
            Try
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    Else
                        ' Set before the task starts so reads made during the query return Nothing
                        ' without queuing another load.
                        GettingData = True
                        Task.Run(Async Function()
                                     ' A 36-character filter with a hyphen at index 8 is treated
                                     ' as a hyphenated Guid string and matched exactly on
                                     ' AuditionTimeSlot after lowercasing; single quotes are
                                     ' doubled to stay inside the literal.
                                     If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                                         Await LoadLookupItemsAsync("AuditionTimeSlot = '" & LKFilter.ToLower().Replace("'", "''") & "'")
                                         GettingData = False
                                     Else
                                         ' The large-table loader runs first; only if it returns
                                         ' False and the filter has three or more characters is a
                                         ' prefix match run, so "O'Br" becomes Audition like
                                         ' 'O''Br%' while "Jo" loads nothing here.
                                         If Not Await LoadLargeTableLKRecordsAsync() AndAlso LKFilter.Length >= 3 Then
                                             Await LoadLookupItemsAsync("Audition like '" & LKFilter.Replace("'", "''") & "%'")
                                         End If
                                         GettingData = False
                                     End If
                                 End Function)
                    End If

                    ' The list reaches bindings later through the notifications raised by
                    ' LoadLookupItemsAsync.
                    Return Nothing
                Else
                    Dim FilteredList As IEnumerable(Of LKAuditionTimeSlotViewModel) = GetFilteredLKList()
                    If FilteredList IsNot Nothing Then
                        Return FilteredList
                    Else
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKAuditionTimeSlotViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionTimeSlotViewModel))
            ' Moving the handler keeps a replaced collection from still reporting changes.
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
        If VMLK Is Nothing Then Return
        Dim t As LKAuditionTimeSlotViewModel = VMLK.Where(Function(lk) lk.ID = ID).FirstOrDefault
        If t IsNot Nothing Then
            t.LookupChanged("")
        End If
    End Sub

    Public Overrides Sub FilterChanged()
        ' The next read of VMFilteredLK then starts a fresh query.
        VMLK = Nothing
    End Sub


    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        ' Nothing is fetched here; loading waits for the first read of VMFilteredLK.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function


    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Reply As ServerLKModelListReplyContext(Of LKAuditionTimeSlotModel) = Await New AuditionTimeSlotProxy().AuditionTimeSlotLookupAsync(Predicate)
        ' A failed reply still leaves an empty collection rather than Nothing, so reads stop
        ' triggering loads until the filter changes.
        If Not Reply.Success Then
            VMLK = New ObservableCollection(Of LKAuditionTimeSlotViewModel)
        Else
            Dim NewList As New ObservableCollection(Of LKAuditionTimeSlotViewModel)

            For Each LK As LKAuditionTimeSlotModel In Reply.ModelList
                NewList.Add(New LKAuditionTimeSlotViewModel With {.LKAuditionTimeSlotModel = LK, .ParentCollection = Me})
            Next
            VMLK = NewList
        End If

        ' When auto-selection runs, it takes the place of the VMFilteredLK notification.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return Reply
    End Function


    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        ' -1 picks the first filtered item that is shown and not archived, or Nothing if none
        ' qualifies; other values index the filtered list.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If


    End Function

End Class
