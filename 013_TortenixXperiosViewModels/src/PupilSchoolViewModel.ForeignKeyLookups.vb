' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class PupilSchoolViewModel

    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            ' Setting Nothing clears the cached entry and leaves PupilID as it is.
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing AndAlso PupilID <> m_PupilID_PupilLK.ID Then
                PupilID = m_PupilID_PupilLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property SchoolID_SchoolLK As LKSchoolViewModel
        Get
            Return m_SchoolID_SchoolLK
        End Get
        Set(value As LKSchoolViewModel)
            ' Setting Nothing clears the cached entry and leaves SchoolID as it is.
            m_SchoolID_SchoolLK = value
            If m_SchoolID_SchoolLK IsNot Nothing AndAlso (SchoolID Is Nothing OrElse SchoolID <> m_SchoolID_SchoolLK.ID) Then
                SchoolID = m_SchoolID_SchoolLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SchoolID_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            Else
                ' Nothing when no lookup entry is linked or loaded.
                Return SchoolID_SchoolLK?.DisplayName
            End If
        End Get
    End Property

End Class
