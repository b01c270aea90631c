' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeachingContractYearAllowanceViewModel

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If AcademicYearLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYear; otherwise the list is searched again.
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                For Each lookupItem As LKAcademicYearViewModel In AcademicYearLK
                    If lookupItem.ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYear as it is.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso AcademicYear <> m_AcademicYear_AcademicYearLK.ID Then
                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Allowance_ActivityLK As LKActivityViewModel
        Get
            If ActivityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Allowance; otherwise the list is searched again.
            If m_Allowance_ActivityLK Is Nothing OrElse m_Allowance_ActivityLK.ID <> Allowance Then
                For Each lookupItem As LKActivityViewModel In ActivityLK
                    If lookupItem.ID = Allowance Then
                        m_Allowance_ActivityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Allowance_ActivityLK
        End Get
        Set(value As LKActivityViewModel)
            ' Setting Nothing clears the cached entry and leaves Allowance as it is.
            m_Allowance_ActivityLK = value
            If m_Allowance_ActivityLK IsNot Nothing AndAlso Allowance <> m_Allowance_ActivityLK.ID Then
                Allowance = m_Allowance_ActivityLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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
