' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class IssueEventViewModel

    Public Property IssueID_IssueLK As LKIssueViewModel
        Get
            Return m_IssueID_IssueLK
        End Get
        Set(value As LKIssueViewModel)
            ' Setting Nothing clears the cached entry and leaves IssueID as it is.
            m_IssueID_IssueLK = value
            If m_IssueID_IssueLK IsNot Nothing AndAlso IssueID <> m_IssueID_IssueLK.ID Then
                IssueID = m_IssueID_IssueLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
