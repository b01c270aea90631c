' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class PaymentVehicleViewModel

    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If Not AcademicYear.HasValue Then Return Nothing
            If AcademicYearLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals AcademicYear; otherwise the list is searched again.
            If m_AcademicYear_AcademicYearLK Is Nothing OrElse m_AcademicYear_AcademicYearLK.ID <> AcademicYear Then
                For Each lookupItem As LKAcademicYearViewModel In AcademicYearLK
                    If lookupItem.ID = AcademicYear Then
                        m_AcademicYear_AcademicYearLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_AcademicYear_AcademicYearLK
        End Get
        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing clears the cached entry and leaves AcademicYear as it is.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing AndAlso (AcademicYear Is Nothing OrElse AcademicYear <> m_AcademicYear_AcademicYearLK.ID) Then
                AcademicYear = m_AcademicYear_AcademicYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property PaymentSchedule_PaymentScheduleLK As LKPaymentScheduleViewModel
        Get
            Return m_PaymentSchedule_PaymentScheduleLK
        End Get
        Set(value As LKPaymentScheduleViewModel)
            ' Setting Nothing clears the cached entry and leaves PaymentSchedule as it is.
            m_PaymentSchedule_PaymentScheduleLK = value
            If m_PaymentSchedule_PaymentScheduleLK IsNot Nothing AndAlso (PaymentSchedule Is Nothing OrElse PaymentSchedule <> m_PaymentSchedule_PaymentScheduleLK.ID) Then
                PaymentSchedule = m_PaymentSchedule_PaymentScheduleLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
