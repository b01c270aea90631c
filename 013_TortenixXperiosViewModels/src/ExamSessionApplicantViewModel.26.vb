' Adds status rules and a cached service type lookup to the exam session applicant view model.
' AllowWithdrawal and IncludeInFilteredList accept the same three status codes. The getter of
' ServiceType_ServiceTypeLK maps the ServiceType ID to a lookup row and caches it. The setter
' writes the row's ID back and flags a change.
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.Models


Partial Public Class ExamSessionApplicantViewModel

#Region " Display Language Properties "






#End Region

    Public Overrides Function AllowWithdrawal() As Boolean
        Return (Status = "A" OrElse Status = "M" OrElse Status = "R")
    End Function



    Public Overrides Function IncludeInFilteredList() As Boolean
        Return (Status = "A" OrElse Status = "R" OrElse Status = "M")
    End Function


#Region "ServiceType_ServiceTypeModel"

    Public Overloads Property ServiceType_ServiceTypeLK As LKServiceTypeViewModel
        Get
            ' The check matches the parent's exact type, so a subclass of ServiceTypeViewModel
            ' falls through to the list search. When it matches, the parent's row is returned
            ' without using or updating the cache.
            If ParentCollection?.ParentUpdateableViewModel?.GetType() Is GetType(ServiceTypeViewModel) Then
                Return CType(ParentCollection.ParentUpdateableViewModel, ServiceTypeViewModel).LKServiceTypeViewModel
            End If

            ' This request originates from Lookup Lists
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ServiceTypeLK Is Nothing Then Return Nothing
            ' Returns Nothing when no lookup list is available from either the parent collection
            ' or this object.
            If ParentCollection Is Nothing AndAlso ServiceTypeLK Is Nothing Then Return Nothing

            ' The cached row is kept only while its ID still equals ServiceType. If ServiceType
            ' changes from 3 to 5, the cache is cleared and the list is scanned again. If no row
            ' has ID 5, the getter returns Nothing.
            If m_ServiceType_ServiceTypeLK Is Nothing OrElse m_ServiceType_ServiceTypeLK.ID <> ServiceType Then
                m_ServiceType_ServiceTypeLK = Nothing
                If ParentCollection IsNot Nothing Then
                    For Each LKServiceTypeViewModel As LKServiceTypeViewModel In ParentCollection.ServiceTypeLK
                        If LKServiceTypeViewModel.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = LKServiceTypeViewModel
                            Exit For
                        End If
                    Next
                Else
                    For Each LKServiceTypeViewModel As LKServiceTypeViewModel In ServiceTypeLK
                        If LKServiceTypeViewModel.ID = ServiceType Then
                            m_ServiceType_ServiceTypeLK = LKServiceTypeViewModel
                            Exit For
                        End If
                    Next
                End If
            End If
            Return m_ServiceType_ServiceTypeLK
        End Get
        Set(value As LKServiceTypeViewModel)
            m_ServiceType_ServiceTypeLK = value

            ' Assigning Nothing clears the cache but leaves ServiceType as it was. Assigning a row
            ' with the current ID marks nothing modified.
            If m_ServiceType_ServiceTypeLK IsNot Nothing AndAlso ServiceType <> m_ServiceType_ServiceTypeLK.ID Then
                ServiceType = m_ServiceType_ServiceTypeLK.ID

                ' An attached item flags its parent collection rather than itself.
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
