' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class NoteOfInterestViewModel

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

    Public Property NoteOfInterestArea_NoteOfInterestAreaLK As LKNoteOfInterestAreaViewModel
        Get
            If NoteOfInterestAreaLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals NoteOfInterestArea; otherwise the list is searched again.
            If m_NoteOfInterestArea_NoteOfInterestAreaLK Is Nothing OrElse m_NoteOfInterestArea_NoteOfInterestAreaLK.ID <> NoteOfInterestArea Then
                For Each lookupItem As LKNoteOfInterestAreaViewModel In NoteOfInterestAreaLK
                    If lookupItem.ID = NoteOfInterestArea Then
                        m_NoteOfInterestArea_NoteOfInterestAreaLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_NoteOfInterestArea_NoteOfInterestAreaLK
        End Get
        Set(value As LKNoteOfInterestAreaViewModel)
            ' Setting Nothing clears the cached entry and leaves NoteOfInterestArea as it is.
            m_NoteOfInterestArea_NoteOfInterestAreaLK = value
            If m_NoteOfInterestArea_NoteOfInterestAreaLK IsNot Nothing AndAlso NoteOfInterestArea <> m_NoteOfInterestArea_NoteOfInterestAreaLK.ID Then
                NoteOfInterestArea = m_NoteOfInterestArea_NoteOfInterestAreaLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Async Function EnsureContactID_ContactLKLoadedAsync() As Task
        If ContactID_ContactLK Is Nothing OrElse ContactID_ContactLK.ID <> ContactID Then
            Dim Reply = Await New DataProxy.ContactProxy(Me.UseMaster).ContactLookupItemAsync(ContactID)
            If Reply.Success Then ContactID_ContactLK = New LKContactViewModel With {.LKContactModel = Reply.Model}
        End If
    End Function

End Class
