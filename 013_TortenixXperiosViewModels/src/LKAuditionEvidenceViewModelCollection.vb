' Holds audition evidence lookup items and loads them lazily on the first read of VMFilteredLK.
' That read starts a background load and returns Nothing. The load replaces VMLK and then either
' auto-selects an item or raises a change notice for VMFilteredLK, so bound views read it again
' and get the items. FilterChanged clears VMLK so that the next read reloads with the new filter.
' GettingData stops a second load from starting while one runs.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKAuditionEvidenceViewModelCollection
    Inherits LKBaseViewModelCollection

#Region "Properties / Getter Setters"

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKAuditionEvidenceViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If GettingData Then
                        Return Nothing
                    Else
                        Me.GettingData = True
                        Task.Run(Async Function()
                                     ' A filter that is 36 characters long with a hyphen at index
                                     ' 8 is treated as a GUID and loaded by exact key in lower
                                     ' case. Single quotes are doubled to escape them in the
                                     ' predicate.
                                     If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then 'GUID
                                         Await Me.LoadLookupItemsAsync("AuditionEvidence = '" & Me.LKFilter.ToLower.Replace("'", "''") & "'")
                                         Me.GettingData = False
                                         Exit Function
                                     End If

                                     ' The prefix search runs only when
                                     ' LoadLargeTableLKRecordsAsync returns False and the filter
                                     ' has at least three characters, so a filter of "ab" loads
                                     ' nothing here.
                                     If Not Await Me.LoadLargeTableLKRecordsAsync() AndAlso Me.LKFilter.Length >= 3 Then
                                         Await Me.LoadLookupItemsAsync("AuditionApplicant like '" & Me.LKFilter.Replace("'", "''") & "%'")
                                     End If

                                     Me.GettingData = False
                                 End Function)
                        ' The caller gets Nothing while the load runs and sees items after the
                        ' change notice.
                        Return Nothing
                    End If

                End If

                ' A filtered list from the base class takes priority. Otherwise at most
                ' LookupTakeNo items are returned, with archived items left out unless
                ' IncludeArchive is set.
                Dim vmCol As IEnumerable(Of LKAuditionEvidenceViewModel) = Me.GetFilteredLKList

                If vmCol IsNot Nothing Then
                    Return vmCol
                Else
                    If XperiosViewModel.IncludeArchive = True Then
                        Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If

                End If

            Catch ex As Exception
                ' Any exception while building the list gives Nothing instead of throwing to the
                ' binding.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKAuditionEvidenceViewModel)
    Public Property VMLK As ObservableCollection(Of LKAuditionEvidenceViewModel)
        Set(value As ObservableCollection(Of LKAuditionEvidenceViewModel))
            ' The handler moves from the old collection to the new one, so the old collection
            ' stops calling ListChanged.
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

#End Region

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' This does nothing when VMLK is Nothing or no item has that ID.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")

    End Sub

    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

#Region "MVVM Standard Methods"

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim res As ServerLKModelListReplyContext(Of LKAuditionEvidenceModel) = Await (New AuditionEvidenceProxy).AuditionEvidenceLookupAsync(Predicate)

        If res.Success = False Then
            ' A failed reply still sets an empty collection, so VMLK is not Nothing afterwards and
            ' the getter does not start another load.
            VMLK = New ObservableCollection(Of LKAuditionEvidenceViewModel)
        Else
            VMLK = New ObservableCollection(Of LKAuditionEvidenceViewModel)

            For Each mod1 As LKAuditionEvidenceModel In res.ModelList
                VMLK.Add(New LKAuditionEvidenceViewModel With {.LKAuditionEvidenceModel = mod1, .ParentCollection = Me})
            Next
        End If

        If Me.AutoSelect = True AndAlso VMLK.Count > 0 Then
            Await Me.SetSelectedAsync(-1)

        Else
            RaisePropertyChanged("VMFilteredLK")
        End If

        Return res
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        ' An index of -1 selects the first shown, non-archived item in the filtered list. Any
        ' other value indexes the filtered list directly.
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function
#End Region

End Class
