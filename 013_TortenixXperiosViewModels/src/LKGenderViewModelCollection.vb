' Holds the gender lookup list as LKGenderViewModel items and serves a filtered, size-limited view
' of it. LoadLookupItemsAsync replaces VMLK with items built from GenderProxy, may auto-select,
' then announces VMFilteredLK. VMFilteredLK is recomputed on each read, and SetSelectedAsync
' chooses from it, so indices refer to filtered positions.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKGenderViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKGenderViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKGenderViewModel)
        Get
            ' A filter of 36 characters with a hyphen at index 8 is treated as a Guid string and
            ' matched exactly, ignoring case, against each item's ID. This branch skips both the
            ' archive rule and the LookupTakeNo limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID.ToString().Equals(LKFilter, StringComparison.OrdinalIgnoreCase))
            Else
                Try
                    If VMLK Is Nothing = True Then
                        Return Nothing
                    Else
                        ' A list from GetFilteredLKList takes precedence. Without one, the items
                        ' whose GenderDsc starts with the filter, ignoring case, are used. For
                        ' example, filter "ma" with LookupTakeNo 10 yields at most ten items, and
                        ' archived ones appear only when IncludeArchive is set.
                        Dim vmFilteredList As IEnumerable(Of LKGenderViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKGenderViewModel))
                        If vmFilteredList IsNot Nothing Then
                            If XperiosViewModel.IncludeArchive Then
                                Return vmFilteredList.Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return vmFilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        Else
                            If XperiosViewModel.IncludeArchive Then
                                Return VMLK.Where(Function(x) x.GenderDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                            Else
                                Return VMLK.Where(Function(x) x.GenderDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while filtering yields Nothing.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKGenderViewModel)
        Get
            Return Me.m_vmLK
        End Get
        Set(ByVal value As ObservableCollection(Of LKGenderViewModel))
            ' The handler is detached from the old collection before the swap, so a replaced list
            ' no longer reaches ListChanged.
            If Me.m_vmLK IsNot Nothing Then
                RemoveHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            Me.m_vmLK = value
            If Me.m_vmLK IsNot Nothing Then
                AddHandler Me.m_vmLK.CollectionChanged, AddressOf Me.ListChanged
            End If
            MyBase.RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Only the first item with the ID is refreshed; when nothing matches, nothing happens.
        Dim LKVM = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault()
        If LKVM IsNot Nothing Then LKVM.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim sc As ServerLKModelListReplyContext(Of LKGenderModel)
        sc = Await New GenderProxy().GenderLookupAsync(Predicate)

        ' Both branches install a fresh list, so a failed load leaves an empty list rather than
        ' the previous items. sc is still returned so that the caller sees the failure.
        If sc.Success = False Then
            VMLK = New ObservableCollection(Of LKGenderViewModel)
        Else
            VMLK = New ObservableCollection(Of LKGenderViewModel)
            For Each LKGenderModel As LKGenderModel In sc.ModelList
                VMLK.Add(New LKGenderViewModel() With {.LKGenderModel = LKGenderModel, .ParentCollection = Me})
            Next
        End If

        ' -1 reselects the item already flagged IsCurrent.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")
        Return sc
    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault())
        Else
            ' VB indexes an IEnumerable through ElementAtOrDefault, so an index past the filtered
            ' items passes Nothing.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function

End Class
