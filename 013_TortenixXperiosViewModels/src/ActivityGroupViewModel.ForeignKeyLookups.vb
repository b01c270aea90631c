' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ActivityGroupViewModel

    Public Property Faculty_FacultyLK As LKFacultyViewModel
        Get
            If Not Faculty.HasValue Then Return Nothing
            If FacultyLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Faculty; otherwise the list is searched again.
            If m_Faculty_FacultyLK Is Nothing OrElse m_Faculty_FacultyLK.ID <> Faculty Then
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

    Public Property TeacherActivityType_TeacherActivityTypeLK As LKTeacherActivityTypeViewModel
        Get
            If TeacherActivityTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherActivityType; otherwise the list is searched again.
            If m_TeacherActivityType_TeacherActivityTypeLK Is Nothing OrElse m_TeacherActivityType_TeacherActivityTypeLK.ID <> TeacherActivityType Then
                For Each lookupItem As LKTeacherActivityTypeViewModel In TeacherActivityTypeLK
                    If lookupItem.ID = TeacherActivityType Then
                        m_TeacherActivityType_TeacherActivityTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherActivityType_TeacherActivityTypeLK
        End Get
        Set(value As LKTeacherActivityTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherActivityType as it is.
            m_TeacherActivityType_TeacherActivityTypeLK = value
            If m_TeacherActivityType_TeacherActivityTypeLK IsNot Nothing AndAlso TeacherActivityType <> m_TeacherActivityType_TeacherActivityTypeLK.ID Then
                TeacherActivityType = m_TeacherActivityType_TeacherActivityTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
