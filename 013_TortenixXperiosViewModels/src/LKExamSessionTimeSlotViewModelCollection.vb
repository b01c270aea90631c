' Keeps a lookup list of exam-session time slot view models and exposes a filtered, size-capped
' view of it for binding. Reading VMFilteredLK while VMLK is Nothing starts a background load and
' returns Nothing. The load fills VMLK through LoadLookupItemsAsync, which then either
' auto-selects an item or raises a change notice so bindings read VMFilteredLK again.
' FilterChanged clears VMLK, so the next read loads again using the new filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

Public Class LKExamSessionTimeSlotViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKExamSessionTimeSlotViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExamSessionTimeSlotViewModel)
        Get
            Try

                If VMLK Is Nothing Then
                    If GettingData = True Then
                        Return Nothing
                    Else
                        Task.Run(Async Function()
                                     ' A 36-character filter with a hyphen at index 8 is taken as
                                     ' a GUID string, for example
                                     ' "1b4e28ba-2fa1-11d2-883f-0016d3cca427", and matched exactly
                                     ' in lower case. Any other filter becomes a prefix match on
                                     ' ExamSession. Single quotes are doubled so the predicate's
                                     ' string literal stays well-formed.
                                     If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
                                         Await LoadLookupItemsAsync("ExamSessionTimeSlot = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                     Else
                                         ' The prefix search runs only when
                                         ' LoadLargeTableLKRecordsAsync returns False and the
                                         ' filter has at least three characters.
                                         If Await LoadLargeTableLKRecordsAsync() = False AndAlso Me.LKFilter.Length >= 3 Then
                                             Await LoadLookupItemsAsync("ExamSession like '" & Me.LKFilter.Replace("'", "''") & "%'")
                                         End If
                                         GettingData = False
                                     End If
                                 End Function)
                        ' The caller gets Nothing now and the loaded items later, through the
                        ' VMFilteredLK change notice.
                        Return Nothing
                    End If
                Else
                    ' A non-Nothing result from GetFilteredLKList takes priority; otherwise the
                    ' archive setting and the LookupTakeNo cap decide what is shown.
                    Dim lFilteredList As IEnumerable(Of LKExamSessionTimeSlotViewModel) = GetFilteredLKList()
                    If lFilteredList IsNot Nothing Then Return lFilteredList
                    If XperiosViewModel.IncludeArchive = True Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If


            Catch ex As Exception
                ' Any exception while building the view yields Nothing instead of reaching the
                ' binding.
                Return Nothing
            End Try
        End Get

    End Property

    Public Property VMLK As ObservableCollection(Of LKExamSessionTimeSlotViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKExamSessionTimeSlotViewModel))
            ' The handler moves from the old collection to the new one, so only the current list
            ' raises ListChanged.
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
        Dim lModifiedItem = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        ' An ID that is not in the list is ignored.
        If lModifiedItem IsNot Nothing Then lModifiedItem.LookupChanged("")
    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)


        Dim lRec = Await (New ExamSessionTimeSlotProxy).ExamSessionTimeSlotLookupAsync(Predicate)
        ' A failed reply still leaves an empty, non-Nothing collection, so VMFilteredLK stops
        ' starting loads; the reply is returned for the caller to check.
        If lRec.Success = False Then
            VMLK = New ObservableCollection(Of LKExamSessionTimeSlotViewModel)
        Else
            VMLK = New ObservableCollection(Of LKExamSessionTimeSlotViewModel)
            For Each lItem In lRec.ModelList
                VMLK.Add(New LKExamSessionTimeSlotViewModel() With {.LKExamSessionTimeSlotModel = lItem, .ParentCollection = Me})
            Next
        End If

        If Me.AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return lRec
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task


        Dim lSelectedLK As LKExamSessionTimeSlotViewModel
        ' Index -1 picks the first shown, non-archived item in the filtered view, which may be
        ' Nothing; any other index is a position in VMFilteredLK.
        If Index = -1 Then
            lSelectedLK = VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
        Else
            lSelectedLK = VMFilteredLK(Index)
        End If

        Await SetCurrentLKViewModelAsync(lSelectedLK)

    End Function

End Class
