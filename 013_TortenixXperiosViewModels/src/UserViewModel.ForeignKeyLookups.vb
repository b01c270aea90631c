' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class UserViewModel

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

End Class
