' Maps the time slot and interest source IDs stored on an exam session applicant to their lookup
' view models, and writes a lookup's ID back when one is assigned. The time slot lookup is cached
' and refreshed by a background load. The interest source lookup is resolved at once from lookup
' lists. Both setters flag a change on the parent collection when attached, otherwise on this
' object.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ExamSessionApplicantViewModel

#Region "ExamSessionGrade Properties"





#End Region

#Region "ExamSessionTimeSlot Properties"
    Public Property ExamSessionTimeSlot_ExamSessionTimeSlotLK As LKExamSessionTimeSlotViewModel
        Get
            ' Without a stored ID the cached lookup is cleared, so the getter returns Nothing.
            If Me.ExamSessionTimeSlot IsNot Nothing Then
                If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK IsNot Nothing Then
                    ' A cached item whose ID differs from the stored ID (say 4 cached, 9 stored)
                    ' is stale. A reload is started and the stale item is still returned.
                    If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID <> Me.ExamSessionTimeSlot Then
                        ' The load is started with Task.Run and not awaited, so this read returns
                        ' the current cache without waiting.
                        Task.Run(AddressOf EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync)
                    End If
                Else
                    Task.Run(AddressOf EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync)
                End If
            Else
                m_ExamSessionTimeSlot_ExamSessionTimeSlotLK = Nothing
            End If
            Return m_ExamSessionTimeSlot_ExamSessionTimeSlotLK
        End Get
        Set(value As LKExamSessionTimeSlotViewModel)
            m_ExamSessionTimeSlot_ExamSessionTimeSlotLK = value
            If m_ExamSessionTimeSlot_ExamSessionTimeSlotLK IsNot Nothing Then
                ' If the stored ID is Nothing, the <> comparison is not True. The Is Nothing check
                ' makes sure the ID is still written in that case.
                If Me.ExamSessionTimeSlot <> m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID OrElse Me.ExamSessionTimeSlot Is Nothing Then
                    Me.ExamSessionTimeSlot = m_ExamSessionTimeSlot_ExamSessionTimeSlotLK.ID
                    ' An attached item reports the change through its parent collection instead of
                    ' its own flag.
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ExamSessionTimeSlot_DisplayName As String
        Get
            ' A placeholder name is shown in the designer in place of a lookup.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return ExamSessionTimeSlot_ExamSessionTimeSlotLK?.DisplayName
        End Get
    End Property





#End Region

#Region "InterestSource Properties"
    Public Overloads Property InterestSource_InterestSourceLK As LKInterestSourceViewModel
        Get
            If Me.InterestSource IsNot Nothing Then
                ' If the parent view model is itself an InterestSourceViewModel, its own lookup is
                ' returned and no list is searched.
                If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(InterestSourceViewModel) Then
                    Return CType(Me.ParentCollection.ParentUpdateableViewModel, InterestSourceViewModel).LKInterestSourceViewModel
                ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.InterestSourceLK Is Nothing Then
                    Return Nothing
                ElseIf ParentCollection Is Nothing AndAlso InterestSourceLK Is Nothing Then
                    Return Nothing
                Else
                    If m_InterestSource_InterestSourceLK IsNot Nothing Then
                        ' A cached item that no longer matches the stored ID is dropped first. So
                        ' stored 7, cached 5, and no 7 in the list returns Nothing, not 5.
                        If m_InterestSource_InterestSourceLK.ID <> Me.InterestSource Then
                            m_InterestSource_InterestSourceLK = Nothing
                        End If
                    End If
                    If ParentCollection IsNot Nothing Then
                        ' This is a linear search, and the first item with a matching ID wins.
                        For Each Iteml In ParentCollection.InterestSourceLK
                            If Iteml.ID = Me.InterestSource Then
                                m_InterestSource_InterestSourceLK = Iteml
                                Exit For
                            End If
                        Next
                    Else
                        For Each Iteml In InterestSourceLK
                            If Iteml.ID = Me.InterestSource Then
                                m_InterestSource_InterestSourceLK = Iteml
                                Exit For
                            End If
                        Next
                    End If
                    Return m_InterestSource_InterestSourceLK
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As LKInterestSourceViewModel)
            ' Assigning Nothing clears only the cache; the stored ID stays, and the next read
            ' searches again.
            m_InterestSource_InterestSourceLK = value
            If m_InterestSource_InterestSourceLK IsNot Nothing Then
                If Me.InterestSource <> m_InterestSource_InterestSourceLK.ID OrElse Me.InterestSource Is Nothing Then
                    Me.InterestSource = m_InterestSource_InterestSourceLK.ID
                    If Me.Attached = True Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property InterestSource_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return InterestSource_InterestSourceLK?.DisplayName
        End Get
    End Property
#End Region

End Class
