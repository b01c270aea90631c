' Keeps a cached pupil lookup in step with PupilID and reads display values through the lookups.
' The pupil getter starts a background load when the cache is empty or stale. The setter writes
' the lookup's ID back to PupilID. The read-only properties return False or Nothing when no lookup
' is present.
Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel

    <Core.VSEditor("tblLeaveReason", "Archive")>
    Public ReadOnly Property LeaveReason_Archive() As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Dim parentLKLeaveReason As LKLeaveReasonViewModel = Me.LeaveReason_LeaveReasonLK
            If parentLKLeaveReason Is Nothing Then Return False
            Return parentLKLeaveReason.Archive
        End Get
    End Property


    Public Property PupilID_PupilLK() As LKPupilViewModel
        Get
            If Me.PupilID.HasValue Then
                ' The load runs on another thread and is not awaited, so this call still returns
                ' the current cached value, which may be Nothing or belong to an earlier PupilID.
                If (Me.m_PupilID_PupilLK Is Nothing) OrElse ((Me.m_PupilID_PupilLK.ID <> Me.PupilID)) Then
                    Task.Run(Function() EnsurePupilID_PupilLKLoadedAsync())
                End If
            Else
                Me.m_PupilID_PupilLK = Nothing
            End If
            Return Me.m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            Me.m_PupilID_PupilLK = value
            ' Only an assignment that changes PupilID, or fills it when it was empty, marks
            ' anything modified: the owning collection when attached, otherwise this item.
            If (Not Me.m_PupilID_PupilLK Is Nothing) AndAlso ((Me.PupilID <> Me.m_PupilID_PupilLK.ID) OrElse (Not Me.PupilID.HasValue)) Then
                Me.PupilID = Me.m_PupilID_PupilLK.ID
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property [PupilID_DisplayName]() As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(" & "DisplayName" & ")"
            Dim parentLKPupil As LKPupilViewModel = Me.PupilID_PupilLK
            If parentLKPupil Is Nothing Then Return Nothing
            Return parentLKPupil.DisplayName
        End Get
    End Property

End Class
