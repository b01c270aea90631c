' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class PupilViewModel

    Public Property Contact1ID_ContactLK As LKContactViewModel
        Get
            Return m_Contact1ID_ContactLK
        End Get
        Set(value As LKContactViewModel)
            ' Setting Nothing clears the cached entry and leaves Contact1ID as it is.
            m_Contact1ID_ContactLK = value
            If m_Contact1ID_ContactLK IsNot Nothing AndAlso (Contact1ID Is Nothing OrElse Contact1ID <> m_Contact1ID_ContactLK.ID) Then
                Contact1ID = m_Contact1ID_ContactLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Contact1RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
        Get
            If Not Contact1RelationshipType.HasValue Then Return Nothing
            If RelationshipTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Contact1RelationshipType; otherwise the list is searched again.
            If m_Contact1RelationshipType_RelationshipTypeLK Is Nothing OrElse m_Contact1RelationshipType_RelationshipTypeLK.ID <> Contact1RelationshipType Then
                For Each lookupItem As LKRelationshipTypeViewModel In RelationshipTypeLK
                    If lookupItem.ID = Contact1RelationshipType Then
                        m_Contact1RelationshipType_RelationshipTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Contact1RelationshipType_RelationshipTypeLK
        End Get
        Set(value As LKRelationshipTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves Contact1RelationshipType as it is.
            m_Contact1RelationshipType_RelationshipTypeLK = value
            If m_Contact1RelationshipType_RelationshipTypeLK IsNot Nothing AndAlso (Contact1RelationshipType Is Nothing OrElse Contact1RelationshipType <> m_Contact1RelationshipType_RelationshipTypeLK.ID) Then
                Contact1RelationshipType = m_Contact1RelationshipType_RelationshipTypeLK.ID
                Modified = True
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
                Modified = True
            End If
        End Set
    End Property

    Public Property Contact2RelationshipType_RelationshipTypeLK As LKRelationshipTypeViewModel
        Get
            If Not Contact2RelationshipType.HasValue Then Return Nothing
            If RelationshipTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Contact2RelationshipType; otherwise the list is searched again.
            If m_Contact2RelationshipType_RelationshipTypeLK Is Nothing OrElse m_Contact2RelationshipType_RelationshipTypeLK.ID <> Contact2RelationshipType Then
                For Each lookupItem As LKRelationshipTypeViewModel In RelationshipTypeLK
                    If lookupItem.ID = Contact2RelationshipType Then
                        m_Contact2RelationshipType_RelationshipTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Contact2RelationshipType_RelationshipTypeLK
        End Get
        Set(value As LKRelationshipTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves Contact2RelationshipType as it is.
            m_Contact2RelationshipType_RelationshipTypeLK = value
            If m_Contact2RelationshipType_RelationshipTypeLK IsNot Nothing AndAlso (Contact2RelationshipType Is Nothing OrElse Contact2RelationshipType <> m_Contact2RelationshipType_RelationshipTypeLK.ID) Then
                Contact2RelationshipType = m_Contact2RelationshipType_RelationshipTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability1_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability1.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability1; otherwise the list is searched again.
            If m_Disability1_DisabilityLK Is Nothing OrElse m_Disability1_DisabilityLK.ID <> Disability1 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability1 Then
                        m_Disability1_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability1_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability1 as it is.
            m_Disability1_DisabilityLK = value
            If m_Disability1_DisabilityLK IsNot Nothing AndAlso (Disability1 Is Nothing OrElse Disability1 <> m_Disability1_DisabilityLK.ID) Then
                Disability1 = m_Disability1_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability2_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability2.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability2; otherwise the list is searched again.
            If m_Disability2_DisabilityLK Is Nothing OrElse m_Disability2_DisabilityLK.ID <> Disability2 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability2 Then
                        m_Disability2_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability2_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability2 as it is.
            m_Disability2_DisabilityLK = value
            If m_Disability2_DisabilityLK IsNot Nothing AndAlso (Disability2 Is Nothing OrElse Disability2 <> m_Disability2_DisabilityLK.ID) Then
                Disability2 = m_Disability2_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability3_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability3.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability3; otherwise the list is searched again.
            If m_Disability3_DisabilityLK Is Nothing OrElse m_Disability3_DisabilityLK.ID <> Disability3 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability3 Then
                        m_Disability3_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability3_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability3 as it is.
            m_Disability3_DisabilityLK = value
            If m_Disability3_DisabilityLK IsNot Nothing AndAlso (Disability3 Is Nothing OrElse Disability3 <> m_Disability3_DisabilityLK.ID) Then
                Disability3 = m_Disability3_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability4_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability4.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability4; otherwise the list is searched again.
            If m_Disability4_DisabilityLK Is Nothing OrElse m_Disability4_DisabilityLK.ID <> Disability4 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability4 Then
                        m_Disability4_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability4_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability4 as it is.
            m_Disability4_DisabilityLK = value
            If m_Disability4_DisabilityLK IsNot Nothing AndAlso (Disability4 Is Nothing OrElse Disability4 <> m_Disability4_DisabilityLK.ID) Then
                Disability4 = m_Disability4_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability5_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability5.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability5; otherwise the list is searched again.
            If m_Disability5_DisabilityLK Is Nothing OrElse m_Disability5_DisabilityLK.ID <> Disability5 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability5 Then
                        m_Disability5_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability5_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability5 as it is.
            m_Disability5_DisabilityLK = value
            If m_Disability5_DisabilityLK IsNot Nothing AndAlso (Disability5 Is Nothing OrElse Disability5 <> m_Disability5_DisabilityLK.ID) Then
                Disability5 = m_Disability5_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability6_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability6.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability6; otherwise the list is searched again.
            If m_Disability6_DisabilityLK Is Nothing OrElse m_Disability6_DisabilityLK.ID <> Disability6 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability6 Then
                        m_Disability6_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability6_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability6 as it is.
            m_Disability6_DisabilityLK = value
            If m_Disability6_DisabilityLK IsNot Nothing AndAlso (Disability6 Is Nothing OrElse Disability6 <> m_Disability6_DisabilityLK.ID) Then
                Disability6 = m_Disability6_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability7_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability7.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability7; otherwise the list is searched again.
            If m_Disability7_DisabilityLK Is Nothing OrElse m_Disability7_DisabilityLK.ID <> Disability7 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability7 Then
                        m_Disability7_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability7_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability7 as it is.
            m_Disability7_DisabilityLK = value
            If m_Disability7_DisabilityLK IsNot Nothing AndAlso (Disability7 Is Nothing OrElse Disability7 <> m_Disability7_DisabilityLK.ID) Then
                Disability7 = m_Disability7_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Disability8_DisabilityLK As LKDisabilityViewModel
        Get
            If Not Disability8.HasValue Then Return Nothing
            If DisabilityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Disability8; otherwise the list is searched again.
            If m_Disability8_DisabilityLK Is Nothing OrElse m_Disability8_DisabilityLK.ID <> Disability8 Then
                For Each lookupItem As LKDisabilityViewModel In DisabilityLK
                    If lookupItem.ID = Disability8 Then
                        m_Disability8_DisabilityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Disability8_DisabilityLK
        End Get
        Set(value As LKDisabilityViewModel)
            ' Setting Nothing clears the cached entry and leaves Disability8 as it is.
            m_Disability8_DisabilityLK = value
            If m_Disability8_DisabilityLK IsNot Nothing AndAlso (Disability8 Is Nothing OrElse Disability8 <> m_Disability8_DisabilityLK.ID) Then
                Disability8 = m_Disability8_DisabilityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property EthnicGroup_EthnicGroupLK As LKEthnicGroupViewModel
        Get
            If Not EthnicGroup.HasValue Then Return Nothing
            If EthnicGroupLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals EthnicGroup; otherwise the list is searched again.
            If m_EthnicGroup_EthnicGroupLK Is Nothing OrElse m_EthnicGroup_EthnicGroupLK.ID <> EthnicGroup Then
                For Each lookupItem As LKEthnicGroupViewModel In EthnicGroupLK
                    If lookupItem.ID = EthnicGroup Then
                        m_EthnicGroup_EthnicGroupLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_EthnicGroup_EthnicGroupLK
        End Get
        Set(value As LKEthnicGroupViewModel)
            ' Setting Nothing clears the cached entry and leaves EthnicGroup as it is.
            m_EthnicGroup_EthnicGroupLK = value
            If m_EthnicGroup_EthnicGroupLK IsNot Nothing AndAlso (EthnicGroup Is Nothing OrElse EthnicGroup <> m_EthnicGroup_EthnicGroupLK.ID) Then
                EthnicGroup = m_EthnicGroup_EthnicGroupLK.ID
                Modified = True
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
                Modified = True
            End If
        End Set
    End Property

End Class
