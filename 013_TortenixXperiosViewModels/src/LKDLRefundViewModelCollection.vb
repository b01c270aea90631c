' Keeps a lazily loaded lookup list of refund view models. Reading VMFilteredLK while VMLK is
' Nothing starts a background load through PrimeLookupAsync and returns Nothing. The load replaces
' VMLK, then either selects an item or raises a change for VMFilteredLK so bindings read it again.
' FilterChanged clears VMLK, so the next read reloads using the current filter.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class LKDLRefundViewModelCollection
    Inherits LKBaseViewModelCollection

    Public Overloads ReadOnly Property VMFilteredLK As IEnumerable(Of LKDLRefundViewModel)
        Get
            Try
                If VMLK Is Nothing Then
                    If Me.GettingData Then Return Nothing

                    ' The load is not awaited, so this read returns Nothing and the data arrives
                    ' later through change notifications.
                    Task.Run(Function() PrimeLookupAsync())
                    Return Nothing
                End If
                Dim l As IEnumerable(Of LKContactViewModel) = Me.GetFilteredLKList
                If l IsNot Nothing Then Return l
                ' Archived items are dropped unless archives are included, and the result is
                ' capped at LookupTakeNo items.
                If XperiosViewModel.IncludeArchive = True Then
                    Return VMLK.Take(XperiosViewModel.LookupTakeNo)
                End If
                Return VMLK.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Public Property VMLK As ObservableCollection(Of LKDLRefundViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKDLRefundViewModel))
            ' Detaching from the old collection before the swap stops it from still reaching
            ' ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            Me.RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private m_vmLK As ObservableCollection(Of LKDLRefundViewModel)
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' Finds the item by ID; if VMLK is Nothing or no item matches, nothing happens.
        VMLK?.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
    End Sub
    Public Overrides Sub FilterChanged()
        VMLK = Nothing
    End Sub

    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)
    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)

        Dim r = Await New DLRefundProxy().DLRefundLookupAsync(Predicate)
        ' A failed reply still leaves an empty collection rather than Nothing, so VMFilteredLK
        ' does not start another load.
        If r.Success = False Then
            VMLK = New ObservableCollection(Of LKDLRefundViewModel)
        Else
            VMLK = New ObservableCollection(Of LKDLRefundViewModel)
            For Each item In r.ModelList
                VMLK.Add(New LKDLRefundViewModel With {.LKDLRefundModel = item, .ParentCollection = Me})
            Next
        End If
        ' -1 asks SetSelectedAsync for the first visible, unarchived filtered item.
        If AutoSelect AndAlso VMLK.Count > 0 Then
            Await SetSelectedAsync(-1)
        Else
            RaisePropertyChanged("VMFilteredLK")
        End If
        Return r

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
        If Index = -1 Then
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
        Else
            ' ElementAtOrDefault gives Nothing when the index is out of range.
            Await Me.SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    Private Async Function PrimeLookupAsync() As Task

        ' A 36-character filter with "-" at index 8, such as
        ' "3f2504e0-4f89-11d3-9a0c-0305e82c3301", is matched exactly on TransID, lowercased and
        ' with single quotes doubled.
        If Me.LKFilter.Length = 36 AndAlso Me.LKFilter.Substring(8, 1) = "-" Then
            Await LoadLookupItemsAsync("TransID = '" + Me.LKFilter.ToLower.Replace("'", "''") + "'")
            Exit Function
        End If
        If Not Await LoadLargeTableLKRecordsAsync() AndAlso Me.LKFilter.Length >= 3 Then
            ' For example, "AB'C" becomes "TransNo like 'AB''C%'", a prefix match.
            Await LoadLookupItemsAsync("TransNo like '" + Me.LKFilter.Replace("'", "''") + "%'")
        End If
        Me.GettingData = False
    End Function
End Class
