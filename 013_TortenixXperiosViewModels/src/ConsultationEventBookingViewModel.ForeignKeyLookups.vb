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

    ' The entries above are read by key when first needed; a failed read leaves them empty.
    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        If ContactID_ContactLK Is Nothing OrElse ContactID_ContactLK.ID <> ContactID Then
            Dim Reply = Await New ContactProxy(UseMaster).ContactLookupItemAsync(ContactID)
            If Reply.Success Then ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Reply.Model}
        End If
    End Function

    Public Async Function EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync() As Task
        If TuitionApplicant_TuitionApplicantLK Is Nothing OrElse TuitionApplicant_TuitionApplicantLK.ID <> TuitionApplicant Then
            Dim Reply = Await New TuitionApplicantProxy(UseMaster, False).TuitionApplicantLookupItemAsync(TuitionApplicant)
            If Reply.Success Then TuitionApplicant_TuitionApplicantLK = New LKTuitionApplicantViewModel With {.LKTuitionApplicantModel = Reply.Model}
        End If
    End Function

End Class
