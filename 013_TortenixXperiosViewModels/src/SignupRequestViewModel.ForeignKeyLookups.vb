' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class SignupRequestViewModel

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

    Public Property CustomerID_CustomerLK As LKCustomerViewModel
        Get
            Return m_CustomerID_CustomerLK
        End Get
        Set(value As LKCustomerViewModel)
            ' Setting Nothing clears the cached entry and leaves CustomerID as it is.
            m_CustomerID_CustomerLK = value
            If m_CustomerID_CustomerLK IsNot Nothing AndAlso (CustomerID Is Nothing OrElse CustomerID <> m_CustomerID_CustomerLK.ID) Then
                CustomerID = m_CustomerID_CustomerLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            If InterestSourceLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals InterestSource; otherwise the list is searched again.
            If m_InterestSource_InterestSourceLK Is Nothing OrElse m_InterestSource_InterestSourceLK.ID <> InterestSource Then
                For Each lookupItem As LKInterestSourceViewModel In InterestSourceLK
                    If lookupItem.ID = InterestSource Then
                        m_InterestSource_InterestSourceLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_InterestSource_InterestSourceLK
        End Get
        Set(value As LKInterestSourceViewModel)
            ' Setting Nothing clears the cached entry and leaves InterestSource as it is.
            m_InterestSource_InterestSourceLK = value
            If m_InterestSource_InterestSourceLK IsNot Nothing AndAlso InterestSource <> m_InterestSource_InterestSourceLK.ID Then
                InterestSource = m_InterestSource_InterestSourceLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property SignupOption_SignupOptionLK As LKSignupOptionViewModel
        Get
            If SignupOptionLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals SignupOption; otherwise the list is searched again.
            If m_SignupOption_SignupOptionLK Is Nothing OrElse m_SignupOption_SignupOptionLK.ID <> SignupOption Then
                For Each lookupItem As LKSignupOptionViewModel In SignupOptionLK
                    If lookupItem.ID = SignupOption Then
                        m_SignupOption_SignupOptionLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_SignupOption_SignupOptionLK
        End Get
        Set(value As LKSignupOptionViewModel)
            ' Setting Nothing clears the cached entry and leaves SignupOption as it is.
            m_SignupOption_SignupOptionLK = value
            If m_SignupOption_SignupOptionLK IsNot Nothing AndAlso SignupOption <> m_SignupOption_SignupOptionLK.ID Then
                SignupOption = m_SignupOption_SignupOptionLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
