' Maps the applicant's Remission key to its LKRemissionViewModel lookup record and caches it in
' m_Remission_RemissionLK. The getter takes the record from an owning RemissionViewModel when
' there is one. Otherwise it searches the parent collection's RemissionLK list, or this object's
' own list when there is no parent collection. The setter writes the chosen record's ID back to
' Remission and flags the edit.
Partial Public Class TuitionApplicantViewModel

    Private m_Remission_RemissionLK As LKRemissionViewModel

#Region "RemissionLK"

    Public Property Remission_RemissionLK() As LKRemissionViewModel
        Get
            If Remission Is Nothing Then
                Return Nothing
            End If

            ' Inside a RemissionViewModel's collection, the parent's own record is returned
            ' directly and is never cached here.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
            ParentCollection.ParentUpdateableViewModel.GetType Is GetType(RemissionViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, RemissionViewModel).LKRemissionViewModel

            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.RemissionLK Is Nothing Then
                Return Nothing
            ElseIf ParentCollection Is Nothing AndAlso (RemissionLK Is Nothing) Then
                Return Nothing
            End If

            'if not yet fetched, or the current view value is different - refetch
            If m_Remission_RemissionLK Is Nothing OrElse m_Remission_RemissionLK.ID <> Remission Then
                m_Remission_RemissionLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each rec As LKRemissionViewModel In ParentCollection.RemissionLK
                        If rec.ID = Remission Then
                            m_Remission_RemissionLK = rec
                            Exit For
                        End If
                    Next
                Else
                    For Each rec As LKRemissionViewModel In RemissionLK
                        If rec.ID = Remission Then
                            m_Remission_RemissionLK = rec
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_Remission_RemissionLK
        End Get
        Set(value As LKRemissionViewModel)
            ' Assigning Nothing only clears the cache and leaves Remission unchanged, so the next
            ' read looks the record up again.
            m_Remission_RemissionLK = value

            'update the property value if required
            If m_Remission_RemissionLK IsNot Nothing AndAlso (Remission <> m_Remission_RemissionLK.ID OrElse Remission Is Nothing) Then
                Remission = m_Remission_RemissionLK.ID
                ' An attached item reports the edit through its collection rather than through
                ' itself.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

#End Region

End Class
