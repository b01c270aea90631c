' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class BookingPupilViewModel

    Public Property Contact1ID_ContactLK As LKContactViewModel
        Get
            Return m_Contact1ID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves Contact1ID as it is.
            m_Contact1ID_ContactLK = value
            If m_Contact1ID_ContactLK IsNot Nothing AndAlso (Contact1ID Is Nothing OrElse Contact1ID <> m_Contact1ID_ContactLK.ID) Then
                Contact1ID = m_Contact1ID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Contact2ID_ContactLK As LKContactViewModel
        Get
            Return m_Contact2ID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves Contact2ID as it is.
            m_Contact2ID_ContactLK = value
            If m_Contact2ID_ContactLK IsNot Nothing AndAlso (Contact2ID Is Nothing OrElse Contact2ID <> m_Contact2ID_ContactLK.ID) Then
                Contact2ID = m_Contact2ID_ContactLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property Gender_GenderLK As LKGenderViewModel
        Get
            If Not Gender.HasValue Then Return Nothing
            If GenderLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Gender; otherwise the list is searched again.
            If m_Gender_GenderLK Is Nothing OrElse m_Gender_GenderLK.ID <> Gender Then
                For Each lookupItem As LKGenderViewModel In GenderLK
                    If lookupItem.ID = Gender Then
                        m_Gender_GenderLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Gender_GenderLK
        End Get
        Set(value As LKGenderViewModel)
            ' Setting Nothing clears the cached entry and leaves Gender as it is.
            m_Gender_GenderLK = value
            If m_Gender_GenderLK IsNot Nothing AndAlso (Gender Is Nothing OrElse Gender <> m_Gender_GenderLK.ID) Then
                Gender = m_Gender_GenderLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property MedicalInformationForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not MedicalInformationForm.HasValue Then Return Nothing
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals MedicalInformationForm; otherwise the list is searched again.
            If m_MedicalInformationForm_TortenixFormLK Is Nothing OrElse m_MedicalInformationForm_TortenixFormLK.ID <> MedicalInformationForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = MedicalInformationForm Then
                        m_MedicalInformationForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_MedicalInformationForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves MedicalInformationForm as it is.
            m_MedicalInformationForm_TortenixFormLK = value
            If m_MedicalInformationForm_TortenixFormLK IsNot Nothing AndAlso (MedicalInformationForm Is Nothing OrElse MedicalInformationForm <> m_MedicalInformationForm_TortenixFormLK.ID) Then
                MedicalInformationForm = m_MedicalInformationForm_TortenixFormLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
