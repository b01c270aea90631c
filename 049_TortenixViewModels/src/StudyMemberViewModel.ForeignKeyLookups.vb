Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>Foreign-key lookups of the record, resolved from the key columns.</summary>
Partial Public Class StudyMemberViewModel

    Public Property PupilID_PupilLK As LKPupilViewModel
        Get
            If PupilID <> Guid.Empty AndAlso (m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID) Then
                ' Loaded in the background; the record for a new key shows on a later read.
                Task.Run(Async Function() As Task
                             Await EnsurePupilID_PupilLKLoaded()
                         End Function)
            End If
            Return m_PupilID_PupilLK
        End Get
        Set(value As LKPupilViewModel)
            m_PupilID_PupilLK = value
            If m_PupilID_PupilLK IsNot Nothing AndAlso PupilID <> m_PupilID_PupilLK.ID Then
                PupilID = m_PupilID_PupilLK.ID
                Modified = True
            End If
        End Set
    End Property

    Public Async Function EnsurePupilID_PupilLKLoaded() As Task
        If m_PupilID_PupilLK Is Nothing OrElse m_PupilID_PupilLK.ID <> PupilID Then
            Dim proxy As New PupilProxy
            Dim reply As ServerLKModelReplyContext(Of LKPupilModel) = Await proxy.PupilLookupItemAsync(PupilID, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup Pupil", reply.ErrorContext, Nothing)
            Else
                m_PupilID_PupilLK = New LKPupilViewModel With {.LKPupilModel = reply.Model}
                RaisePropertyChanged(NameOf(PupilID_PupilLK))
                LookupPopulated(NameOf(PupilID_PupilLK))
            End If
        End If
    End Function

    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        If m_Debtor_DebtorLK Is Nothing OrElse m_Debtor_DebtorLK.ID <> Debtor Then
            Dim reply As ServerLKModelReplyContext(Of LKDebtorModel) = Await New DebtorProxy().DebtorLookupItemAsync(Debtor, False)
            If reply.Success = False Then
                DisplayErrorMessage("Lookup Debtor", reply.ErrorContext, Nothing)
            Else
                m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = reply.Model}
                RaisePropertyChanged(NameOf(Debtor_DebtorLK))
                LookupPopulated(NameOf(Debtor_DebtorLK))
            End If
        End If
    End Function

End Class
