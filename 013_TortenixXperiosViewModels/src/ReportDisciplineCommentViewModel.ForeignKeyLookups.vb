' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ReportDisciplineCommentViewModel

    Public Property ReportComment_ReportCommentLK As LKReportCommentViewModel
        Get
            If Not ReportComment.HasValue Then Return Nothing
            If ReportCommentLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ReportComment; otherwise the list is searched again.
            If m_ReportComment_ReportCommentLK Is Nothing OrElse m_ReportComment_ReportCommentLK.ID <> ReportComment Then
                For Each lookupItem As LKReportCommentViewModel In ReportCommentLK
                    If lookupItem.ID = ReportComment Then
                        m_ReportComment_ReportCommentLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ReportComment_ReportCommentLK
        End Get
        Set(value As LKReportCommentViewModel)
            ' Setting Nothing clears the cached entry and leaves ReportComment as it is.
            m_ReportComment_ReportCommentLK = value
            If m_ReportComment_ReportCommentLK IsNot Nothing AndAlso (ReportComment Is Nothing OrElse ReportComment <> m_ReportComment_ReportCommentLK.ID) Then
                ReportComment = m_ReportComment_ReportCommentLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Links this row to the comment chosen in the lookup list (ReportComment_ReportCommentLK
    ''' and its key), as ReportDisciplineViewModel does for the row it adds on a selection.
    ''' </summary>
    Public Sub SetReportCommentLKViewModel(LKReportCommentViewModel As LKReportCommentViewModel)
        Me.ReportComment_ReportCommentLK = LKReportCommentViewModel
    End Sub

End Class
