' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class PaymentScheduleLineViewModel

    Public Property PaymentSchedule_PaymentScheduleLK As LKPaymentScheduleViewModel
        Get
            Return m_PaymentSchedule_PaymentScheduleLK
        End Get
        Set(value As LKPaymentScheduleViewModel)
            ' Setting Nothing clears the cached entry and leaves PaymentSchedule as it is.
            m_PaymentSchedule_PaymentScheduleLK = value
            If m_PaymentSchedule_PaymentScheduleLK IsNot Nothing AndAlso PaymentSchedule <> m_PaymentSchedule_PaymentScheduleLK.ID Then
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
