' Adds lookup-backed properties: a remission archive flag read through Remission_RemissionLK, and
' a service-type lookup that resolves the ServiceType ID to an LKServiceTypeViewModel. The getter
' takes the lookup from an owning ServiceTypeViewModel when there is one. Otherwise it searches
' the parent collection's lookup list, or the instance's own list when detached, and caches the
' match until the ID changes. Setting it writes the ID back and flags a change, and the display
' name reads through the resolved entry.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ServiceTypeModel
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class TuitionApplicantViewModel

#Region "REMISSION PROPERTIES"







    <VSEditor("tblRemission", "Archive")>
    Public ReadOnly Property Remission_Archive As Boolean
        Get
            ' In design mode this returns Nothing, which a Boolean reads as False; at runtime a
            ' missing lookup also gives False through GetValueOrDefault.
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If
            Return (Remission_RemissionLK?.Archive).GetValueOrDefault()
        End Get
    End Property



#End Region


#Region "ServiceType Properties"
    ''' <summary>
    ''' Holds the resolved entry; each get rechecks that its ID still equals ServiceType before
    ''' reusing it.
    ''' </summary>
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' The type check is an exact match, so a subclass of ServiceTypeViewModel falls
            ' through to the list search below.
            If Me.ParentCollection IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso
               Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel

            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing

            ElseIf Me.ParentCollection Is Nothing AndAlso Me.ServiceTypeLK Is Nothing Then
                Return Nothing

            ElseIf m_ServiceType_ServiceTypeLK Is Nothing OrElse
               m_ServiceType_ServiceTypeLK.ID <> ServiceType Then

                m_ServiceType_ServiceTypeLK = Nothing
                If Me.ParentCollection IsNot Nothing Then
                    For Each poItem In ParentCollection.ServiceTypeLK
                        ' The first entry with a matching ID wins. When no entry matches, the
                        ' cached field stays Nothing.
                        If poItem.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = poItem
                            Exit For
                        End If
                    Next
                Else
                    For Each poItem In ServiceTypeLK
                        If poItem.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = poItem
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            m_ServiceType_ServiceTypeLK = value
            ' Assigning Nothing clears the cache but keeps ServiceType, so the next get resolves
            ' the entry again from the ID.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' Attached items record the change on their parent collection rather than on
                ' themselves.
                If Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            ' This is a design-time placeholder; at runtime the value is Nothing when no entry
            ' resolves.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property






































#End Region

End Class
