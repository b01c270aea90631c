' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class WorkingTimeViewModel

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

    ' Read by key when first needed; a failed read leaves the previous entry.
    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        If ContactID_ContactLK Is Nothing OrElse ContactID_ContactLK.ID <> ContactID Then
            Dim Reply = Await New ContactProxy(UseMaster).ContactLookupItemAsync(ContactID)
            If Reply.Success Then ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Reply.Model}
        End If
    End Function

End Class
