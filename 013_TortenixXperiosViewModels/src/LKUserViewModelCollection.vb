' Keeps the user lookup list, fills it from a user proxy and exposes a filtered view of it.
' LoadLookupItemsAsync replaces VMLK with a new collection built from the reply, may auto-select
' an item, then raises a change notice for VMFilteredLK so bindings re-read the filter.
' VMFilteredLK matches a GUID-shaped filter by exact ID; otherwise it uses GetFilteredLKList or an
' EmailSignature prefix match, hides archived items unless IncludeArchive is set, and caps the
' result at LookupTakeNo.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKUserViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKUserViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKUserViewModel)
        Get
            ' A 36-character filter with "-" at index 8 is treated as an ID string and compared
            ' exactly with x.ID.ToString. This match ignores archive status and the take limit.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString = LKFilter)
            End If

            ' Any exception while filtering makes the getter return Nothing.
            Try

                If VMLK Is Nothing Then Return Nothing

                Dim enTemp As IEnumerable(Of LKUserViewModel) = GetFilteredLKList()
                If enTemp IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return enTemp.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return enTemp.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                    End If

                Else
                    If XperiosViewModel.IncludeArchive Then Return VMLK.Where(Function(x) x.EmailSignature.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)

                    Return VMLK.Where(Function(x) x.Archive = False AndAlso x.EmailSignature.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property VMLK() As Collections.ObjectModel.ObservableCollection(Of LKUserViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of LKUserViewModel))
            ' The handler is moved from the old collection to the new one, so only the current
            ' list stays subscribed.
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

    Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' An ID that is not in the list leaves nothing to refresh.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim Reply As ServerLKModelListReplyContext(Of LKUserModel)
        Dim DP As UserProxy = New UserProxy

        Reply = Await DP.UserLookupAsync(Predicate)

        ' A failed reply still replaces the list, with an empty one, so old items are cleared.
        If Not Reply.Success Then
            VMLK = New ObjectModel.ObservableCollection(Of LKUserViewModel)
        Else
            VMLK = New ObjectModel.ObservableCollection(Of LKUserViewModel)

            For Each BM As LKUserModel In Reply.ModelList
                VMLK.Add(New LKUserViewModel With {.LKUserModel = BM, .ParentCollection = Me})
            Next

        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' -1 selects the first non-archived item of the filtered view.
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")
        Return Reply

    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As System.Int32) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.Archive = False).FirstOrDefault)
        Else
            ' Index counts positions in VMFilteredLK, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
