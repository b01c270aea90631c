' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class AuditionGenreViewModel

    Public Property Genre_GenreLK As LKGenreViewModel
        Get
            If GenreLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals Genre; otherwise the list is searched again.
            If m_Genre_GenreLK Is Nothing OrElse m_Genre_GenreLK.ID <> Genre Then
                For Each lookupItem As LKGenreViewModel In GenreLK
                    If lookupItem.ID = Genre Then
                        m_Genre_GenreLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_Genre_GenreLK
        End Get
        Set(value As LKGenreViewModel)
            ' Setting Nothing clears the cached entry and leaves Genre as it is.
            m_Genre_GenreLK = value
            If m_Genre_GenreLK IsNot Nothing AndAlso Genre <> m_Genre_GenreLK.ID Then
                Genre = m_Genre_GenreLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
