Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Lookups"

    ''' <summary>
    ''' Resolves the academic year lookup for AcademicYear and returns Nothing when no year is
    ''' set. When the parent view model is exactly an AcademicYearViewModel, its own lookup is
    ''' returned directly; a subclass fails the GetType test. Otherwise the list comes from the
    ''' parent collection when there is one, else from this item. Nothing is returned if that
    ''' list is absent.
    ''' </summary>
    Public Property AcademicYear_AcademicYearLK As LKAcademicYearViewModel
        Get
            If AcademicYear Is Nothing Then Return Nothing
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                If ParentCollection.ParentUpdateableViewModel.GetType() = GetType(AcademicYearViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, AcademicYearViewModel).LKAcademicYearViewModel
                End If
            End If

            If ParentCollection IsNot Nothing Then
                If ParentCollection.AcademicYearLK Is Nothing Then Return Nothing
            Else
                If AcademicYearLK Is Nothing Then Return Nothing
            End If

            ' The cached lookup is reused while its ID still matches AcademicYear. After
            ' AcademicYear changes, the old cache fails the ID test and the list is searched
            ' again, with the first match winning.
            If (m_AcademicYear_AcademicYearLK Is Nothing) _
                OrElse (m_AcademicYear_AcademicYearLK.ID <> AcademicYear) Then

                If ParentCollection IsNot Nothing Then
                    For Each lkViewModel In ParentCollection.AcademicYearLK
                        If lkViewModel.ID = AcademicYear Then
                            m_AcademicYear_AcademicYearLK = lkViewModel
                            Exit For
                        End If
                    Next
                Else
                    For Each lkViewModel In AcademicYearLK
                        If lkViewModel.ID = AcademicYear Then
                            m_AcademicYear_AcademicYearLK = lkViewModel
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_AcademicYear_AcademicYearLK
        End Get

        Set(value As LKAcademicYearViewModel)
            ' Setting Nothing only clears the cache; AcademicYear keeps its value.
            m_AcademicYear_AcademicYearLK = value
            If m_AcademicYear_AcademicYearLK IsNot Nothing Then
                ' When AcademicYear is Nothing, the <> comparison yields Nothing, which If
                ' treats as False. The Is Nothing test is what lets a first selection be
                ' recorded.
                If AcademicYear <> m_AcademicYear_AcademicYearLK.ID _
                OrElse
                AcademicYear Is Nothing Then

                    AcademicYear = m_AcademicYear_AcademicYearLK.ID

                    ' An attached item reports the change on its parent collection; a detached
                    ' one marks itself.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Placeholder text in design mode; at run time, Nothing when the lookup cannot be
    ''' resolved.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return AcademicYear_AcademicYearLK?.DisplayName
        End Get
    End Property


    <VSEditor("tblAcademicYear", "AcademicYearDsc", MaxLength:=50)>
    Public ReadOnly Property AcademicYear_AcademicYearDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcademicYearDsc Value)"
            End If

            Return AcademicYear_AcademicYearLK?.AcademicYearDsc
        End Get
    End Property

    ''' <summary>
    ''' The user's label is looked up under "AcademicYear_AcademicYearDsc", but the language
    ''' string under "AcademicYearDsc". Both keys must be kept in step if the property is
    ''' renamed.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearDsc", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AcademicYearDsc", "Academic Year")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' FalseOverRide and unrecognised settings hide the field, and TrueOverride shows it. Under
    ''' system settings, Normal_View hides an empty description. Because Visual Basic treats
    ''' Nothing as equal to "", an unresolved lookup hides it too. Other view modes always show
    ''' it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearDsc_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal_View
                            If AcademicYear_AcademicYearDsc = "" Then
                                retVal = False
                            Else
                                retVal = True
                            End If
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    <VSEditor("tblAcademicYear", "AcademicYearNo")>
    Public ReadOnly Property AcademicYear_AcademicYearNo As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return AcademicYear_AcademicYearLK?.AcademicYearNo
        End Get
    End Property

    Public ReadOnly Property AcademicYear_AcademicYearNo_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_AcademicYearNo", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("AcademicYearNo", "Academic Year No")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In Normal_View, a year number of 0 hides the field; other view modes show it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_AcademicYearNo_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_AcademicYearNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal_View
                            If AcademicYear_AcademicYearNo = 0 Then
                                retVal = False
                            Else
                                retVal = True
                            End If
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    <VSEditor("tblAcademicYear", "DefaultFirstSession")>
    Public ReadOnly Property AcademicYear_DefaultFirstSession As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            End If

            Return AcademicYear_AcademicYearLK?.DefaultFirstSession
        End Get
    End Property
    ''' <summary>
    ''' A user format takes precedence. Otherwise the date is shown as a two-digit day,
    ''' abbreviated month name and two-digit year. Month names come from the current UI culture
    ''' rather than the current culture.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Formatted As String
        Get
            Dim sFormattedValue = ""
            If UserGetFormattedValue("AcademicYear_DefaultFirstSession", sFormattedValue) = False Then
                sFormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_DefaultFirstSession)
            End If

            Return sFormattedValue
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultFirstSession_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_DefaultFirstSession", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DefaultFirstSession", "Default First Session")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In Normal_View, Date.MinValue counts as no date and hides the field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultFirstSession_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultFirstSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal_View
                            If AcademicYear_DefaultFirstSession = Date.MinValue Then
                                retVal = False
                            Else
                                retVal = True
                            End If
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Returned as a Byte, so the value is limited to 0 through 255.
    ''' </summary>
    <VSEditor("tblAcademicYear", "DefaultSessions")>
    Public ReadOnly Property AcademicYear_DefaultSessions As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return AcademicYear_AcademicYearLK?.DefaultSessions
        End Get
    End Property

    Public ReadOnly Property AcademicYear_DefaultSessions_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_DefaultSessions", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("DefaultSessions", "Default Sessions")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under system settings this field shows in every view mode, even when its value is 0. The
    ''' description, number and first session fields behave differently.
    ''' </summary>
    Public ReadOnly Property AcademicYear_DefaultSessions_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_DefaultSessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenSchedule")>
    Public ReadOnly Property AcademicYear_OpenSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return AcademicYear_AcademicYearLK?.OpenSchedule
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenSchedule_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_OpenSchedule", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("OpenSchedule", "Open Schedule")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode under system settings, so a False value is still displayed;
    ''' only the user setting can hide it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenSchedule_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    <VSEditor("tblAcademicYear", "OpenPupilProgression")>
    Public ReadOnly Property AcademicYear_OpenPupilProgression As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return AcademicYear_AcademicYearLK?.OpenPupilProgression
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenPupilProgression_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_OpenPupilProgression", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("OpenPupilProgression", "Open Pupil Progression")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as OpenSchedule: only the user setting can hide it.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenPupilProgression_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_OpenPupilProgression")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    <VSEditor("tblAcademicYear", "Archive")>
    Public ReadOnly Property AcademicYear_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return AcademicYear_AcademicYearLK?.Archive
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("AcademicYear_Archive", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Same rule as OpenSchedule: the field shows whether the year is archived or not.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Resolves the activity lookup the same way as the academic year lookup, except there is
    ''' no early exit for an unset Activity. The parent view model is checked first, here for
    ''' exactly an ActivityViewModel.
    ''' </summary>
    Public Property Activity_ActivityLK As LKActivityViewModel
        Get
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing Then
                If ParentCollection.ParentUpdateableViewModel.GetType() = GetType(ActivityViewModel) Then
                    Return CType(ParentCollection.ParentUpdateableViewModel, ActivityViewModel).LKActivityViewModel
                End If
            End If

            If ParentCollection IsNot Nothing Then
                If ParentCollection.ActivityLK Is Nothing Then Return Nothing
            Else
                If ActivityLK Is Nothing Then Return Nothing
            End If

            ' The cache is reused while its ID equals Activity. Otherwise the list is searched
            ' and the first match kept.
            If (m_Activity_ActivityLK Is Nothing) _
                OrElse (m_Activity_ActivityLK.ID <> Activity) Then

                If ParentCollection IsNot Nothing Then
                    For Each lkViewModel In ParentCollection.ActivityLK
                        If lkViewModel.ID = Activity Then
                            m_Activity_ActivityLK = lkViewModel
                            Exit For
                        End If
                    Next
                Else
                    For Each lkViewModel In ActivityLK
                        If lkViewModel.ID = Activity Then
                            m_Activity_ActivityLK = lkViewModel
                            Exit For
                        End If
                    Next
                End If
            End If

            Return m_Activity_ActivityLK
        End Get

        Set(value As LKActivityViewModel)
            ' Setting Nothing only clears the cache. Activity is written, and the collection
            ' or item marked modified, only when the chosen ID differs from the current
            ' Activity.
            m_Activity_ActivityLK = value
            If m_Activity_ActivityLK IsNot Nothing _
            AndAlso Activity <> m_Activity_ActivityLK.ID Then

                Activity = m_Activity_ActivityLK.ID

                If Attached Then
                    ParentCollection.Modified = True
                Else
                    Modified = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Placeholder in design mode; at run time, Nothing when no activity lookup resolves.
    ''' </summary>
    Public ReadOnly Property Activity_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisplayName)"
            End If

            Return Activity_ActivityLK?.DisplayName
        End Get
    End Property


    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            End If

            Return Activity_ActivityLK?.ActivityDsc
        End Get
    End Property

    ''' <summary>
    ''' The user label key is "Activity_ActivityDsc", while the language fallback key is
    ''' "ActivityDsc".
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Activity_ActivityDsc", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' In Normal_View, an empty or unresolved activity description hides the field; other view
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("Activity_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal_View
                            If Activity_ActivityDsc = "" Then
                                retVal = False
                            Else
                                retVal = True
                            End If
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    <VSEditor("tblActivity", "ActivityGroup")>
    Public ReadOnly Property Activity_ActivityGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Activity_ActivityLK?.ActivityGroup
        End Get
    End Property

    Public ReadOnly Property Activity_ActivityGroup_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Activity_ActivityGroup", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Normal_View hides the field only when no group is set, including when the activity
    ''' lookup is unresolved.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("Activity_ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal_View
                            If Activity_ActivityGroup Is Nothing Then
                                retVal = False
                            Else
                                retVal = True
                            End If
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    <VSEditor("tblActivity", "ResourceGroup")>
    Public ReadOnly Property Activity_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Return Activity_ActivityLK?.ResourceGroup
        End Get
    End Property

    Public ReadOnly Property Activity_ResourceGroup_Label As String
        Get
            Dim sLabel = ""
            If UserGetLabelDsc("Activity_ResourceGroup", sLabel) = False Then
                sLabel = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If

            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Normal_View hides the field only when no resource group is set, including when the
    ''' activity lookup is unresolved.
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Visible As Boolean
        Get
            Dim retVal As Boolean
            Select Case UserCodeCheckVisibility("Activity_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.FalseOverRide
                    retVal = False
                Case TortenixCoreEnums.CheckVisibilityEnum.TrueOverride
                    retVal = True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseSystemSettings
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Normal_View
                            If Activity_ResourceGroup Is Nothing Then
                                retVal = False
                            Else
                                retVal = True
                            End If
                        Case Else
                            retVal = True
                    End Select
                Case Else
                    retVal = False
            End Select
            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Has a design-mode default but no label or visibility members.
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")>
    Public ReadOnly Property Activity_RequiresSubjects As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return Activity_ActivityLK?.RequiresSubjects
        End Get
    End Property

#End Region


End Class
