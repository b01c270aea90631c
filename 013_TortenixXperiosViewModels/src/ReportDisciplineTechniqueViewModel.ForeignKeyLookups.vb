' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ReportDisciplineTechniqueViewModel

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

    ''' <summary>
    ''' Links this row to the technique chosen in the lookup list (ReportTechnique_ReportTechniqueLK
    ''' and its key), as ReportDisciplineViewModel does for the row it adds on a selection.
    ''' </summary>
    Public Sub SetReportTechniqueLKViewModel(LKReportTechniqueViewModel As LKReportTechniqueViewModel)
        Me.ReportTechnique_ReportTechniqueLK = LKReportTechniqueViewModel
    End Sub

End Class
