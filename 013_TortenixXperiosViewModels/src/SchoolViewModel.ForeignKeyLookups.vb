' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class SchoolViewModel

    Public Property Area_AreaLK As LKAreaViewModel
        Get
            If Not Area.HasValue Then Return Nothing
            If AreaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Area; otherwise the list is searched again.
            If m_Area_AreaLK Is Nothing OrElse m_Area_AreaLK.ID <> Area Then
                For Each lookupItem As LKAreaViewModel In AreaLK
                    If lookupItem.ID = Area Then
                        m_Area_AreaLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Area_AreaLK
        End Get
        Set(value As LKAreaViewModel)
            ' Setting Nothing clears the cached entry and leaves Area as it is.
            m_Area_AreaLK = value
            If m_Area_AreaLK IsNot Nothing AndAlso (Area Is Nothing OrElse Area <> m_Area_AreaLK.ID) Then
                Area = m_Area_AreaLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Funding_FundingLK As LKFundingViewModel
        Get
            If Not Funding.HasValue Then Return Nothing
            If FundingLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Funding; otherwise the list is searched again.
            If m_Funding_FundingLK Is Nothing OrElse m_Funding_FundingLK.ID <> Funding Then
                For Each lookupItem As LKFundingViewModel In FundingLK
                    If lookupItem.ID = Funding Then
                        m_Funding_FundingLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Funding_FundingLK
        End Get
        Set(value As LKFundingViewModel)
            ' Setting Nothing clears the cached entry and leaves Funding as it is.
            m_Funding_FundingLK = value
            If m_Funding_FundingLK IsNot Nothing AndAlso (Funding Is Nothing OrElse Funding <> m_Funding_FundingLK.ID) Then
                Funding = m_Funding_FundingLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property LocalAuthority_LocalAuthorityLK As LKLocalAuthorityViewModel
        Get
            If Not LocalAuthority.HasValue Then Return Nothing
            If LocalAuthorityLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals LocalAuthority; otherwise the list is searched again.
            If m_LocalAuthority_LocalAuthorityLK Is Nothing OrElse m_LocalAuthority_LocalAuthorityLK.ID <> LocalAuthority Then
                For Each lookupItem As LKLocalAuthorityViewModel In LocalAuthorityLK
                    If lookupItem.ID = LocalAuthority Then
                        m_LocalAuthority_LocalAuthorityLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_LocalAuthority_LocalAuthorityLK
        End Get
        Set(value As LKLocalAuthorityViewModel)
            ' Setting Nothing clears the cached entry and leaves LocalAuthority as it is.
            m_LocalAuthority_LocalAuthorityLK = value
            If m_LocalAuthority_LocalAuthorityLK IsNot Nothing AndAlso (LocalAuthority Is Nothing OrElse LocalAuthority <> m_LocalAuthority_LocalAuthorityLK.ID) Then
                LocalAuthority = m_LocalAuthority_LocalAuthorityLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Manager_TeacherLK As LKTeacherViewModel
        Get
            If Not Manager.HasValue Then Return Nothing
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Manager; otherwise the list is searched again.
            If m_Manager_TeacherLK Is Nothing OrElse m_Manager_TeacherLK.ID <> Manager Then
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = Manager Then
                        m_Manager_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Manager_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves Manager as it is.
            m_Manager_TeacherLK = value
            If m_Manager_TeacherLK IsNot Nothing AndAlso (Manager Is Nothing OrElse Manager <> m_Manager_TeacherLK.ID) Then
                Manager = m_Manager_TeacherLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Prospectus_ProspectusLK As LKProspectusViewModel
        Get
            If Not Prospectus.HasValue Then Return Nothing
            If ProspectusLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Prospectus; otherwise the list is searched again.
            If m_Prospectus_ProspectusLK Is Nothing OrElse m_Prospectus_ProspectusLK.ID <> Prospectus Then
                For Each lookupItem As LKProspectusViewModel In ProspectusLK
                    If lookupItem.ID = Prospectus Then
                        m_Prospectus_ProspectusLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Prospectus_ProspectusLK
        End Get
        Set(value As LKProspectusViewModel)
            ' Setting Nothing clears the cached entry and leaves Prospectus as it is.
            m_Prospectus_ProspectusLK = value
            If m_Prospectus_ProspectusLK IsNot Nothing AndAlso (Prospectus Is Nothing OrElse Prospectus <> m_Prospectus_ProspectusLK.ID) Then
                Prospectus = m_Prospectus_ProspectusLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property SchoolCategory_SchoolCategoryLK As LKSchoolCategoryViewModel
        Get
            If Not SchoolCategory.HasValue Then Return Nothing
            If SchoolCategoryLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals SchoolCategory; otherwise the list is searched again.
            If m_SchoolCategory_SchoolCategoryLK Is Nothing OrElse m_SchoolCategory_SchoolCategoryLK.ID <> SchoolCategory Then
                For Each lookupItem As LKSchoolCategoryViewModel In SchoolCategoryLK
                    If lookupItem.ID = SchoolCategory Then
                        m_SchoolCategory_SchoolCategoryLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_SchoolCategory_SchoolCategoryLK
        End Get
        Set(value As LKSchoolCategoryViewModel)
            ' Setting Nothing clears the cached entry and leaves SchoolCategory as it is.
            m_SchoolCategory_SchoolCategoryLK = value
            If m_SchoolCategory_SchoolCategoryLK IsNot Nothing AndAlso (SchoolCategory Is Nothing OrElse SchoolCategory <> m_SchoolCategory_SchoolCategoryLK.ID) Then
                SchoolCategory = m_SchoolCategory_SchoolCategoryLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property SchoolType_SchoolTypeLK As LKSchoolTypeViewModel
        Get
            If SchoolTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals SchoolType; otherwise the list is searched again.
            If m_SchoolType_SchoolTypeLK Is Nothing OrElse m_SchoolType_SchoolTypeLK.ID <> SchoolType Then
                For Each lookupItem As LKSchoolTypeViewModel In SchoolTypeLK
                    If lookupItem.ID = SchoolType Then
                        m_SchoolType_SchoolTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_SchoolType_SchoolTypeLK
        End Get
        Set(value As LKSchoolTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves SchoolType as it is.
            m_SchoolType_SchoolTypeLK = value
            If m_SchoolType_SchoolTypeLK IsNot Nothing AndAlso SchoolType <> m_SchoolType_SchoolTypeLK.ID Then
                SchoolType = m_SchoolType_SchoolTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Property Ward_WardLK As LKWardViewModel
        Get
            If Not Ward.HasValue Then Return Nothing
            If WardLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Ward; otherwise the list is searched again.
            If m_Ward_WardLK Is Nothing OrElse m_Ward_WardLK.ID <> Ward Then
                For Each lookupItem As LKWardViewModel In WardLK
                    If lookupItem.ID = Ward Then
                        m_Ward_WardLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Ward_WardLK
        End Get
        Set(value As LKWardViewModel)
            ' Setting Nothing clears the cached entry and leaves Ward as it is.
            m_Ward_WardLK = value
            If m_Ward_WardLK IsNot Nothing AndAlso (Ward Is Nothing OrElse Ward <> m_Ward_WardLK.ID) Then
                Ward = m_Ward_WardLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
