' Exposes values from linked lookup view models on the applicant. Activity_Archive reads the
' Archive flag of Activity_ActivityLK. ActivityPlan_ActivityPlanLK keeps a cached lookup matched
' to the ActivityPlan key and starts a background load when the cache is empty or its ID differs.
' Setting the lookup writes its ID back to ActivityPlan and flags a change.
Imports System
Imports System.ComponentModel
Imports System.Threading.Thread
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class TuitionApplicantViewModel

#Region " Activity Extension "

#Region " Activity_RequiresSubjects "
#End Region
#Region " Activity_ReportDiscipline "
#End Region
#Region " Activity_Archive "
    <VSEditor("tblActivity", "Archive")>
    Public ReadOnly Property Activity_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Yields False when no lookup is loaded or its Archive value is Nothing.
                Return If(Activity_ActivityLK?.Archive, False)
            End If
        End Get
    End Property
#End Region

#End Region
#Region " ActivityPlan class extension "
#Region " ActivityPlan_ActivityPlanLK "

    Public Property ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
        Get
            If ActivityPlan IsNot Nothing Then
                If m_ActivityPlan_ActivityPlanLK IsNot Nothing Then
                    ' A cached lookup whose ID differs from the current key counts as stale and
                    ' falls through to a reload.
                    If Not ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID Then
                    Else
                        Return m_ActivityPlan_ActivityPlanLK
                    End If
                End If
                ' The getter does not wait for this load, so it returns the old cached value,
                ' possibly Nothing or stale, until the load finishes.
                Threading.Tasks.Task.Run(Async Function() As Task
                                             Await GetActivityPlan_ActivityPlanLKAsync()
                                         End Function)
            Else
                ' With no key, the cache is cleared so an old lookup cannot be returned.
                m_ActivityPlan_ActivityPlanLK = Nothing
            End If
            Return m_ActivityPlan_ActivityPlanLK
        End Get
        Set
            m_ActivityPlan_ActivityPlanLK = Value
            If Not m_ActivityPlan_ActivityPlanLK Is Nothing Then
                ' The key is written only when it differs, so assigning the same lookup flags no
                ' change; assigning Nothing leaves ActivityPlan unchanged.
                If ActivityPlan Is Nothing OrElse Not (ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID) Then
                    ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID
                    ' Attached items flag their ParentCollection instead of themselves.
                    If Me.Attached = True Then
                        ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityPlan_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DisplayName)"
            Else
                ' Nothing while the lookup has not been loaded.
                Return ActivityPlan_ActivityPlanLK?.DisplayName
            End If
        End Get
    End Property

#End Region
#Region " ActivityPlan_ActivityPlanDsc "
#End Region
#Region " ActivityPlan_ServiceType "
#End Region
#Region " ActivityPlan_Debtor "
#End Region
#Region " ActivityPlan_ContactCategory "
#End Region
#Region " ActivityPlan_VenueID "
#End Region
#Region " ActivityPlan_StartDate "
#End Region
#Region " ActivityPlan_EndDate "
#End Region
#Region " ActivityPlan_Activity "
#End Region
#Region " ActivityPlan_GroupID "
#End Region
#Region " ActivityPlan_Audition "
#End Region
#Region " ActivityPlan_EventID "
#End Region
#Region " ActivityPlan_ExamSession "
#End Region
#Region " ActivityPlan_LinkedToTerms "
#End Region

#End Region

End Class
