' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class RemissionEvidenceViewModel

    Public Property GroupMemberID_GroupMemberLK As LKGroupMemberViewModel
        Get
            Return m_GroupMemberID_GroupMemberLK
        End Get
        Set(value As LKGroupMemberViewModel)
            ' Setting Nothing clears the cached entry and leaves GroupMemberID as it is.
            m_GroupMemberID_GroupMemberLK = value
            If m_GroupMemberID_GroupMemberLK IsNot Nothing AndAlso (GroupMemberID Is Nothing OrElse GroupMemberID <> m_GroupMemberID_GroupMemberLK.ID) Then
                GroupMemberID = m_GroupMemberID_GroupMemberLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property HireID_HireLK As LKHireViewModel
        Get
            Return m_HireID_HireLK
        End Get
        Set(value As LKHireViewModel)
            ' Setting Nothing clears the cached entry and leaves HireID as it is.
            m_HireID_HireLK = value
            If m_HireID_HireLK IsNot Nothing AndAlso (HireID Is Nothing OrElse HireID <> m_HireID_HireLK.ID) Then
                HireID = m_HireID_HireLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
        Get
            Return m_TuitionApplicant_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' Setting Nothing clears the cached entry and leaves TuitionApplicant as it is.
            m_TuitionApplicant_TuitionApplicantLK = value
            If m_TuitionApplicant_TuitionApplicantLK IsNot Nothing AndAlso (TuitionApplicant Is Nothing OrElse TuitionApplicant <> m_TuitionApplicant_TuitionApplicantLK.ID) Then
                TuitionApplicant = m_TuitionApplicant_TuitionApplicantLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
