' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class NoteOfInterestAreaViewModel

    Public Property TortenixForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If TortenixFormLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TortenixForm; otherwise the list is searched again.
            If m_TortenixForm_TortenixFormLK Is Nothing OrElse m_TortenixForm_TortenixFormLK.ID <> TortenixForm Then
                For Each lookupItem As LKTortenixFormViewModel In TortenixFormLK
                    If lookupItem.ID = TortenixForm Then
                        m_TortenixForm_TortenixFormLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TortenixForm_TortenixFormLK
        End Get
        Set(value As LKTortenixFormViewModel)
            ' Setting Nothing clears the cached entry and leaves TortenixForm as it is.
            m_TortenixForm_TortenixFormLK = value
            If m_TortenixForm_TortenixFormLK IsNot Nothing AndAlso TortenixForm <> m_TortenixForm_TortenixFormLK.ID Then
                TortenixForm = m_TortenixForm_TortenixFormLK.ID
                Modified = True
            End If
        End Set
    End Property

End Class
