' Holds the teacher-contract lookup list and serves a filtered, size-limited view of it for
' selection controls. LoadLookupItemsAsync replaces the whole list from the proxy, wraps each
' model in a view model that points back to this collection, optionally reselects the current
' item, and then notifies VMFilteredLK. Filtering uses the base class's filter text, archive flag
' and take limit. Selection by index always goes through the filtered view, not the full list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTeacherContractViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKTeacherContractViewModel)
        Get
            ' A 36-character filter with a hyphen at index 8 that parses as a GUID matches by ID
            ' alone, ignoring archive state and the take limit.
            Dim FilterID As Guid
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, FilterID) Then
                'GUID filter should be set when we have selected a list an want to find by GUID
                Return VMLK.Where(Function(x) x.LKTeacherContractModel.ID = FilterID)
            End If
            Try
                If VMLK Is Nothing Then Return Nothing
                ' A list from the base-class filter takes precedence, and the description prefix
                ' match below is used only when that returns Nothing.
                Dim FList As IEnumerable(Of LKTeacherContractViewModel) = GetFilteredLKList()
                If FList IsNot Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return FList.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return FList.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        ' The prefix match ignores case by lowering both sides, so a filter of
                        ' "ab" matches a description starting with "AB".
                        Return VMLK.Where(Function(x) x.TeacherContractDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.TeacherContractDsc.ToLower.StartsWith(LKFilter.ToLower) And Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any failure while building the query yields Nothing rather than an exception to
                ' the binding.
                Return Nothing
            End Try
        End Get

    End Property


    Public Property VMLK() As ObjectModel.ObservableCollection(Of LKTeacherContractViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObjectModel.ObservableCollection(Of LKTeacherContractViewModel))
            ' The CollectionChanged handler is moved from the old collection to the new one, so a
            ' replaced collection no longer calls back into this object.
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
    Private m_vmLK As ObjectModel.ObservableCollection(Of LKTeacherContractViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)

    End Sub

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        If VMLK Is Nothing Then Return
        ' Only the first item with a matching model ID is refreshed, and an unknown ID does
        ' nothing.
        Dim ModifiedItem = VMLK.Where(Function(x) x.LKTeacherContractModel.ID = ID).FirstOrDefault
        If ModifiedItem IsNot Nothing Then ModifiedItem.LookupChanged("")

    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)

        Dim dp As New TeacherContractProxy
        Dim SRM As ServerLKModelListReplyContext(Of LKTeacherContractModel) = Await dp.TeacherContractLookupAsync(Predicate)

        ' check we did not get an error
        If Not SRM.Success Then
            ' On failure the list becomes empty rather than keeping stale entries, so bindings
            ' show nothing instead of old data.
            Me.VMLK = New ObjectModel.ObservableCollection(Of LKTeacherContractViewModel)
        Else
            ' got a success, add the item to the list
            Me.VMLK = New ObjectModel.ObservableCollection(Of LKTeacherContractViewModel)
            For Each LKM In SRM.ModelList
                ' ParentCollection links each item back to this collection.
                Me.VMLK.Add(New LKTeacherContractViewModel() With {.LKTeacherContractModel = LKM, .ParentCollection = Me})
            Next
        End If
        If Me.AutoSelect AndAlso Me.VMLK.Count > 0 Then
            ' Index -1 asks SetSelectedAsync to re-find the current model in the new list, not to
            ' pick a position.
            Await Me.SetSelectedAsync(-1)

        End If
        ' The filtered view is a computed property, so this notice makes bindings re-evaluate it
        ' against the new list.
        Me.RaisePropertyChanged("VMFilteredLK")

        Return SRM

    End Function

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            ' When CurrentLKModel is Nothing, the null-propagating comparison yields Nothing,
            ' which If turns into False, so no item matches and the selection becomes Nothing.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(x) If(x.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' ElementAtOrDefault returns Nothing for an index beyond the filtered view, which
            ' clears the selection instead of throwing.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.ElementAtOrDefault(Index))
        End If


    End Function

End Class
