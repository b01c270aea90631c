' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeacherContractAgreementViewModel

    Public Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            If Not AcademicYearTerm.HasValue Then Return Nothing
            If AcademicYearTermLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYearTerm; otherwise the list is searched again.
            If m_AcademicYearTerm_AcademicYearTermLK Is Nothing OrElse m_AcademicYearTerm_AcademicYearTermLK.ID <> AcademicYearTerm Then
                For Each lookupItem As LKAcademicYearTermViewModel In AcademicYearTermLK
                    If lookupItem.ID = AcademicYearTerm Then
                        m_AcademicYearTerm_AcademicYearTermLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AcademicYearTerm_AcademicYearTermLK
        End Get
        Set(value As LKAcademicYearTermViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYearTerm as it is.
            m_AcademicYearTerm_AcademicYearTermLK = value
            If m_AcademicYearTerm_AcademicYearTermLK IsNot Nothing AndAlso (AcademicYearTerm Is Nothing OrElse AcademicYearTerm <> m_AcademicYearTerm_AcademicYearTermLK.ID) Then
                AcademicYearTerm = m_AcademicYearTerm_AcademicYearTermLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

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

End Class
