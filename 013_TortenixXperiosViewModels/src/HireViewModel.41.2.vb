' Resolves the hire's LeaveReason key to its LKLeaveReasonViewModel lookup entry and exposes that
' entry's display name and archive flag. The getter first takes the lookup held by a parent
' LeaveReasonViewModel. Otherwise it searches the parent collection's LeaveReasonLK list, or the
' hire's own list when it has no parent collection, and caches the match in a backing field. The
' setter copies the chosen entry's ID back into LeaveReason and marks a change. The two read-only
' properties read through the getter.
Imports Tortenix.Core.ViewModels.SystemUtilities
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Partial Public Class HireViewModel
    ''' <summary>
    ''' Cache of the last resolved entry; it is reused only while its ID still equals LeaveReason,
    ''' otherwise the list is searched again.
    ''' </summary>
    Private m_LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
    Public Property LeaveReason_LeaveReasonLK As LKLeaveReasonViewModel
        Get
            If Me.LeaveReason IsNot Nothing Then
                ' GetType Is compares exact types, so a subclass of LeaveReasonViewModel as parent
                ' falls through to the list search.
                If (Not Me.ParentCollection Is Nothing) AndAlso (Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing) AndAlso (Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(LeaveReasonViewModel)) Then
                    Return DirectCast(Me.ParentCollection.ParentUpdateableViewModel, LeaveReasonViewModel).LKLeaveReasonViewModel
                Else
                    If (Not Me.ParentCollection Is Nothing) AndAlso (Me.ParentCollection.LeaveReasonLK Is Nothing) Then Return Nothing
                    If (Me.ParentCollection Is Nothing) AndAlso (Me.LeaveReasonLK Is Nothing) Then Return Nothing
                    ' The double negative reads as "cached ID equals LeaveReason".
                    If (Not Me.m_LeaveReason_LeaveReasonLK Is Nothing) AndAlso Not (Me.m_LeaveReason_LeaveReasonLK.ID <> Me.LeaveReason) Then Return Me.m_LeaveReason_LeaveReasonLK
                    If Not Me.ParentCollection Is Nothing Then
                        ' Linear search where the first matching ID wins, so duplicate IDs resolve
                        ' to the earliest item.
                        For Each item In Me.ParentCollection.LeaveReasonLK
                            If item.ID = Me.LeaveReason Then
                                Me.m_LeaveReason_LeaveReasonLK = item
                                Exit For
                            End If
                        Next
                    Else
                        For Each item In Me.LeaveReasonLK
                            If item.ID = Me.LeaveReason Then
                                Me.m_LeaveReason_LeaveReasonLK = item
                                Exit For
                            End If
                        Next
                    End If
                    Return Me.m_LeaveReason_LeaveReasonLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKLeaveReasonViewModel)
            Me.m_LeaveReason_LeaveReasonLK = value
            If Not Me.m_LeaveReason_LeaveReasonLK Is Nothing Then
                If (Me.LeaveReason <> Me.m_LeaveReason_LeaveReasonLK.ID) OrElse (Me.LeaveReason Is Nothing) Then
                    Me.LeaveReason = Me.m_LeaveReason_LeaveReasonLK.ID
                    ' An attached hire flags its parent collection as modified instead of itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property LeaveReason_DisplayName As String
        Get
            ' Designers get fixed placeholder values without resolving the lookup.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Dim leavereason_leavereasonlk1 = Me.LeaveReason_LeaveReasonLK
            If leavereason_leavereasonlk1 Is Nothing Then Return Nothing
            Return leavereason_leavereasonlk1.DisplayName
        End Get
    End Property
    <VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim leavereason_leavereasonlk2_15 = Me.LeaveReason_LeaveReasonLK
            ' An unresolved lookup reads as not archived.
            If leavereason_leavereasonlk2_15 Is Nothing Then Return False
            Return leavereason_leavereasonlk2_15.Archive
        End Get
    End Property
End Class
