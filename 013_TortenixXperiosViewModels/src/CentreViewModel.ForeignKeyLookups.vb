' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class CentreViewModel

    Public Property Area_AreaLK As LKAreaViewModel
        Get
            If Not Area.HasValue Then Return Nothing
            If AreaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Area; otherwise the list is searched again.
            If m_Area_AreaLK Is Nothing OrElse m_Area_AreaLK.ID <> Area Then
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

    Public Property Manager_TeacherLK As LKTeacherViewModel
        Get
            If Not Manager.HasValue Then Return Nothing
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Manager; otherwise the list is searched again.
            If m_Manager_TeacherLK Is Nothing OrElse m_Manager_TeacherLK.ID <> Manager Then
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = Manager Then
                        m_Manager_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Manager_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves Manager as it is.
            m_Manager_TeacherLK = value
            If m_Manager_TeacherLK IsNot Nothing AndAlso (Manager Is Nothing OrElse Manager <> m_Manager_TeacherLK.ID) Then
                Manager = m_Manager_TeacherLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Prospectus_ProspectusLK As LKProspectusViewModel
        Get
            If Not Prospectus.HasValue Then Return Nothing
            If ProspectusLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Prospectus; otherwise the list is searched again.
            If m_Prospectus_ProspectusLK Is Nothing OrElse m_Prospectus_ProspectusLK.ID <> Prospectus Then
                For Each lookupItem As LKProspectusViewModel In ProspectusLK
                    If lookupItem.ID = Prospectus Then
                        m_Prospectus_ProspectusLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Prospectus_ProspectusLK
        End Get
        Set(value As LKProspectusViewModel)
            ' Setting Nothing clears the cached entry and leaves Prospectus as it is.
            m_Prospectus_ProspectusLK = value
            If m_Prospectus_ProspectusLK IsNot Nothing AndAlso (Prospectus Is Nothing OrElse Prospectus <> m_Prospectus_ProspectusLK.ID) Then
                Prospectus = m_Prospectus_ProspectusLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
