' Holds the user-group right view models for a lookup and exposes a filtered, menu-ordered view of
' them. LoadLookupItemsAsync replaces the whole list with rows fetched from the server, announces
' the filtered view as changed, and can select the first eligible row. SetSelectedAsync and
' RefreshModifiedItem then address the loaded rows by position or by ID.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKUserGroupRightViewModelCollection
    Inherits LKBaseViewModelCollection

    Private m_vmLK As ObservableCollection(Of LKUserGroupRightViewModel)

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKUserGroupRightViewModel)
        Get
            ' A 36-character filter with a hyphen at position 8 that parses as a GUID is read as a record ID and
            ' matched exactly against ID. Any other filter text falls through to the full list
            ' ordered by menu name.
            Dim filterID As Guid
            ' The length and hyphen checks reject ordinary search text before any GUID parsing; a
            ' filter of "Orders" has length 6 and goes to the ordered-list path.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, filterID) Then
                ' look for a single record (ID of LK)
                Return VMLK.Where(Function(x) x.ID = filterID)
            Else
                ' Pure string search on active - ordered list
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' If the ordered list comes back Nothing the unsorted VMLK is returned; an
                    ' exception here yields Nothing instead of reaching the binding.
                    Dim colResponse As IEnumerable(Of LKUserGroupRightViewModel) = GetFilteredLKList()
                    If colResponse IsNot Nothing Then
                        Return colResponse
                    End If
                    Return VMLK
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKUserGroupRightViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKUserGroupRightViewModel))
            ' Detaching from the old collection before attaching to the new one stops a replaced
            ' list from raising ListChanged here.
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

        ' The null-conditional call makes an unknown ID a no-op; only the first row with that ID
        ' is notified.
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        Return VMLK.OrderBy(Function(x) x.MenuName)
    End Function

    Overloads Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)

        Dim retVal As ServerLKModelListReplyContext(Of LKUserGroupRightModel) = Await New UserGroupRightProxy().UserGroupRightLookupAsync(Predicate)
        If Not retVal.Success Then
            ' A failed fetch still leaves an empty list rather than Nothing, and retVal is
            ' returned so the caller sees the failure.
            VMLK = New ObservableCollection(Of LKUserGroupRightViewModel)
        Else

            VMLK = New ObservableCollection(Of LKUserGroupRightViewModel)
            For Each objElement As LKUserGroupRightModel In retVal.ModelList
                VMLK.Add(New LKUserGroupRightViewModel With {.LKUserGroupRightModel = objElement, .ParentCollection = Me})
            Next

        End If

        If AutoSelect Then

            ' select the first LK row (if any)
            If VMLK.Count > 0 Then
                ' -1 selects the first shown, non-archived row of the filtered view.
                Await SetSelectedAsync(-1)
            End If
        End If

        ' VMFilteredLK is computed from VMLK, so its change must be raised explicitly after the
        ' rebuild.
        RaisePropertyChanged("VMFilteredLK")
        Return retVal

    End Function

    Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' Other indexes are positions in the filtered, ordered view, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function

End Class
