' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ReportTechniqueLevelViewModel

    Public Property ReportLevel_ReportLevelLK As LKReportLevelViewModel
        Get
            If ReportLevelLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ReportLevel; otherwise the list is searched again.
            If m_ReportLevel_ReportLevelLK Is Nothing OrElse m_ReportLevel_ReportLevelLK.ID <> ReportLevel Then
                For Each lookupItem As LKReportLevelViewModel In ReportLevelLK
                    If lookupItem.ID = ReportLevel Then
                        m_ReportLevel_ReportLevelLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ReportLevel_ReportLevelLK
        End Get
        Set(value As LKReportLevelViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportLevel as it is.
            m_ReportLevel_ReportLevelLK = value
            If m_ReportLevel_ReportLevelLK IsNot Nothing AndAlso ReportLevel <> m_ReportLevel_ReportLevelLK.ID Then
                ReportLevel = m_ReportLevel_ReportLevelLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
