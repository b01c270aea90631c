' Holds the department lookup list and exposes a filtered, size-limited view of it for pickers.
' LoadLookupItemsAsync replaces VMLK with view models built from DepartmentProxy results, then
' optionally selects the current department and announces the filtered view as changed.
' VMFilteredLK is computed on every read from VMLK and LKFilter, so it has no storage of its own
' and needs that change notice to refresh bindings.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKDepartmentViewModelCollection
    Inherits LKBaseViewModelCollection

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKDepartmentViewModel)
        Get
            ' A filter of 36 characters with a dash at index 8 is treated as a Guid string and
            ' matched exactly against IDs, skipping the archive filter and the take limit.
            If VMLK IsNot Nothing AndAlso LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.LKDepartmentModel.ID.ToString = LKFilter)
            End If

            Try
                If VMLK Is Nothing Then Return Nothing

                ' A list from GetFilteredLKList takes precedence; only when it is Nothing does the
                ' prefix match on DepartmentDsc apply.
                Dim l As IEnumerable(Of LKDepartmentViewModel) = GetFilteredLKList()
                If Not l Is Nothing Then
                    If XperiosViewModel.IncludeArchive Then
                        Return l.Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return l.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                Else
                    If XperiosViewModel.IncludeArchive Then
                        ' Case-insensitive prefix match: filter "sal" matches "Sales" and
                        ' "salaries", capped at LookupTakeNo items.
                        Return VMLK.Where(Function(x) x.DepartmentDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) Not x.Archive AndAlso x.DepartmentDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                End If
            Catch ex As Exception
                ' Any exception during filtering gives Nothing rather than a partial list.
                Return Nothing
            End Try
        End Get
    End Property

    Private m_vmLK As ObservableCollection(Of LKDepartmentViewModel)
    Public Property VMLK As ObservableCollection(Of LKDepartmentViewModel)
        Get
            Return m_vmLK
        End Get
        Set

            ' The handler is detached from the old collection before replacement so it stops
            ' raising into this object.
            If Not m_vmLK Is Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = Value
            If Not m_vmLK Is Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged

            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

#Region " Model Property Getters/Setters "

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' VMLK must already be loaded; only the first view model with this ID is told to refresh.
        Dim x As LKDepartmentViewModel = VMLK.Where(Function(z) z.LKDepartmentModel.ID = ID).FirstOrDefault
        If x IsNot Nothing Then x.LookupChanged("")
    End Sub

#End Region

#Region " Collection Proxy Load/Save "

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim ColProxy As New DepartmentProxy
        Dim SR As ServerLKModelListReplyContext(Of LKDepartmentModel) = Await ColProxy.DepartmentLookupAsync(Predicate)
        If Not SR.Success Then
            ' On failure VMLK is still replaced, with an empty collection, so bindings never keep
            ' a stale list.
            Me.VMLK = New ObservableCollection(Of LKDepartmentViewModel)
        Else
            Me.VMLK = New ObservableCollection(Of LKDepartmentViewModel)
            For Each Model As LKDepartmentModel In SR.ModelList
                ' Each view model gets this collection as ParentCollection.
                Me.VMLK.Add(New LKDepartmentViewModel With {.LKDepartmentModel = Model, .ParentCollection = Me})
            Next
        End If
        ' Index -1 selects the user's current department instead of a position.
        If AutoSelect AndAlso Me.VMLK.Count > 0 Then Await SetSelectedAsync(-1)
        RaisePropertyChanged("VMFilteredLK")
        Return SR
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            ' If the current department is not in the filtered view, FirstOrDefault passes
            ' Nothing, so nothing is selected.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK.Where(Function(z) z.LKDepartmentModel.ID = XperiosApp.Department).FirstOrDefault)
        Else
            ' Index counts positions in the filtered, size-limited view, not in VMLK.
            Await Me.SetCurrentLKViewModelAsync(Me.VMFilteredLK(Index))
        End If
    End Function

#End Region

End Class
