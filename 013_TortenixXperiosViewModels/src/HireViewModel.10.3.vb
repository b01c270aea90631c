Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

#Region "Fields - AcademicYearLK"

#Region "AcademicYear_AcademicYearNo"
    ''' <summary>
    ''' A label configured by the user takes precedence. Otherwise the language string for the key
    ''' is used, with the English text as its fallback. Every _Label property in this class follows
    ''' the same rule.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AcademicYear_AcademicYearNo", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible() As Boolean
        Get
            ' Any visibility setting other than the three listed here hides the field.
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An academic year number of 0 counts as having no value.
                        If AcademicYear_AcademicYearNo = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYear_DefaultFirstSession"

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession() As Date
        Get
            ' In design mode this sample value is returned so the designer can render without a
            ' loaded academic year. CDate parses this text using the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing academic year gives a Nothing Date?, which converts to the default Date of
            ' 01-Jan-0001. The visibility rule for this field treats that default as having no
            ' value.
            Return AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted() As String
        Get
            Dim str As String = ""
            ' A formatted value configured by the user takes precedence over the built-in date
            ' format.
            If Not UserGetFormattedValue("AcademicYear_DefaultFirstSession", str) Then
                ' The date is formatted in the UI culture, so month abbreviations follow that
                ' culture. For example, 01-Jan-2000 gives "01-Jan-00" under an English culture.
                str = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultFirstSession", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing a Date with Nothing compares it with the default Date. So in
                        ' View mode, a missing academic year or an unset date hides the field.
                        If AcademicYear_DefaultFirstSession = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "AcademicYear_DefaultSessions"

    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no academic year this returns 0.
            Return AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AcademicYear_DefaultSessions", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    ' Both branches return True because 0 is a valid setting, so for this field
                    ' VisibleIfHasValue behaves the same as Visible.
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

#Region "AcademicYear_OpenSchedule"

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' With no academic year this returns False.
            Return AcademicYear_AcademicYearLK?.OpenSchedule
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenSchedule", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    ' Both branches return True because False is a valid setting, so
                    ' VisibleIfHasValue behaves the same as Visible.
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

