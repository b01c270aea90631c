' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ReportPupilLevelViewModel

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

    Public Property ReportPupil_ReportPupilLK As LKReportPupilViewModel
        Get
            Return m_ReportPupil_ReportPupilLK
        End Get
        Set(value As LKReportPupilViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportPupil as it is.
            m_ReportPupil_ReportPupilLK = value
            If m_ReportPupil_ReportPupilLK IsNot Nothing AndAlso ReportPupil <> m_ReportPupil_ReportPupilLK.ID Then
                ReportPupil = m_ReportPupil_ReportPupilLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ReportTechnique_ReportTechniqueLK As LKReportTechniqueViewModel
        Get
            If ReportTechniqueLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ReportTechnique; otherwise the list is searched again.
            If m_ReportTechnique_ReportTechniqueLK Is Nothing OrElse m_ReportTechnique_ReportTechniqueLK.ID <> ReportTechnique Then
                For Each lookupItem As LKReportTechniqueViewModel In ReportTechniqueLK
                    If lookupItem.ID = ReportTechnique Then
                        m_ReportTechnique_ReportTechniqueLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ReportTechnique_ReportTechniqueLK
        End Get
        Set(value As LKReportTechniqueViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportTechnique as it is.
            m_ReportTechnique_ReportTechniqueLK = value
            If m_ReportTechnique_ReportTechniqueLK IsNot Nothing AndAlso ReportTechnique <> m_ReportTechnique_ReportTechniqueLK.ID Then
                ReportTechnique = m_ReportTechnique_ReportTechniqueLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
