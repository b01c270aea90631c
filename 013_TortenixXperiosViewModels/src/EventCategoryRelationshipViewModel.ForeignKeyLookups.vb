' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class EventCategoryRelationshipViewModel

    Public Property ActivityCategory_ActivityCategoryLK As LKActivityCategoryViewModel
        Get
            If ActivityCategoryLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals ActivityCategory; otherwise the list is searched again.
            If m_ActivityCategory_ActivityCategoryLK Is Nothing OrElse m_ActivityCategory_ActivityCategoryLK.ID <> ActivityCategory Then
                For Each lookupItem As LKActivityCategoryViewModel In ActivityCategoryLK
                    If lookupItem.ID = ActivityCategory Then
                        m_ActivityCategory_ActivityCategoryLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_ActivityCategory_ActivityCategoryLK
        End Get
        Set(value As LKActivityCategoryViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityCategory as it is.
            m_ActivityCategory_ActivityCategoryLK = value
            If m_ActivityCategory_ActivityCategoryLK IsNot Nothing AndAlso ActivityCategory <> m_ActivityCategory_ActivityCategoryLK.ID Then
                ActivityCategory = m_ActivityCategory_ActivityCategoryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property EventID_EventLK As LKEventViewModel
        Get
            If EventLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals EventID; otherwise the list is searched again.
            If m_EventID_EventLK Is Nothing OrElse m_EventID_EventLK.ID <> EventID Then
                For Each lookupItem As LKEventViewModel In EventLK
                    If lookupItem.ID = EventID Then
                        m_EventID_EventLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_EventID_EventLK
        End Get
        Set(value As LKEventViewModel)
            ' Setting Nothing clears the cached entry and leaves EventID as it is.
            m_EventID_EventLK = value
            If m_EventID_EventLK IsNot Nothing AndAlso EventID <> m_EventID_EventLK.ID Then
                EventID = m_EventID_EventLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
