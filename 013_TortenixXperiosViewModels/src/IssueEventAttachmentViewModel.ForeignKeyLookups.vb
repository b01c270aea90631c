' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class IssueEventAttachmentViewModel

    Public Property IssueEventID_IssueEventLK As LKIssueEventViewModel
        Get
            Return m_IssueEventID_IssueEventLK
        End Get
        Set(value As LKIssueEventViewModel)
            ' Setting Nothing clears the cached entry and leaves IssueEventID as it is.
            m_IssueEventID_IssueEventLK = value
            If m_IssueEventID_IssueEventLK IsNot Nothing AndAlso IssueEventID <> m_IssueEventID_IssueEventLK.ID Then
                IssueEventID = m_IssueEventID_IssueEventLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
