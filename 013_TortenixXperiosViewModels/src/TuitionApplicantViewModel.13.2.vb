' Resolves an applicant's activity rate ID into a lookup item, exposes that item's display name,
' and supplies a visibility flag for the rate's charge-basis provision field. The lookup getter
' searches the parent collection's lookup list, or the object's own list when there is no parent,
' and caches the match. The setter writes the chosen item's ID back into ActivityRate and flags
' the change, so the getter and setter stay in sync through that ID.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Partial Public Class TuitionApplicantViewModel
#Region "Properties"

#Region "Activity Rate"

#Region "ActivityPlanID"
#End Region












    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible As Boolean
        Get
            ' Default returns Nothing, which a Boolean property turns into False, so it hides the
            ' field just like CheckVisibilityFalse. Any value not listed also falls through to
            ' False.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property












    '' This is the language based activity rate LOOKUP!
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            If ActivityRate Is Nothing Then Return Nothing
            ' The exact-type check means only an ActivityRateViewModel owner qualifies, not a
            ' subclass. Its lookup is returned as is, without matching the ID.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ActivityRateViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
            End If
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso ActivityRateLK Is Nothing Then Return Nothing

            ' For example, if the cached item has ID 5 and ActivityRate is now 7, the cache is
            ' cleared and the loop below looks for 7. If nothing matches, the property returns
            ' Nothing.
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                ' This probably changed and we are not in sync
                m_ActivityRate_ActivityRateLK = Nothing
            End If

            If ParentCollection IsNot Nothing Then
                For Each LKItem In ParentCollection.ActivityRateLK
                    If LKItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = LKItem
                        Exit For
                    End If
                Next
            Else
                For Each LKItem In ActivityRateLK
                    If LKItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = LKItem
                        Exit For
                    End If
                Next
            End If

            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            m_ActivityRate_ActivityRateLK = value

            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                ' A Nothing value changes nothing. Reassigning the item already held also changes
                ' nothing, so Modified is not raised.
                If ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse ActivityRate Is Nothing Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' An attached item reports its change through the parent collection instead of
                    ' itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when no lookup item matches the current ID.
            Return ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property


#End Region


#End Region


End Class
