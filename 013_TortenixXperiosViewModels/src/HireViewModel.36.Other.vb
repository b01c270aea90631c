Imports System.ComponentModel
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

' Lines of another version moved out of HireViewModel.36.vb (out of the build, see the vbproj)
Partial Public Class HireViewModel

    Public Property TeacherSummary_IsExpanded As Boolean
        Get
            Return Me.m_TeacherSummary_IsExpanded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_TeacherSummary_IsExpanded, value, "") Then
                If value Then
                    RaisePropertyChanged(NameOf(TeacherSummary_IsExpanded))

                    Task.Run(
                    Async Function() As Task

                        'Continue if Managed or above
                        Dim Permitted As Boolean = XperiosViewModel.ClientReference.User_IsAccessPermitted(User98AccessEnum.Managed)
                        If Permitted = False Then Exit Function

                    End Function)
                End If
            End If
        End Set
    End Property
    Private m_TeacherSummary_IsExpanded As Boolean

    Public Property SchoolSummary_IsExpanded As Boolean
        Get
            Return Me.m_SchoolSummary_IsExpanded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_SchoolSummary_IsExpanded, value, "") Then
                If value Then
                    RaisePropertyChanged(NameOf(SchoolSummary_IsExpanded))

                    Task.Run(
                    Async Function() As Task

                        'Continue if Managed or above
                        Dim Permitted As Boolean = XperiosViewModel.ClientReference.User_IsAccessPermitted(User98AccessEnum.Managed)
                        If Permitted = False Then Exit Function

                    End Function)
                End If
            End If
        End Set
    End Property
    Private m_SchoolSummary_IsExpanded As Boolean

    Public Property CentreSummary_IsExpanded As Boolean
        Get
            Return Me.m_CentreSummary_IsExpanded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Me.m_CentreSummary_IsExpanded, value, "") Then
                If value Then
                    RaisePropertyChanged(NameOf(CentreSummary_IsExpanded))

                    Task.Run(
                    Async Function() As Task

                        'Continue if Managed or above
                        Dim Permitted As Boolean = XperiosViewModel.ClientReference.User_IsAccessPermitted(User98AccessEnum.Managed)
                        If Permitted = False Then Exit Function

                    End Function)
                End If
            End If
        End Set
    End Property
    Private m_CentreSummary_IsExpanded As Boolean

    ''' <summary>
    ''' Returns at once, with no reply, when m_Logged is set. Otherwise the hire is reloaded first,
    ''' because the deposit, rate and remission steps below read the refreshed hire and pupil
    ''' activity data.
    ''' </summary>
    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)
        If m_Logged Then Exit Function

        'Refresh data
        'ordered according to hire
        'ensure remission applied correctly to Hire and PupilActivity data
        Await LoadHireAsync()

        'Then reload data that depend on Hire and PupilActivity layers
        'Ensure deposit value is updated
        m_HasDeposit = Nothing
        'Need to ensure that the rate is correctly reflected by the hire transaction
        Await ApplyActivityRateAsync(ForceApply:=True)

        'Just before completing the Create/Save Hire Command (to Web API) 
        'ensure that the remission basket, items and evidence are updated for this Hire
        If Remission IsNot Nothing Then
            ' Remission assessments are only refreshed when a remission is set, so hires without
            ' one make no extra call.
            Await GetRemissionAssessmentsAsync(True)
        End If

        RaisePropertyChanged(NameOf(ResourceAssignmentsLoaded))
        RaisePropertyChanged(NameOf(ResourceAssignments))

        ' Dropping the cached applicant makes the next read of TuitionApplicantViewModel start a
        ' fresh load instead of returning data from before the save.
        m_TuitionApplicantViewModel = Nothing


        ' The service type behaviour runs last, so it sees the hire, rate and remission data
        ' already refreshed.
        Await ServiceTypeCustomBehaviour.AfterUpdateUserCodeAsync()

    End Function

    Public Async Function LoadHireRemissionEvidenceAsync() As Task(Of ServerReplyContext)

        ' A new collection replaces any earlier one on each call. Evidence rows are matched from
        ' this RemissionApplicationID to the evidence "ID".
        RemissionEvidenceViewModelCollection = New RemissionEvidenceViewModelCollection(Me,
                                                                                      "uftPupilRemissionApplication",
                                                                                      NameOf(BaseModelDataSet.tblRemissionEvidence),
                                                                                      NameOf(RemissionApplicationID),
                                                                                      "ID")

        Dim operation = Await RemissionEvidenceViewModelCollection.LoadAsync(ApplyViewForUser:=True)

        Return operation
    End Function

    Public Async Function LoadHireAsync() As Task(Of ServerReplyContext)

        ' A HireID at its default value has no hire to reload, so this reports success without
        ' calling the lookup.
        If Me.HireID = Nothing Then
            Return New ServerReplyContext(True)
        End If
        ' Hires are reloaded through the parent collection with the same assignment filter, so
        ' sibling hires stay in step.
        Dim operation = Await Me.ParentCollection.LoadLookupHiresAsync(False, ResourceAssignmentFilter)

        Return operation


    End Function

    Private Async Function LoadLookupSchoolAsync() As Task(Of ServerReplyContext)
        Return Await TeacherViewModel.LoadLookupSchoolAsync()
    End Function

    Private Async Function LoadLookupCentreAsync() As Task(Of ServerReplyContext)
        Return Await HireStudyCentreViewModel.LoadLookupCentreAsync()
    End Function



    ''' <summary>
    ''' The reply from the service type behaviour is passed back unchanged, whether it was cancelled
    ''' or not.
    ''' </summary>
    Protected Friend Overrides Async Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))
        Dim calculate As ServerObjectReplyContext(Of CalculationOutput) = Await Me.ServiceTypeCustomBehaviour.CalculateValuesAsync(AcademicYearTerm)
        If calculate.Cancel Then Return calculate
        Return calculate
    End Function
End Class