#Region "AcademicYear_OpenPupilProgression"

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' With no academic year this returns False.
            Return AcademicYear_AcademicYearLK?.OpenPupilProgression
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AcademicYear_OpenPupilProgression", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    ' Both branches return True because False is a valid setting, so
                    ' VisibleIfHasValue behaves the same as Visible.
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
            ' With no academic year this returns False.
            Return AcademicYear_AcademicYearLK?.Archive
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("AcademicYear_Archive", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    ' Both branches return True because False is a valid setting, so
                    ' VisibleIfHasValue behaves the same as Visible.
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

#End Region

#Region "Fields - ActivityRateLK"

    ''' <summary>
    ''' Finds the linked rate view model for the ActivityRate ID. It returns Nothing when no ID is
    ''' set or when the lookup list it would search is Nothing. If the parent is exactly an
    ''' ActivityRateViewModel, the parent's own rate view model is returned. Otherwise the first
    ''' list entry with a matching ID is cached and reused for as long as its ID still matches.
    ''' </summary>
    Public Overloads Property ActivityRate_ActivityRateLK() As LKActivityRateViewModel
        Get

            ' ActivityRate is nullable, and a record without an ID has no linked rate.
            If Not ActivityRate Is Nothing Then
                If Not Me.ParentCollection Is Nothing Then
                    ' GetType Is compares exact types, so a parent that is a subclass of
                    ' ActivityRateViewModel falls through to the list lookup instead.
                    If Not Me.ParentCollection.ParentUpdateableViewModel Is Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ActivityRateViewModel) Then
                        'return the property directly from the parent rather than running it through the LK list - if it has been rerequested
                        Return CType(Me.ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
                    ElseIf Me.ParentCollection.ActivityRateLK Is Nothing Then
                        Return Nothing
                    End If
                Else
                    If Me.ActivityRateLK Is Nothing Then
                        Return Nothing
                    End If
                End If

                ' This branch is empty on purpose. The cached view model already matches
                ' ActivityRate, so the list scan is skipped.
                If Not m_ActivityRate_ActivityRateLK Is Nothing AndAlso m_ActivityRate_ActivityRateLK.ID = ActivityRate Then
                ElseIf Not Me.ParentCollection Is Nothing Then
                    ' When the record belongs to a collection, the collection's list is searched
                    ' and this model's own list is ignored.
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
            ' Assigning Nothing only clears the cached view model. ActivityRate keeps its ID and
            ' nothing is marked as modified.
            m_ActivityRate_ActivityRateLK = value
            If Not m_ActivityRate_ActivityRateLK Is Nothing Then
                ' If ActivityRate is Nothing, this comparison gives Nothing rather than True, and
                ' If treats Nothing as False.
                Dim blnHasChanged? As Boolean = ActivityRate <> m_ActivityRate_ActivityRateLK.ID
                ' Without this line, giving a rate to a record that has none would neither set the
                ' ID nor mark anything as modified.
                If Not ActivityRate.HasValue Then blnHasChanged = True
                If blnHasChanged Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' An attached record reports the change through its parent collection, while a
                    ' detached record flags itself.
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
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Returns Nothing when no rate is linked or the linked rate cannot be resolved.
            Return ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property
#End Region
#Region "ActivityRate_ActivityRateDsc"
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            ' Returns Nothing when no rate is linked, and the visibility rule for this field
            ' treats that the same as an empty description.
            Return ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateDsc", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so the field is hidden both
                        ' when no rate is linked and when the description is empty.
                        If ActivityRate_ActivityRateDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityRate_ActivityRateType"

    ''' <summary>
    ''' This is a single-character code, and its display text comes from
    ''' ActivityRate_ActivityRateType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "D"
            Return ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("ActivityRate_ActivityRateType", str) Then
                ' Nothing is checked first so that the code comparisons below never see it. Any
                ' code not listed here formats as an empty string. These descriptions are fixed
                ' English text and do not go through XperiosLanguage.
                If ActivityRate_ActivityRateType Is Nothing Then
                    str = ""
                ElseIf ActivityRate_ActivityRateType = "D" Then
                    str = "Direct Tuition Charge"
                ElseIf ActivityRate_ActivityRateType = "G" Then
                    str = "Group Membership Charge"
                ElseIf ActivityRate_ActivityRateType = "H" Then
                    str = "Hire Charge"
                ElseIf ActivityRate_ActivityRateType = "S" Then
                    str = "Indirect Tuition Charge"
                ElseIf ActivityRate_ActivityRateType = "W" Then
                    str = "Workshop"
                Else
                    str = ""
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so the field is hidden when
                        ' no rate is linked as well as when the code is empty.
                        If ActivityRate_ActivityRateType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A per-option visibility rule has no value to test, so VisibleIfHasValue counts as Visible,
    ''' and any unrecognised setting hides the option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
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

    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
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

    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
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

    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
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

    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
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

#Region "ActivityRate_ActivityRateChargeBasis"

    ''' <summary>
    ''' This is a single-character code, and its display text comes from
    ''' ActivityRate_ActivityRateChargeBasis_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "H"
            Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted() As String
        Get
            Dim str As String = ""
            If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", str) Then
                ' Nothing is checked first so that the code comparisons below never see it. Any
                ' code not listed here formats as an empty string. These descriptions are fixed
                ' English text and do not go through XperiosLanguage.
                If ActivityRate_ActivityRateChargeBasis Is Nothing Then
                    str = ""
                ElseIf ActivityRate_ActivityRateChargeBasis = "H" Then
                    str = "Charge per Hour"
                ElseIf ActivityRate_ActivityRateChargeBasis = "M" Then
                    str = "Monthly"
                ElseIf ActivityRate_ActivityRateChargeBasis = "P" Then
                    str = "ProvisionRate"
                ElseIf ActivityRate_ActivityRateChargeBasis = "S" Then
                    str = "Charge per Session"
                ElseIf ActivityRate_ActivityRateChargeBasis = "T" Then
                    str = "Charge per Term"
                ElseIf ActivityRate_ActivityRateChargeBasis = "Y" Then
                    str = "Charge per Year/Provision"
                Else
                    str = ""
                End If
            End If
            Return str
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label() As String
        Get
            Dim strLabel As String = ""
            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", strLabel) Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleIfHasValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB a Nothing string compares equal to "", so the field is hidden when
                        ' no rate is linked as well as when the code is empty.
                        If ActivityRate_ActivityRateChargeBasis = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A per-option visibility rule has no value to test, so VisibleIfHasValue counts as Visible,
    ''' and any unrecognised setting hides the option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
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

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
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

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible() As Boolean
        Get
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

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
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

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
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

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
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
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "C"
            ' Returns Nothing when no rate is linked. This value has no formatted text, label or
            ' visibility rule in this class.
            Return ActivityRate_ActivityRateLK?.ActivityPlanType
        End Get
    End Property
#End Region

End Class
