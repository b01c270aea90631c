' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ConsultationEventBookingViewModel

    Public Property ConsultationEventSession_ConsultationEventSessionLK As LKConsultationEventSessionViewModel
        Get
            If ConsultationEventSessionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ConsultationEventSession; otherwise the list is searched again.
            If m_ConsultationEventSession_ConsultationEventSessionLK Is Nothing OrElse m_ConsultationEventSession_ConsultationEventSessionLK.ID <> ConsultationEventSession Then
                For Each lookupItem As LKConsultationEventSessionViewModel In ConsultationEventSessionLK
                    If lookupItem.ID = ConsultationEventSession Then
                        m_ConsultationEventSession_ConsultationEventSessionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ConsultationEventSession_ConsultationEventSessionLK
        End Get
        Set(value As LKConsultationEventSessionViewModel)
            ' Setting Nothing clears the cached entry and leaves ConsultationEventSession as it is.
            m_ConsultationEventSession_ConsultationEventSessionLK = value
            If m_ConsultationEventSession_ConsultationEventSessionLK IsNot Nothing AndAlso ConsultationEventSession <> m_ConsultationEventSession_ConsultationEventSessionLK.ID Then
                ConsultationEventSession = m_ConsultationEventSession_ConsultationEventSessionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property ContactID_ContactLK As LKContactViewModel
        Get
            Return m_ContactID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves ContactID as it is.
            m_ContactID_ContactLK = value
            If m_ContactID_ContactLK IsNot Nothing AndAlso ContactID <> m_ContactID_ContactLK.ID Then
                ContactID = m_ContactID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TuitionApplicant_TuitionApplicantLK As LKTuitionApplicantViewModel
        Get
            Return m_TuitionApplicant_TuitionApplicantLK
        End Get
        Set(value As LKTuitionApplicantViewModel)
            ' Setting Nothing clears the cached entry and leaves TuitionApplicant as it is.
            m_TuitionApplicant_TuitionApplicantLK = value
            If m_TuitionApplicant_TuitionApplicantLK IsNot Nothing AndAlso TuitionApplicant <> m_TuitionApplicant_TuitionApplicantLK.ID Then
                TuitionApplicant = m_TuitionApplicant_TuitionApplicantLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
