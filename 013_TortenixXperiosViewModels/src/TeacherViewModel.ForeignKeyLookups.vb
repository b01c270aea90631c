' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeacherViewModel

    Public Property Area_AreaLK As LKAreaViewModel
        Get
            If Not Area.HasValue Then Return Nothing
            If AreaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Area; otherwise the list is searched again.
            If m_Area_AreaLK Is Nothing OrElse m_Area_AreaLK.ID <> Area Then
                m_Area_AreaLK = Nothing
                For Each lookupItem As LKAreaViewModel In AreaLK
                    If lookupItem.ID = Area Then
                        m_Area_AreaLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Area_AreaLK
        End Get
        Set(value As LKAreaViewModel)
            ' Setting Nothing clears the cached entry and leaves Area as it is.
            m_Area_AreaLK = value
            If m_Area_AreaLK IsNot Nothing AndAlso (Area Is Nothing OrElse Area <> m_Area_AreaLK.ID) Then
                Area = m_Area_AreaLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Faculty_FacultyLK As LKFacultyViewModel
        Get
            If Not Faculty.HasValue Then Return Nothing
            If FacultyLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Faculty; otherwise the list is searched again.
            If m_Faculty_FacultyLK Is Nothing OrElse m_Faculty_FacultyLK.ID <> Faculty Then
                m_Faculty_FacultyLK = Nothing
                For Each lookupItem As LKFacultyViewModel In FacultyLK
                    If lookupItem.ID = Faculty Then
                        m_Faculty_FacultyLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Faculty_FacultyLK
        End Get
        Set(value As LKFacultyViewModel)
            ' Setting Nothing clears the cached entry and leaves Faculty as it is.
            m_Faculty_FacultyLK = value
            If m_Faculty_FacultyLK IsNot Nothing AndAlso (Faculty Is Nothing OrElse Faculty <> m_Faculty_FacultyLK.ID) Then
                Faculty = m_Faculty_FacultyLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property JobRole_JobRoleLK As LKJobRoleViewModel
        Get
            If Not JobRole.HasValue Then Return Nothing
            If JobRoleLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals JobRole; otherwise the list is searched again.
            If m_JobRole_JobRoleLK Is Nothing OrElse m_JobRole_JobRoleLK.ID <> JobRole Then
                m_JobRole_JobRoleLK = Nothing
                For Each lookupItem As LKJobRoleViewModel In JobRoleLK
                    If lookupItem.ID = JobRole Then
                        m_JobRole_JobRoleLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_JobRole_JobRoleLK
        End Get
        Set(value As LKJobRoleViewModel)
            ' Setting Nothing clears the cached entry and leaves JobRole as it is.
            m_JobRole_JobRoleLK = value
            If m_JobRole_JobRoleLK IsNot Nothing AndAlso (JobRole Is Nothing OrElse JobRole <> m_JobRole_JobRoleLK.ID) Then
                JobRole = m_JobRole_JobRoleLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property LineManager_TeacherLK As LKTeacherViewModel
        Get
            If Not LineManager.HasValue Then Return Nothing
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LineManager; otherwise the list is searched again.
            If m_LineManager_TeacherLK Is Nothing OrElse m_LineManager_TeacherLK.ID <> LineManager Then
                m_LineManager_TeacherLK = Nothing
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = LineManager Then
                        m_LineManager_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LineManager_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves LineManager as it is.
            m_LineManager_TeacherLK = value
            If m_LineManager_TeacherLK IsNot Nothing AndAlso (LineManager Is Nothing OrElse LineManager <> m_LineManager_TeacherLK.ID) Then
                LineManager = m_LineManager_TeacherLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
