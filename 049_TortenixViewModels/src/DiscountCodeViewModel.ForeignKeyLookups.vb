Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class DiscountCodeViewModel

    Public Property ExamSession_ExamSessionLK As LKExamSessionViewModel
        Get
            If ExamSession IsNot Nothing AndAlso ExamSessionLK IsNot Nothing AndAlso (m_ExamSession_ExamSessionLK Is Nothing OrElse m_ExamSession_ExamSessionLK.ID <> ExamSession) Then
                m_ExamSession_ExamSessionLK = ExamSessionLK.FirstOrDefault(Function(x) x.ID = ExamSession)
            End If
            Return m_ExamSession_ExamSessionLK
        End Get
        Set(value As LKExamSessionViewModel)
            m_ExamSession_ExamSessionLK = value
            If m_ExamSession_ExamSessionLK IsNot Nothing AndAlso (ExamSession <> m_ExamSession_ExamSessionLK.ID OrElse ExamSession Is Nothing) Then
                ExamSession = m_ExamSession_ExamSessionLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
