' Exposes hire properties that are read through lookup view models rather than stored directly:
' the archive flag of the resource type, and the service type lookup item with its display name.
' ServiceType_ServiceTypeLK is the hub: it resolves the ServiceType ID to an item from the parent
' collection's list when attached, or from this object's own list, and caches the match. Setting
' it writes the ID back and flags the change.
Imports System.ComponentModel
Imports Tortenix.Core.Company
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.ClientServices.Company
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Company
Imports Tortenix.Xperios.Models.CRM
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.Web.HttpUtility

Partial Public Class HireViewModel

#Region "ResourceTypeLK inherited"
#Region "ResourceType_ResourceTypeDsc"


#End Region


#Region "ResourceType_ResourceGroup"




#End Region

#Region "ResourceType_Archive"

    <VSEditor("tblResourceType", "Archive")>
    Public ReadOnly Property ResourceType_Archive As Boolean
        Get
            ' In design mode no lookup data is loaded, so a fixed False is returned.
            If Bootstrapper.IsDesignMode Then Return False
            Return ResourceType_ResourceTypeLK?.Archive
        End Get
    End Property



#End Region
#End Region


#Region "ServiceTypeLK inherited"
#Region "ServiceType_ServiceTypeLK"

    ''' <summary>
    ''' Cached lookup item; it is only trusted while its ID equals ServiceType.
    ''' </summary>
    Private m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel

    Public Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' When the owning view model is exactly ServiceTypeViewModel, its own lookup is
            ' returned directly and the cache is bypassed.
            If ParentCollection?.ParentUpdateableViewModel?.GetType Is GetType(ServiceTypeViewModel) Then Return CType(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            ' Returns Nothing when there is no lookup list to search in.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then Return Nothing
            ' A stale cache is rebuilt: if the cached item has ID 3 and ServiceType is now 5, the
            ' cache is cleared and the list is scanned for 5. If nothing matches, the result is
            ' Nothing.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                m_ServiceType_ServiceTypeLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each item In ParentCollection.ServiceTypeLK
                        If item.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = item
                            Exit For
                        End If
                    Next
                Else
                    For Each item In ServiceTypeLK
                        If item.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = item
                            Exit For
                        End If
                    Next
                End If

            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(ByVal Value As LKServiceTypeViewModel)
            m_ServiceType_ServiceTypeLK = Value
            ' Assigning Nothing only clears the cache; ServiceType keeps its value.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID
                ' An attached item marks its collection as modified; a detached item marks itself.
                If Me.Attached Then
                    ParentCollection.Modified = True
                Else
                    Me.Modified = True
                End If
            End If
        End Set
    End Property

#End Region


    Public ReadOnly Property ServiceType_DisplayName As String
        Get
            ' Placeholder text shown in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return ServiceType_ServiceTypeLK?.DisplayName
        End Get
    End Property


#Region "ServiceType_ServiceTypeDsc"




#End Region


#Region "ServiceType_ServiceTypeCategory"





#End Region


#Region "ServiceType_ServiceTypeFullDsc"




#End Region


#Region "ServiceType_LedgerCode"




#End Region


#Region "ServiceType_Department"




#End Region


#Region "ServiceType_TermsAndConditionsURL"




#End Region


#Region "ServiceType_TermsAndConditions"




#End Region


#Region "ServiceType_FromEmail"




#End Region


#Region "ServiceType_ReplyEmail"




#End Region


#Region "ServiceType_EnquiryTelNo"




#End Region


#Region "ServiceType_OfferDiscountCodes"




#End Region


#Region "ServiceType_DaysOffersOpen"




#End Region


#Region "ServiceType_OfferOpenPeriodText"



#End Region


#End Region

End Class
