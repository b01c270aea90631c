' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeacherQualificationViewModel

    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherID; otherwise the list is searched again.
            If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                m_TeacherID_TeacherLK = Nothing
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = TeacherID Then
                        m_TeacherID_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherID_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherID as it is.
            m_TeacherID_TeacherLK = value
            If m_TeacherID_TeacherLK IsNot Nothing AndAlso TeacherID <> m_TeacherID_TeacherLK.ID Then
                TeacherID = m_TeacherID_TeacherLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
