' Resolves lookup view models for a group member's foreign keys. The service type lookup comes
' from a parent ServiceTypeViewModel or from a local list. The applicant and booker lookups are
' fetched from the server one item at a time. Each lookup is cached in a backing field and
' refreshed only when the cached item's ID no longer matches the key. Every successful fetch
' raises change notifications and calls LookupPopulated.
Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.DataProxy

Partial Public Class GroupMemberViewModel

#Region "Properties"

#Region "ServiceTypeLK"

    ''' <summary>
    ''' The getter checks its sources in a fixed order: the parent ServiceTypeViewModel, then the
    ''' parent collection's list, then this object's own list.
    ''' </summary>
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' The type check uses an exact type comparison, so a subclass of ServiceTypeViewModel
            ' takes the list path instead.
            If ParentCollection IsNot Nothing AndAlso
               ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
               ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ServiceTypeViewModel) Then

                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel

            ElseIf ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then

                Return Nothing

            ElseIf ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then

                Return Nothing

            Else

                ' Rescanning happens only when the cache is empty or stale. For example, with
                ' ServiceType = 5 and a cached item whose ID is 3, the list is searched for ID 5.
                If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then

                    ' When a parent collection exists, its list is used instead of this object's
                    ' own ServiceTypeLK.
                    If ParentCollection IsNot Nothing Then

                        For Each _Item In ParentCollection.ServiceTypeLK

                            If _Item.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = _Item
                                ' Only the first item with a matching ID is taken.
                                Exit For
                            End If

                        Next

                    Else

                        For Each _Item In ServiceTypeLK

                            If _Item.ID = ServiceType Then
                                m_ServiceType_ServiceTypeLK = _Item
                                Exit For
                            End If

                        Next

                    End If

                End If

                Return m_ServiceType_ServiceTypeLK

            End If

        End Get
        Set(value As LKServiceTypeViewModel)

            ' Assigning Nothing clears the cache but leaves ServiceType unchanged and sets no
            ' modified flag.
            m_ServiceType_ServiceTypeLK = value
            ' Assigning an item with the current ID does not mark anything as modified.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' When attached, the change is flagged on ParentCollection rather than on this
                ' object.
                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If

        End Set
    End Property



#End Region

#End Region


#Region "Methods"


    ''' <summary>
    ''' The server call is skipped when the cached item already has the current AuditionApplicant
    ''' ID. AuditionApplicant is read through .Value, so it must hold a value when the call is made.
    ''' </summary>
    Private Async Function AuditionApplicant_LookupAsync() As Task
        If m_AuditionApplicant_AuditionApplicantLK Is Nothing OrElse m_AuditionApplicant_AuditionApplicantLK.ID <> AuditionApplicant Then

            Dim CP As New AuditionApplicantProxy(UseMaster, False)
            Dim ret As ServerLKModelReplyContext(Of LKAuditionApplicantModel) = Await CP.AuditionApplicantLookupItemAsync(AuditionApplicant.Value)

            ' On failure the cache is left unchanged and no notifications are raised.
            If Not ret.Success Then
                DisplayErrorMessage("Lookup AuditionApplicant", ret.ErrorContext, Nothing)
            Else
                m_AuditionApplicant_AuditionApplicantLK = New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = ret.Model}
                ' Notifications go out for both the lookup and its display name so that bindings
                ' reread them.
                RaisePropertyChanged("AuditionApplicant_AuditionApplicantLK")
                RaisePropertyChanged("AuditionApplicant_DisplayName")
                LookupPopulated("AuditionApplicant_AuditionApplicantLK")
            End If

        End If
    End Function

    ''' <summary>
    ''' This is the same pattern with its own cache, so the invited applicant resolves independently
    ''' of AuditionApplicant.
    ''' </summary>
    Private Async Function InviteAuditionApplicant_LookupAsync() As Task
        If m_InviteAuditionApplicant_AuditionApplicantLK Is Nothing OrElse m_InviteAuditionApplicant_AuditionApplicantLK.ID <> InviteAuditionApplicant Then

            Dim CP As New AuditionApplicantProxy(UseMaster, False)
            Dim ret As ServerLKModelReplyContext(Of LKAuditionApplicantModel) = Await CP.AuditionApplicantLookupItemAsync(InviteAuditionApplicant.Value)

            If Not ret.Success Then
                DisplayErrorMessage("Lookup AuditionApplicant", ret.ErrorContext, Nothing)
            Else
                m_InviteAuditionApplicant_AuditionApplicantLK = New LKAuditionApplicantViewModel With {.LKAuditionApplicantModel = ret.Model}
                RaisePropertyChanged("InviteAuditionApplicant_AuditionApplicantLK")
                RaisePropertyChanged("InviteAuditionApplicant_DisplayName")
                LookupPopulated("InviteAuditionApplicant_AuditionApplicantLK")
            End If

        End If
    End Function

    ''' <summary>
    ''' The booker follows the same stale-check, fetch, then notify sequence.
    ''' </summary>
    Private Async Function Booker_LookupAsync() As Task
        If m_Booker_BookerLK Is Nothing OrElse m_Booker_BookerLK.ID <> Booker Then

            Dim CP As New BookerProxy(UseMaster, False)
            Dim ret As ServerLKModelReplyContext(Of LKBookerModel) = Await CP.BookerLookupItemAsync(Booker.Value)

            If Not ret.Success Then
                DisplayErrorMessage("Lookup Booker", ret.ErrorContext, Nothing)
            Else
                m_Booker_BookerLK = New LKBookerViewModel With {.LKBookerModel = ret.Model}
                RaisePropertyChanged("Booker_BookerLK")
                RaisePropertyChanged("Booker_DisplayName")
                LookupPopulated("Booker_BookerLK")
            End If

        End If
    End Function

#End Region

End Class
