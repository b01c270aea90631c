' Provides a lazily loaded lookup list of audition applicant time slot view models for selection
' controls. Reading VMFilteredLK while VMLK is Nothing starts a background load and returns
' Nothing. LoadLookupItemsAsync then fills VMLK through the proxy and either auto-selects or
' raises a change notice so bindings read VMFilteredLK again. FilterChanged clears VMLK, so the
' next read reloads.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAuditionApplicantTimeSlotViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAuditionApplicantTimeSlotViewModel)
        Get

            Try

                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    End If
                    ' The load is not awaited, so the getter returns Nothing at once and the items
                    ' appear only after the change notice.
                    Task.Run(
                Async Function() As Task

                    ' Nutzt vorhandenen LKFilter (GUID) aus dem Service. Wenn dieser gesetzt ist, wird er als Massstab für die gesuchte LK heran gezogen.
                    If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                        ' A 36-character filter with a hyphen after eight characters matches the
                        ' GUID text layout. It is lowercased, and its quotes are doubled to fit
                        ' inside the quoted predicate.
                        Await LoadLookupItemsAsync("AuditionApplicantTimeSlot = '" & LKFilter.ToLower.Replace("'", "''") & "'")
                        Return
                    End If

                    ' The prefix search runs only when LoadLargeTableLKRecordsAsync returns False
                    ' and the filter has at least three characters. For example, "Mo" skips the
                    ' search, while "Mon" queries AuditionTimeSlot like 'Mon%'.
                    If Not (Await LoadLargeTableLKRecordsAsync() OrElse LKFilter.Length < 3) Then
                        Await LoadLookupItemsAsync("AuditionTimeSlot like '" & LKFilter.Replace("'", "''") & "%'")
                    End If
                    GettingData = False
                End Function)
                    Return Nothing
                End If

                Dim lk As IEnumerable(Of LKContactViewModel)
                ' A non-Nothing result from GetFilteredLKList takes precedence. Otherwise the list
                ' is cut to LookupTakeNo items, and archived ones are left out unless
                ' IncludeArchive is set.
                lk = GetFilteredLKList()
                If lk IsNot Nothing Then
                    Return lk
                End If
                If XperiosViewModel.IncludeArchive Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                Return VMLK.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)

            Catch ex As Exception
                Return Nothing
            End Try

        End Get

    End Property

    Private m_vmLK As ObservableCollection(Of LKAuditionApplicantTimeSlotViewModel)
    Public Property VMLK As ObservableCollection(Of LKAuditionApplicantTimeSlotViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKAuditionApplicantTimeSlotViewModel))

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

        VMLK.Where(Function(x) x.LKAuditionApplicantTimeSlotModel.ID = ID).FirstOrDefault.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim LR As ServerLKModelListReplyContext(Of LKAuditionApplicantTimeSlotModel) = Await New AuditionApplicantTimeSlotProxy().AuditionApplicantTimeSlotLookupAsync(Predicate)

        ' A failed reply still yields an empty collection rather than Nothing, so the next read of
        ' VMFilteredLK does not start another load.
        If Not LR.Success Then
            VMLK = New ObservableCollection(Of LKAuditionApplicantTimeSlotViewModel)
        Else
            VMLK = New ObservableCollection(Of LKAuditionApplicantTimeSlotViewModel)
            For Each mpl As LKAuditionApplicantTimeSlotModel In LR.ModelList
                VMLK.Add(New LKAuditionApplicantTimeSlotViewModel With {
                    .LKAuditionApplicantTimeSlotModel = mpl,
                    .ParentCollection = Me
                })
            Next
        End If

        ' With AutoSelect, selecting index -1 also covers the change notice through VMFilteredLK.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return LR

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' Index -1 picks the first filtered item that is shown and not archived. Any other index
        ' picks that position, or Nothing when out of range.
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem And Not x.Archive).FirstOrDefault)
        Else
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

End Class
