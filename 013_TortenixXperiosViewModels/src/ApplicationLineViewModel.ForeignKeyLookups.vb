' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ApplicationLineViewModel

    Public Property ExamCentre_ExamBoardCentreLK As LKExamBoardCentreViewModel
        Get
            If Not ExamCentre.HasValue Then Return Nothing
            If ExamBoardCentreLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ExamCentre; otherwise the list is searched again.
            If m_ExamCentre_ExamBoardCentreLK Is Nothing OrElse m_ExamCentre_ExamBoardCentreLK.ID <> ExamCentre Then
                m_ExamCentre_ExamBoardCentreLK = Nothing
                For Each lookupItem As LKExamBoardCentreViewModel In ExamBoardCentreLK
                    If lookupItem.ID = ExamCentre Then
                        m_ExamCentre_ExamBoardCentreLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ExamCentre_ExamBoardCentreLK
        End Get
        Set(value As LKExamBoardCentreViewModel)
            ' Setting Nothing clears the cached entry and leaves ExamCentre as it is.
            m_ExamCentre_ExamBoardCentreLK = value
            If m_ExamCentre_ExamBoardCentreLK IsNot Nothing AndAlso (ExamCentre Is Nothing OrElse ExamCentre <> m_ExamCentre_ExamBoardCentreLK.ID) Then
                ExamCentre = m_ExamCentre_ExamBoardCentreLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
