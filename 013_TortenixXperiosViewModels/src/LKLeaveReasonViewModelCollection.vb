' Loads leave-reason lookup items through a proxy, wraps each one in a view model, exposes a
' filtered view of them and picks a current item. LoadLookupItemsAsync replaces VMLK with a new
' collection and then raises a change notice for VMFilteredLK so that bound views read the filter
' again. VMFilteredLK is worked out again on each read from LKFilter, VMLK and the
' XperiosViewModel settings. SetSelectedAsync reads that filtered result, so it depends on a load
' having filled VMLK.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKLeaveReasonViewModelCollection
    Inherits LKBaseViewModelCollection
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLeaveReasonViewModel)
        Get
            ' A 36-character filter with a dash at position 8 is treated as an ID and matched
            ' exactly, with no archive check or take limit.
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
                Return VMLK.Where(Function(x) x.ID = Guid.Parse(LKFilter))
            Else
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' When GetFilteredLKList returns a sequence, that sequence is used in place of
                    ' the prefix match below.
                    Dim lstHoliday As IEnumerable(Of LKLeaveReasonViewModel) = GetFilteredLKList()
                    If lstHoliday IsNot Nothing Then
                        If XperiosViewModel.IncludeArchive = True Then
                            Return lstHoliday.Take(XperiosViewModel.LookupTakeNo)
                        End If
                        Return lstHoliday.Where(Function(x) Not x.Archive).Take(XperiosViewModel.LookupTakeNo)
                    End If
                    If XperiosViewModel.IncludeArchive = True Then
                        ' The prefix match ignores case, so the filter "sic" matches "Sick leave".
                        ' Take caps the result at LookupTakeNo items.
                        Return VMLK.Where(Function(x) x.LeaveReasonDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                    End If
                    Return VMLK.Where(Function(x) Not x.Archive AndAlso x.LeaveReasonDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                Catch ex As Exception
                    ' Any exception here gives Nothing instead of an empty sequence.
                    Return Nothing
                End Try
            End If
        End Get
    End Property
    Public Property VMLK As ObservableCollection(Of LKLeaveReasonViewModel)
        Get
            Return m_vmLK
        End Get
        Set
            ' The handler is removed from the old collection before the swap, so the replaced
            ' collection no longer calls ListChanged.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            m_vmLK = Value
            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            RaisePropertyChanged("VMLK")
        End Set
    End Property
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    Private m_vmLK As ObservableCollection(Of LKLeaveReasonViewModel)

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
    End Sub

#Region "Load Lookups "
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim rReply = Await New LeaveReasonProxy().LeaveReasonLookupAsync(Predicate)
        With rReply
            If .Success = False Then
                ' A failed reply still leaves an empty collection, so the Count check below works.
                VMLK = New ObservableCollection(Of LKLeaveReasonViewModel)
            Else
                VMLK = New ObservableCollection(Of LKLeaveReasonViewModel)
                For Each rLK In .ModelList
                    VMLK.Add(New LKLeaveReasonViewModel With {
                                                            .LKLeaveReasonModel = rLK,
                                                            .ParentCollection = Me
                                                        })
                Next
            End If
            If AutoSelect = True AndAlso VMLK.Count > 0 Then
                ' An index of -1 selects the first item in the filtered view that is not archived.
                Await SetSelectedAsync(-1)
            End If
            RaisePropertyChanged("VMFilteredLK")
            Return rReply
        End With
    End Function
#End Region
#Region "Select "
    Public Overrides Async Function SetSelectedAsync(ByVal Index As Integer) As Task
        If Index = -1 Then
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.Archive = False).FirstOrDefault)
        Else
            ' Index is a position within the filtered sequence, not within VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If
    End Function
#End Region
End Class
