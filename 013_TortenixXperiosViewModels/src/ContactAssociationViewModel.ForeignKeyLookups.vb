' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ContactAssociationViewModel

    Public Property ChildContactID_ContactLK As LKContactViewModel
        Get
            Return m_ChildContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ChildContactID as it is.
            m_ChildContactID_ContactLK = value
            If m_ChildContactID_ContactLK IsNot Nothing AndAlso ChildContactID <> m_ChildContactID_ContactLK.ID Then
                ChildContactID = m_ChildContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ContactID_ContactLK As LKContactViewModel
        Get
            Return m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ContactID as it is.
            m_ContactID_ContactLK = value
            If m_ContactID_ContactLK IsNot Nothing AndAlso ContactID <> m_ContactID_ContactLK.ID Then
                ContactID = m_ContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property JobRole_JobRoleLK As LKJobRoleViewModel
        Get
            If Not JobRole.HasValue Then Return Nothing
            If JobRoleLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals JobRole; otherwise the list is searched again.
            If m_JobRole_JobRoleLK Is Nothing OrElse m_JobRole_JobRoleLK.ID <> JobRole Then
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
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Persona_PersonaLK As LKPersonaViewModel
        Get
            If Not Persona.HasValue Then Return Nothing
            If PersonaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Persona; otherwise the list is searched again.
            If m_Persona_PersonaLK Is Nothing OrElse m_Persona_PersonaLK.ID <> Persona Then
                For Each lookupItem As LKPersonaViewModel In PersonaLK
                    If lookupItem.ID = Persona Then
                        m_Persona_PersonaLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Persona_PersonaLK
        End Get
        Set(value As LKPersonaViewModel)
            ' Setting Nothing clears the cached entry and leaves Persona as it is.
            m_Persona_PersonaLK = value
            If m_Persona_PersonaLK IsNot Nothing AndAlso (Persona Is Nothing OrElse Persona <> m_Persona_PersonaLK.ID) Then
                Persona = m_Persona_PersonaLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
