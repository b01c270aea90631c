' The foreign-key lookups this class reads (FK_EntityLK), in the pattern of the generated ones
' beside them: the entry of the lookup list, or the loaded entry, whose ID is the key.
Partial Public Class TeacherPayClaimViewModel

    Public Property ActivityPlanYear_ActivityPlanYearLK As LKActivityPlanYearViewModel
        Get
            Return m_ActivityPlanYear_ActivityPlanYearLK
        End Get
        Set(value As LKActivityPlanYearViewModel)
            ' Setting Nothing clears the cached entry and leaves ActivityPlanYear as it is.
            m_ActivityPlanYear_ActivityPlanYearLK = value
            If m_ActivityPlanYear_ActivityPlanYearLK IsNot Nothing AndAlso (ActivityPlanYear Is Nothing OrElse ActivityPlanYear <> m_ActivityPlanYear_ActivityPlanYearLK.ID) Then
                ActivityPlanYear = m_ActivityPlanYear_ActivityPlanYearLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property DiaryID_DiaryLK As LKDiaryViewModel
        Get
            Return m_DiaryID_DiaryLK
        End Get
        Set(value As LKDiaryViewModel)
            ' Setting Nothing clears the cached entry and leaves DiaryID as it is.
            m_DiaryID_DiaryLK = value
            If m_DiaryID_DiaryLK IsNot Nothing AndAlso (DiaryID Is Nothing OrElse DiaryID <> m_DiaryID_DiaryLK.ID) Then
                DiaryID = m_DiaryID_DiaryLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property PayScale_PayScaleLK As LKPayScaleViewModel
        Get
            If Not PayScale.HasValue Then Return Nothing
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
            If m_PayScale_PayScaleLK IsNot Nothing AndAlso (PayScale Is Nothing OrElse PayScale <> m_PayScale_PayScaleLK.ID) Then
                PayScale = m_PayScale_PayScaleLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TaskResult_TaskResultLK As LKTaskResultViewModel
        Get
            If Not TaskResult.HasValue Then Return Nothing
            If TaskResultLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TaskResult; otherwise the list is searched again.
            If m_TaskResult_TaskResultLK Is Nothing OrElse m_TaskResult_TaskResultLK.ID <> TaskResult Then
                For Each lookupItem As LKTaskResultViewModel In TaskResultLK
                    If lookupItem.ID = TaskResult Then
                        m_TaskResult_TaskResultLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TaskResult_TaskResultLK
        End Get
        Set(value As LKTaskResultViewModel)
            ' Setting Nothing clears the cached entry and leaves TaskResult as it is.
            m_TaskResult_TaskResultLK = value
            If m_TaskResult_TaskResultLK IsNot Nothing AndAlso (TaskResult Is Nothing OrElse TaskResult <> m_TaskResult_TaskResultLK.ID) Then
                TaskResult = m_TaskResult_TaskResultLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TeacherContract_TeacherContractLK As LKTeacherContractViewModel
        Get
            If Not TeacherContract.HasValue Then Return Nothing
            If TeacherContractLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherContract; otherwise the list is searched again.
            If m_TeacherContract_TeacherContractLK Is Nothing OrElse m_TeacherContract_TeacherContractLK.ID <> TeacherContract Then
                For Each lookupItem As LKTeacherContractViewModel In TeacherContractLK
                    If lookupItem.ID = TeacherContract Then
                        m_TeacherContract_TeacherContractLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherContract_TeacherContractLK
        End Get
        Set(value As LKTeacherContractViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherContract as it is.
            m_TeacherContract_TeacherContractLK = value
            If m_TeacherContract_TeacherContractLK IsNot Nothing AndAlso (TeacherContract Is Nothing OrElse TeacherContract <> m_TeacherContract_TeacherContractLK.ID) Then
                TeacherContract = m_TeacherContract_TeacherContractLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public Property TeacherID_TeacherLK As LKTeacherViewModel
        Get
            If TeacherLK Is Nothing Then Return Nothing
            ' The cached entry is kept while its ID equals TeacherID; otherwise the list is searched again.
            If m_TeacherID_TeacherLK Is Nothing OrElse m_TeacherID_TeacherLK.ID <> TeacherID Then
                For Each lookupItem As LKTeacherViewModel In TeacherLK
                    If lookupItem.ID = TeacherID Then
                        m_TeacherID_TeacherLK = lookupItem
                        Exit For
                    End If
                Next
            End If
            Return m_TeacherID_TeacherLK
        End Get
        Set(value As LKTeacherViewModel)
            ' Setting Nothing clears the cached entry and leaves TeacherID as it is.
            m_TeacherID_TeacherLK = value
            If m_TeacherID_TeacherLK IsNot Nothing AndAlso TeacherID <> m_TeacherID_TeacherLK.ID Then
                TeacherID = m_TeacherID_TeacherLK.ID
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

End Class
