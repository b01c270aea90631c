' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ActivityPlanYearViewModel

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

    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If Not ActivityRate.HasValue Then Return Nothing
            If ActivityRateLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityRate; otherwise the list is searched again.
            If m_ActivityRate_ActivityRateLK Is Nothing OrElse m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                For Each lookupItem As LKActivityRateViewModel In ActivityRateLK
                    If lookupItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityRate as it is.
            m_ActivityRate_ActivityRateLK = value
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso (ActivityRate Is Nothing OrElse ActivityRate <> m_ActivityRate_ActivityRateLK.ID) Then
                ActivityRate = m_ActivityRate_ActivityRateLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
