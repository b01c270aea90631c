' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ResourceAssignmentViewModel

    Public Property ContactID_ContactLK As LKContactViewModel
        Get
            Return m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ContactID as it is.
            m_ContactID_ContactLK = value
            If m_ContactID_ContactLK IsNot Nothing AndAlso (ContactID Is Nothing OrElse ContactID <> m_ContactID_ContactLK.ID) Then
                ContactID = m_ContactID_ContactLK.ID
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

    Public Property ResourceID_ResourceLK As LKResourceViewModel
        Get
            Return m_ResourceID_ResourceLK
        End Get
        Set(value As LKResourceViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceID as it is.
            m_ResourceID_ResourceLK = value
            If m_ResourceID_ResourceLK IsNot Nothing AndAlso ResourceID <> m_ResourceID_ResourceLK.ID Then
                ResourceID = m_ResourceID_ResourceLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
