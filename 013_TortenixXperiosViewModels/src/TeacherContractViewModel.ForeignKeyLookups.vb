' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeacherContractViewModel

    Public Property TeachingContract_TeachingContractLK As LKTeachingContractViewModel
        Get
            If TeachingContractLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeachingContract; otherwise the list is searched again.
            If m_TeachingContract_TeachingContractLK Is Nothing OrElse m_TeachingContract_TeachingContractLK.ID <> TeachingContract Then
                For Each lookupItem As LKTeachingContractViewModel In TeachingContractLK
                    If lookupItem.ID = TeachingContract Then
                        m_TeachingContract_TeachingContractLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeachingContract_TeachingContractLK
        End Get
        Set(value As LKTeachingContractViewModel)
            ' Setting Nothing clears the cached entry and leaves TeachingContract as it is.
            m_TeachingContract_TeachingContractLK = value
            If m_TeachingContract_TeachingContractLK IsNot Nothing AndAlso TeachingContract <> m_TeachingContract_TeachingContractLK.ID Then
                TeachingContract = m_TeachingContract_TeachingContractLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
