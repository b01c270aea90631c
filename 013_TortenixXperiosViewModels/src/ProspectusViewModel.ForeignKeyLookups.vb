' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ProspectusViewModel

    Public Property BusinessType_BusinessTypeLK As LKBusinessTypeViewModel
        Get
            If BusinessTypeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals BusinessType; otherwise the list is searched again.
            If m_BusinessType_BusinessTypeLK Is Nothing OrElse m_BusinessType_BusinessTypeLK.ID <> BusinessType Then
                For Each lookupItem As LKBusinessTypeViewModel In BusinessTypeLK
                    If lookupItem.ID = BusinessType Then
                        m_BusinessType_BusinessTypeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_BusinessType_BusinessTypeLK
        End Get
        Set(value As LKBusinessTypeViewModel)
            ' Setting Nothing clears the cached entry and leaves BusinessType as it is.
            m_BusinessType_BusinessTypeLK = value
            If m_BusinessType_BusinessTypeLK IsNot Nothing AndAlso BusinessType <> m_BusinessType_BusinessTypeLK.ID Then
                BusinessType = m_BusinessType_BusinessTypeLK.ID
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
            If Not SchoolType.HasValue Then Return Nothing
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
            If m_SchoolType_SchoolTypeLK IsNot Nothing AndAlso (SchoolType Is Nothing OrElse SchoolType <> m_SchoolType_SchoolTypeLK.ID) Then
                SchoolType = m_SchoolType_SchoolTypeLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
