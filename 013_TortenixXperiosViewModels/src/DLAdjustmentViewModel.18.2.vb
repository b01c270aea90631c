' Resolves the service-type lookup item whose ID matches this row's ServiceType value. The getter
' prefers the lookup held by a parent ServiceTypeViewModel, otherwise searches the parent
' collection's ServiceTypeLK list, or the row's own list when it has no collection. A match is
' cached in m_ServiceType_ServiceTypeLK until ServiceType changes. The setter writes the chosen
' item's ID back and flags the change, and ServiceType_DisplayName reads the resolved item's name.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Public Partial Class DLAdjustmentViewModel

    Public Overloads Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' The exact type comparison with GetType means a subclass of ServiceTypeViewModel does
            ' not take this branch.
            If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ServiceTypeViewModel) Then
                Return CType(Me.ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ElseIf Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ServiceTypeLK Is Nothing Then
                Return Nothing
            ElseIf Me.ParentCollection Is Nothing AndAlso Me.ServiceTypeLK Is Nothing Then
                Return Nothing
            Else
                ' The list is searched again only when the cache is empty or stale, for example
                ' when the cached ID is 3 but ServiceType is now 5.
                If Me.m_ServiceType_ServiceTypeLK Is Nothing OrElse Me.m_ServiceType_ServiceTypeLK.ID <> Me.ServiceType Then
                    ' The cache is cleared first so that a failed search yields Nothing instead of
                    ' the old item.
                    Me.m_ServiceType_ServiceTypeLK = Nothing
                    If Me.ParentCollection IsNot Nothing Then
                        For Each xParentItm As LKServiceTypeViewModel In Me.ParentCollection.ServiceTypeLK
                            If xParentItm.ID = Me.ServiceType Then
                                Me.m_ServiceType_ServiceTypeLK = xParentItm
                                ' If IDs repeat, the first matching item wins.
                                Exit For
                            End If
                        Next xParentItm
                    Else
                        For Each xItm As LKServiceTypeViewModel In Me.ServiceTypeLK
                            If xItm.ID = Me.ServiceType Then
                                Me.m_ServiceType_ServiceTypeLK = xItm
                                Exit For
                            End If
                        Next xItm
                    End If
                End If
                ' This can be Nothing when no lookup item has the current ID, so every
                ' dependent property reads it with ?. to tolerate that.
                Return Me.m_ServiceType_ServiceTypeLK
            End If
        End Get
        Set(value As LKServiceTypeViewModel)
            Me.m_ServiceType_ServiceTypeLK = value
            ' Assigning Nothing or an item with the current ID changes nothing and marks nothing
            ' modified.
            If Me.m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso Me.ServiceType <> Me.m_ServiceType_ServiceTypeLK.ID Then
                Me.ServiceType = Me.m_ServiceType_ServiceTypeLK.ID
                ' When attached, the modification is recorded on the parent collection rather than
                ' on the row.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceType_DisplayName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If
            ' This yields Nothing when no lookup item resolves.
            Return Me.ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property















End Class
