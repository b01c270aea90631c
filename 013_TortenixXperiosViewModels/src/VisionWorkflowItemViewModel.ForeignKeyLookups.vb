' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class VisionWorkflowItemViewModel

    Public Property TortenixForm_TortenixFormLK As LKTortenixFormViewModel
        Get
            If Not TortenixForm.HasValue Then Return Nothing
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
            If m_TortenixForm_TortenixFormLK IsNot Nothing AndAlso (TortenixForm Is Nothing OrElse TortenixForm <> m_TortenixForm_TortenixFormLK.ID) Then
                TortenixForm = m_TortenixForm_TortenixFormLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property VisionObservation_VisionObservationLK As LKVisionObservationViewModel
        Get
            If Not VisionObservation.HasValue Then Return Nothing
            If VisionObservationLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals VisionObservation; otherwise the list is searched again.
            If m_VisionObservation_VisionObservationLK Is Nothing OrElse m_VisionObservation_VisionObservationLK.ID <> VisionObservation Then
                For Each lookupItem As LKVisionObservationViewModel In VisionObservationLK
                    If lookupItem.ID = VisionObservation Then
                        m_VisionObservation_VisionObservationLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_VisionObservation_VisionObservationLK
        End Get
        Set(value As LKVisionObservationViewModel)
            ' Setting Nothing clears the cached entry and leaves VisionObservation as it is.
            m_VisionObservation_VisionObservationLK = value
            If m_VisionObservation_VisionObservationLK IsNot Nothing AndAlso (VisionObservation Is Nothing OrElse VisionObservation <> m_VisionObservation_VisionObservationLK.ID) Then
                VisionObservation = m_VisionObservation_VisionObservationLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
