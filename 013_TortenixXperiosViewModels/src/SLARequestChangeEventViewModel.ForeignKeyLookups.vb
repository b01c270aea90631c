' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class SLARequestChangeEventViewModel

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

    Public Property SLARequestChange_SLARequestChangeLK As LKSLARequestChangeViewModel
        Get
            If SLARequestChangeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals SLARequestChange; otherwise the list is searched again.
            If m_SLARequestChange_SLARequestChangeLK Is Nothing OrElse m_SLARequestChange_SLARequestChangeLK.ID <> SLARequestChange Then
                For Each lookupItem As LKSLARequestChangeViewModel In SLARequestChangeLK
                    If lookupItem.ID = SLARequestChange Then
                        m_SLARequestChange_SLARequestChangeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_SLARequestChange_SLARequestChangeLK
        End Get
        Set(value As LKSLARequestChangeViewModel)
            ' Setting Nothing clears the cached entry and leaves SLARequestChange as it is.
            m_SLARequestChange_SLARequestChangeLK = value
            If m_SLARequestChange_SLARequestChangeLK IsNot Nothing AndAlso SLARequestChange <> m_SLARequestChange_SLARequestChangeLK.ID Then
                SLARequestChange = m_SLARequestChange_SLARequestChangeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
