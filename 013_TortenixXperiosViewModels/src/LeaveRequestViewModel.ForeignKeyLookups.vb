' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class LeaveRequestViewModel

    Public Property NonWorkingTime_NonWorkingTimeLK As LKNonWorkingTimeViewModel
        Get
            If NonWorkingTimeLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals NonWorkingTime; otherwise the list is searched again.
            If m_NonWorkingTime_NonWorkingTimeLK Is Nothing OrElse m_NonWorkingTime_NonWorkingTimeLK.ID <> NonWorkingTime Then
                For Each lookupItem As LKNonWorkingTimeViewModel In NonWorkingTimeLK
                    If lookupItem.ID = NonWorkingTime Then
                        m_NonWorkingTime_NonWorkingTimeLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_NonWorkingTime_NonWorkingTimeLK
        End Get
        Set(value As LKNonWorkingTimeViewModel)
            ' Setting Nothing clears the cached entry and leaves NonWorkingTime as it is.
            m_NonWorkingTime_NonWorkingTimeLK = value
            If m_NonWorkingTime_NonWorkingTimeLK IsNot Nothing AndAlso NonWorkingTime <> m_NonWorkingTime_NonWorkingTimeLK.ID Then
                NonWorkingTime = m_NonWorkingTime_NonWorkingTimeLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
