' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ActivityViewModel

    Public Property ActivityGroup_ActivityGroupLK As LKActivityGroupViewModel
        Get
            If ActivityGroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityGroup; otherwise the list is searched again.
            If m_ActivityGroup_ActivityGroupLK Is Nothing OrElse m_ActivityGroup_ActivityGroupLK.ID <> ActivityGroup Then
                For Each lookupItem As LKActivityGroupViewModel In ActivityGroupLK
                    If lookupItem.ID = ActivityGroup Then
                        m_ActivityGroup_ActivityGroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityGroup_ActivityGroupLK
        End Get
        Set(value As LKActivityGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityGroup as it is.
            m_ActivityGroup_ActivityGroupLK = value
            If m_ActivityGroup_ActivityGroupLK IsNot Nothing AndAlso ActivityGroup <> m_ActivityGroup_ActivityGroupLK.ID Then
                ActivityGroup = m_ActivityGroup_ActivityGroupLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ReportDiscipline_ReportDisciplineLK As LKReportDisciplineViewModel
        Get
            If Not ReportDiscipline.HasValue Then Return Nothing
            If ReportDisciplineLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ReportDiscipline; otherwise the list is searched again.
            If m_ReportDiscipline_ReportDisciplineLK Is Nothing OrElse m_ReportDiscipline_ReportDisciplineLK.ID <> ReportDiscipline Then
                For Each lookupItem As LKReportDisciplineViewModel In ReportDisciplineLK
                    If lookupItem.ID = ReportDiscipline Then
                        m_ReportDiscipline_ReportDisciplineLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ReportDiscipline_ReportDisciplineLK
        End Get
        Set(value As LKReportDisciplineViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportDiscipline as it is.
            m_ReportDiscipline_ReportDisciplineLK = value
            If m_ReportDiscipline_ReportDisciplineLK IsNot Nothing AndAlso (ReportDiscipline Is Nothing OrElse ReportDiscipline <> m_ReportDiscipline_ReportDisciplineLK.ID) Then
                ReportDiscipline = m_ReportDiscipline_ReportDisciplineLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
        Get
            If Not ResourceGroup.HasValue Then Return Nothing
            If ResourceGroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ResourceGroup; otherwise the list is searched again.
            If m_ResourceGroup_ResourceGroupLK Is Nothing OrElse m_ResourceGroup_ResourceGroupLK.ID <> ResourceGroup Then
                For Each lookupItem As LKResourceGroupViewModel In ResourceGroupLK
                    If lookupItem.ID = ResourceGroup Then
                        m_ResourceGroup_ResourceGroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ResourceGroup_ResourceGroupLK
        End Get
        Set(value As LKResourceGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves ResourceGroup as it is.
            m_ResourceGroup_ResourceGroupLK = value
            If m_ResourceGroup_ResourceGroupLK IsNot Nothing AndAlso (ResourceGroup Is Nothing OrElse ResourceGroup <> m_ResourceGroup_ResourceGroupLK.ID) Then
                ResourceGroup = m_ResourceGroup_ResourceGroupLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
