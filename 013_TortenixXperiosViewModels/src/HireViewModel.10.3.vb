' Adds read-only properties to HireViewModel that expose fields of the linked academic year and
' activity rate lookup rows, together with label and visibility helpers for the screen.
' ActivityRate_ActivityRateLK turns the numeric ActivityRate key into a lookup view model. It
' looks first at the parent view model, then at the parent collection's lookup list, then at this
' instance's own list, and caches the match. Display properties read through that resolved object
' with null-propagation. Visibility properties turn the user-code check result into a Boolean, and
' design mode returns placeholder values instead of reading data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel

#Region "Fields - AcademicYearLK"

#Region "AcademicYear_AcademicYearNo"


#End Region

#Region "AcademicYear_DefaultFirstSession"





#End Region

#Region "AcademicYear_DefaultSessions"




#End Region

#Region "AcademicYear_OpenSchedule"




#End Region

#Region "AcademicYear_OpenPupilProgression"

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression() As Boolean
        Get
            ' In the designer no lookup data is loaded, so a fixed False is returned before the
            ' lookup is read.
            If Bootstrapper.IsDesignMode Then Return False
            Return AcademicYear_AcademicYearLK?.OpenProgression
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label() As String
        Get
            Dim strLabel As String = ""
            ' A user-defined label wins; otherwise the language string is used, with the English
            ' text as its default.
            If Not UserGetLabelDsc("AcademicYear_OpenPupilProgression", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible() As Boolean
        Get
            ' Any check result not listed below hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYear_Archive"

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return AcademicYear_AcademicYearLK?.Archive
        End Get
    End Property



#End Region

#End Region

#Region "Fields - ActivityRateLK"

    Public Overloads Property ActivityRate_ActivityRateLK() As LKActivityRateViewModel
        Get

            ' With no ActivityRate key there is nothing to resolve, so the cache is neither read
            ' nor updated.
            If Not ActivityRate Is Nothing Then
                If Not Me.ParentCollection Is Nothing Then
                    ' The exact-type comparison means only an ActivityRateViewModel parent, not a
                    ' subclass, supplies the lookup directly.
                    If Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ActivityRateViewModel) Then
                        'return the property directly from the parent rather than running it through the LK list - if it has been rerequested
                        Return CType(Me.ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
                    ElseIf Me.ParentCollection.ActivityRateLK Is Nothing Then
                        ' Without a lookup list to search, Nothing is returned and the cached
                        ' match is left as it is.
                        Return Nothing
                    End If
                Else
                    If Me.ActivityRateLK Is Nothing Then
                        Return Nothing
                    End If
                End If

                ' A cached match whose ID no longer equals the key is dropped. For example, with a
                ' cache of ID 3 and ActivityRate now 5, the cache is cleared and the list is
                ' searched for 5.
                If Not m_ActivityRate_ActivityRateLK Is Nothing AndAlso m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then m_ActivityRate_ActivityRateLK = Nothing
                ' The empty branch keeps a cache that still matches, so the lists are not searched
                ' again.
                If Not m_ActivityRate_ActivityRateLK Is Nothing AndAlso m_ActivityRate_ActivityRateLK.ID = ActivityRate Then
                ElseIf Not Me.ParentCollection Is Nothing Then
                    ' The linear search stops at the first matching ID; if no row matches, the
                    ' cache stays Nothing.
                    For Each viewModel As LKActivityRateViewModel In ParentCollection.ActivityRateLK
                        If viewModel.ID = ActivityRate Then
                            m_ActivityRate_ActivityRateLK = viewModel
                            Exit For
                        End If
                    Next
                Else
                    For Each viewModel As LKActivityRateViewModel In ActivityRateLK
                        If viewModel.ID = ActivityRate Then
                            m_ActivityRate_ActivityRateLK = viewModel
                            Exit For
                        End If
                    Next
                End If
                Return m_ActivityRate_ActivityRateLK
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As LKActivityRateViewModel)
            ' Setting Nothing clears only the cache and leaves the ActivityRate key unchanged.
            m_ActivityRate_ActivityRateLK = value
            If Not m_ActivityRate_ActivityRateLK Is Nothing Then
                ' When ActivityRate is empty this comparison yields Nothing rather than True, so
                ' the next line forces a change.
                Dim blnHasChanged? As Boolean = ActivityRate <> m_ActivityRate_ActivityRateLK.ID
                If Not ActivityRate.HasValue Then blnHasChanged = True
                If blnHasChanged Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' An attached row flags its parent collection as modified; a detached row
                    ' flags itself.
                    If Me.Attached Then
                        Me.ParentCollection.Modified = True
                    Else
                        Me.Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName() As String
        Get
            ' The designer shows a placeholder string instead of resolving the lookup.
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            Return ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property
#End Region
#Region "ActivityRate_ActivityRateDsc"



#End Region

#Region "ActivityRate_ActivityRateType"










#End Region

#Region "ActivityRate_ActivityRateChargeBasis"







    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible() As Boolean
        Get
            ' Unlike the academic year property, this one has no view-mode check, so
            ' VisibleIfHasValue shows the field whether or not a value is present.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property




#End Region

#Region "ActivityRate_ActivityPlanType"
#End Region

End Class
