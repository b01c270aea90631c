' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeacherPayScaleViewModel

    Public Property PayScale_PayScaleLK As LKPayScaleViewModel
        Get
            If PayScaleLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals PayScale; otherwise the list is searched again.
            If m_PayScale_PayScaleLK Is Nothing OrElse m_PayScale_PayScaleLK.ID <> PayScale Then
                For Each lookupItem As LKPayScaleViewModel In PayScaleLK
                    If lookupItem.ID = PayScale Then
                        m_PayScale_PayScaleLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_PayScale_PayScaleLK
        End Get
        Set(value As LKPayScaleViewModel)
            ' Setting Nothing clears the cached entry and leaves PayScale as it is.
            m_PayScale_PayScaleLK = value
            If m_PayScale_PayScaleLK IsNot Nothing AndAlso PayScale <> m_PayScale_PayScaleLK.ID Then
                PayScale = m_PayScale_PayScaleLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
