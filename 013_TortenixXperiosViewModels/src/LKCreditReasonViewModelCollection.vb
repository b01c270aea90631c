' Holds the credit-reason view models for a lookup list and serves the subset the view shows.
' LoadLookupItemsAsync rebuilds VMLK from CreditReasonProxy, may select the current item, then
' notifies VMFilteredLK. VMFilteredLK treats an ID-shaped LKFilter as an exact ID match. Otherwise
' it uses either the base class's filtered list or a description prefix match, drops archived
' items unless IncludeArchive is set, and caps the result at LookupTakeNo. RefreshModifiedItem
' searches VMLK, while SetSelectedAsync picks from the filtered view.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKCreditReasonViewModelCollection : Inherits LKBaseViewModelCollection

    Public Overrides Async Function LoadLookupItemsAsync(Optional ByVal Predicate As String = "") As Task(Of ServerReplyContext)
        Dim sReply As ServerLKModelListReplyContext(Of LKCreditReasonModel) = Await New CreditReasonProxy().CreditReasonLookupAsync(Predicate)
        ' A failed load still replaces VMLK with an empty collection rather than Nothing, so
        ' callers see Count 0. The failed reply is still returned at the end.
        If sReply.Success = False Then
            VMLK = New ObservableCollection(Of LKCreditReasonViewModel)
        Else
            VMLK = New ObservableCollection(Of LKCreditReasonViewModel)
            For Each mVM As LKCreditReasonModel In sReply.ModelList
                ' Each item gets this collection as ParentCollection when it is created.
                VMLK.Add(New LKCreditReasonViewModel() With {.LKCreditReasonModel = mVM, .ParentCollection = Me})
            Next
        End If

        If AutoSelect AndAlso VMLK.Count > 0 Then
            ' Index -1 selects the item flagged IsCurrent within the filtered view, not the first
            ' item.
            Await SetSelectedAsync(-1)
        End If

        RaisePropertyChanged("VMFilteredLK")
        Return sReply
    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
        Dim vmModel As LKCreditReasonViewModel

        ' Matches on ID across the full VMLK list, ignoring the filter. An unknown ID does
        ' nothing.
        vmModel = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If vmModel IsNot Nothing Then vmModel.LookupChanged("")
    End Sub

    Private m_vmLK As ObservableCollection(Of LKCreditReasonViewModel)
    Public Property VMLK As ObservableCollection(Of LKCreditReasonViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As ObservableCollection(Of LKCreditReasonViewModel))
            ' The handler is detached from the outgoing collection before the swap, so a replaced
            ' list no longer calls back into this object.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    Private Sub ListChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.IsCurrent).FirstOrDefault)
        Else
            ' The index is a position within VMFilteredLK. An out-of-range index passes Nothing,
            ' because ElementAtOrDefault does not throw.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
        End If
    End Function

    'filtered lists

    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKCreditReasonViewModel)
        Get
            ' Thirty-six characters with a hyphen at index 8 is the standard Guid.ToString layout.
            ' A filter set to an item's ID returns just that item, compared case-insensitively,
            ' and skips the archive check and the cap.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                If VMLK Is Nothing Then Return Nothing
                Return VMLK.Where(Function(x) String.Equals(x.ID.ToString, LKFilter, StringComparison.OrdinalIgnoreCase))
            Else
                'no filter passed, normal operation, filter on visible fields
                Try
                    If VMLK Is Nothing Then Return Nothing

                    ' When the base class supplies a list, it replaces the prefix match entirely,
                    ' and LKFilter's text is not applied to it here.
                    Dim mfilteredList As IEnumerable(Of LKCreditReasonViewModel) = GetFilteredLKList
                    If mfilteredList IsNot Nothing Then
                        'a filtered list exists, use it instead
                        If XperiosViewModel.IncludeArchive = True Then
                            Return mfilteredList.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return mfilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                    If XperiosViewModel.IncludeArchive = True Then
                        ' Both sides are lowercased before StartsWith, so the filter "dam" matches
                        ' "Damaged goods" but not "Goods damaged".
                        Return VMLK.Where(Function(x) x.CreditReasonDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    Else
                        Return VMLK.Where(Function(x) x.Archive = False AndAlso x.CreditReasonDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If

                Catch ex As Exception
                    ' Any exception raised while building the result yields Nothing, the same
                    ' value as having no list at all.
                    Return Nothing
                End Try
            End If
        End Get
    End Property

End Class
