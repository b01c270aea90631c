' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class ExportViewModel

    Public Property QueryID_QueryLK As LKQueryViewModel
        Get
            If QueryLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals QueryID; otherwise the list is searched again.
            If m_QueryID_QueryLK Is Nothing OrElse m_QueryID_QueryLK.ID <> QueryID Then
                For Each lookupItem As LKQueryViewModel In QueryLK
                    If lookupItem.ID = QueryID Then
                        m_QueryID_QueryLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_QueryID_QueryLK
        End Get
        Set(value As LKQueryViewModel)
            ' Setting Nothing clears the cached entry and leaves QueryID as it is.
            m_QueryID_QueryLK = value
            If m_QueryID_QueryLK IsNot Nothing AndAlso QueryID <> m_QueryID_QueryLK.ID Then
                QueryID = m_QueryID_QueryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
