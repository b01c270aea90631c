Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    'All fields for InvoiceTransID.InvoiceTransIDInvoiceTransID are declared as 'Public Readonly Visible' below...


    'All fields for LeaveReason.LeaveReasonLeaveReason are declared as 'Public Readonly Visible' below...


    ''' LKLink for the LeaveReason to LeaveReason link on LeaveReasonLeaveReason
    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    ''' <summary>
    ''' Resolves the leave reason record that matches the LeaveReason ID and caches it in
    ''' m_LeaveReason_LeaveReasonLK. The setter keeps LeaveReason in step with the record that is
    ''' assigned.
    ''' </summary>
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            ' This reads as (LeaveReason Is Nothing) = False, so lookups run only when a leave
            ' reason ID is set. With no ID the getter returns Nothing and leaves the cached item
            ' untouched.
            If LeaveReason Is Nothing = False Then
                'Lookup to the parent's ID, dependant on the relationship between LeaveReasonand the parent or by the PrimaryForeignKey column
                If ParentCollection?.ParentUpdateableViewModel Is Nothing = False AndAlso ParentCollection.ParentUpdateableViewModel.GetType = GetType(LeaveReasonViewModel) Then
                    ' Branch order matters. A parent of exactly type LeaveReasonViewModel wins
                    ' over every list lookup, and a subclass of it fails the GetType test and
                    ' falls through. This returns the parent's own item without comparing its ID
                    ' to LeaveReason and without filling the cache.
                    Return CType(ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel

                ElseIf ParentCollection Is Nothing = False AndAlso ParentCollection.LeaveReasonLK Is Nothing Then
                    ' Inside a parent collection, only the collection's list is searched and never
                    ' this object's LeaveReasonLK. If that list is missing, no record is found.
                    Return Nothing

                ElseIf ParentCollection Is Nothing AndAlso LeaveReasonLK Is Nothing Then
                    ' Outside a collection, this object's own LeaveReasonLK list is the only
                    ' source.
                    Return Nothing

                Else
                    'Test previously selected one
                    If m_LeaveReason_LeaveReasonLK Is Nothing OrElse m_LeaveReason_LeaveReasonLK.ID <> LeaveReason Then
                        m_LeaveReason_LeaveReasonLK = Nothing

                        'Perform a lookup
                        If ParentCollection Is Nothing = False Then
                            ' This search runs only when the cache is empty or holds a different
                            ' ID. A cached item is reused while its ID still equals LeaveReason.
                            ' The search is linear, and if IDs are duplicated the first matching
                            ' item wins.
                            For Each mItem In ParentCollection.LeaveReasonLK
                                If mItem.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = mItem
                                    Exit For
                                End If
                            Next
                        Else
                            For Each mItem In LeaveReasonLK
                                If mItem.ID = LeaveReason Then
                                    m_LeaveReason_LeaveReasonLK = mItem
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' Returns whatever the cache holds after the search.
                    Return m_LeaveReason_LeaveReasonLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKLeaveReasonViewModel)
            ' The cache is replaced before the ID is written. Assigning Nothing only clears the
            ' cache and leaves LeaveReason as it was, so the next read searches the list again.
            m_LeaveReason_LeaveReasonLK = value

            'Set the LeaveReason Value from the PrimaryKeyValue
            If m_LeaveReason_LeaveReasonLK Is Nothing = False AndAlso (LeaveReason <> m_LeaveReason_LeaveReasonLK.ID OrElse LeaveReason Is Nothing) Then
                ' This is also reached when LeaveReason is Nothing. There the <> comparison yields
                ' Nothing, which If does not treat as true, so the Is Nothing test is what lets a
                ' first selection write its ID. Assigning an item whose ID already matches writes
                ' nothing and raises no modified flag.
                LeaveReason = m_LeaveReason_LeaveReasonLK.ID

                ' When attached, the change is flagged on the parent collection instead of on this
                ' object.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' A display value for the LKLeaveReasonViewModel
    ''' </summary>
    ''' <returns>A display value</returns>
    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' Reading this goes through LeaveReason_LeaveReasonLK, which may search the list and
            ' update the cache.
            Return LeaveReason_LeaveReasonLK?.DisplayName
        End Get
    End Property

End Class
