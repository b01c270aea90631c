Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class StudyMemberViewModel
    ''' <summary>
    ''' Loads the previous enrolment record for the current PreviousStudyMember key. It returns at
    ''' once when the cache already matches the key or there is no key.
    ''' </summary>
    Public Async Function EnsurePreviousStudyMember_StudyMemberLKLoadedAsync() As Task
        ' The ID test is reached only after both null checks, so a nullable comparison never
        ' decides this branch.
        If m_PreviousStudyMember_StudyMemberLK IsNot Nothing AndAlso
            PreviousStudyMember IsNot Nothing AndAlso
            m_PreviousStudyMember_StudyMemberLK.ID = PreviousStudyMember Then
            Return
        End If
        If PreviousStudyMember Is Nothing Then
            Return
        End If
        ' The checks are repeated inside the task because PreviousStudyMember may change between
        ' the outer check and the moment the task runs. If the key became Nothing in that time,
        ' the cache is cleared instead of loaded.
        Await Task.Run(
            Async Function()
                If m_PreviousStudyMember_StudyMemberLK IsNot Nothing AndAlso
                 PreviousStudyMember IsNot Nothing AndAlso
                 m_PreviousStudyMember_StudyMemberLK.ID = PreviousStudyMember Then
                    Return
                End If
                If PreviousStudyMember Is Nothing Then
                    m_PreviousStudyMember_StudyMemberLK = Nothing
                    Return
                End If
                Await Bootstrapper.Session.LoadAsync(Of LKStudyMemberModel)(m_PreviousStudyMember_StudyMemberLK, PreviousStudyMember)
            End Function
        )
    End Function

End Class
