Imports System
Imports System.ComponentModel
Imports System.Threading.Thread
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models

Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Read-only view of a tuition applicant's linked activity and activity plan. Each field comes
''' as a value, a label and a visibility flag, and dates also come formatted. Values are read
''' through the activity and plan lookups. In design mode every value returns a fixed
''' placeholder, so the designer can render without any lookup loaded.
''' </summary>
Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Activity Extension "

#Region " Activity_RequiresSubjects "
    Public ReadOnly Property Activity_RequiresSubjects_Label As String
        Get
            Dim LabelStr As String = ""

            ' UserGetLabelDsc fills LabelStr by reference and returns False when the user has
            ' no caption for this key. Only then is the translated text used, with the English
            ' default as its own fallback. The key is the property's own name, the same
            ' convention every field in this class follows.
            If UserGetLabelDsc("Activity_RequiresSubjects", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property Activity_RequiresSubjects_Visible As Boolean
        Get
            ' A user rule from UserCodeCheckVisibility overrides the view mode: NeverVisible
            ' hides the field and AlwaysVisible shows it in every view. Under
            ' DefaultVisibility this field shows in both card and list view. Any other view
            ' mode or rule value falls through to False.
            Select Case UserCodeCheckVisibility("Activity_RequiresSubjects")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView : Return True
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " Activity_ReportDiscipline "
    <VSEditor("tblActivity", "ReportDiscipline")>
    Public ReadOnly Property Activity_ReportDiscipline As Guid?
        Get
            ' Design mode returns a fixed placeholder so the designer never reads
            ' Activity_ActivityLK.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Returns Nothing when the activity lookup is absent or has no discipline. The
                ' card-view check below relies on that to hide the field.
                Return Activity_ActivityLK?.ReportDiscipline
            End If
        End Get
    End Property
    Public ReadOnly Property Activity_ReportDiscipline_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("Activity_ReportDiscipline", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property Activity_ReportDiscipline_Visible As Boolean
        Get
            ' Same override order as the other fields: a user rule first, then the view mode.
            Select Case UserCodeCheckVisibility("Activity_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' In card view an unset discipline hides the field. List view
                            ' still shows it, so the column appears even when empty.
                            If Activity_ReportDiscipline Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " Activity_Archive "
    <VSEditor("tblActivity", "Archive")>
    Public ReadOnly Property Activity_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' A missing activity lookup reads as not archived instead of Nothing, so the
                ' Boolean always has a value.
                Return If(Activity_ActivityLK?.Archive, False)
            End If
        End Get
    End Property
    Public ReadOnly Property Activity_Archive_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("Activity_Archive", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property Activity_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        ' A Boolean has no empty state, so under default visibility it shows
                        ' in both views.
                        Case TortenixCoreEnums.ViewModeEnum.CardView : Return True
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region
#Region " ActivityPlan class extension "
#Region " ActivityPlan_ActivityPlanLK "
    Public Async Function EnsureActivityPlan_ActivityPlanLKLoadedAsync() As Threading.Tasks.Task
        If Me.ActivityPlan_ActivityPlanLK Is Nothing Then
        End If
    End Function

    ''' <summary>
    ''' Cached plan lookup behind every ActivityPlan_* value below. Its ID is the ActivityPlan
    ''' key.
    ''' </summary>
    Public Property ActivityPlan_ActivityPlanLK As LKActivityPlanViewModel
        Get
            ' Without a plan key the cache is dropped, so every plan value reads Nothing or
            ' its fallback.
            If ActivityPlan IsNot Nothing Then
                If m_ActivityPlan_ActivityPlanLK IsNot Nothing Then
                    ' A cached lookup whose ID equals ActivityPlan is returned directly.
                    If Not ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID Then
                    Else
                        Return m_ActivityPlan_ActivityPlanLK
                    End If
                End If
                Threading.Tasks.Task.Run(Async Function() As Task
                                         End Function)
            Else
                ' Clearing here stops a lookup from an earlier plan from outliving the removal
                ' of its key.
                m_ActivityPlan_ActivityPlanLK = Nothing
            End If
            Return m_ActivityPlan_ActivityPlanLK
        End Get
        Set
            ' The lookup is stored first so the comparison below reads the new lookup's ID.
            m_ActivityPlan_ActivityPlanLK = Value
            ' Assigning Nothing only clears the cache. ActivityPlan and the modified flags
            ' stay as they were.
            If Not m_ActivityPlan_ActivityPlanLK Is Nothing Then
                ' The key is written only when it differs. Reassigning the same plan therefore
                ' never marks the record as modified.
                If ActivityPlan Is Nothing OrElse Not (ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID) Then
                    ActivityPlan = m_ActivityPlan_ActivityPlanLK.ID
                    ' An attached item reports the change on its ParentCollection, and a
                    ' detached one flags itself. Exactly one of the two is set per change.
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
                ' Placeholder so the designer shows a name without a plan lookup.
                Return "(DisplayName)"
            Else
                ' Nothing when no plan lookup is available.
                Return ActivityPlan_ActivityPlanLK?.DisplayName
            End If
        End Get
    End Property

#End Region
#Region " ActivityPlan_ActivityPlanDsc "
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(ActivityPlanDsc Value)"
            Else
                ' Nothing when no plan lookup is available. The card-view check treats that
                ' the same as a blank description.
                Return ActivityPlan_ActivityPlanLK?.ActivityPlanDsc
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' In Visual Basic a Nothing string compares equal to "". So both a
                            ' missing lookup and a blank description hide the field in card
                            ' view.
                            If ActivityPlan_ActivityPlanDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' List view shows the description even when blank.
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_ServiceType "
    <VSEditor("tblActivityPlan", "ServiceType")>
    Public ReadOnly Property ActivityPlan_ServiceType As Guid
        Get
            ' Fixed placeholder in design mode, as for the other plan fields.
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return ActivityPlan_ActivityPlanLK?.ServiceType
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceType_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_ServiceType", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        ' The service type is a non-nullable Guid, so there is no empty state
                        ' to hide in card view.
                        Case TortenixCoreEnums.ViewModeEnum.CardView : Return True
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_Debtor "
    <VSEditor("tblActivityPlan", "Debtor")>
    Public ReadOnly Property ActivityPlan_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no plan lookup or the plan has no debtor.
                Return ActivityPlan_ActivityPlanLK?.Debtor
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Debtor_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_Debtor", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' An unset debtor hides the field in card view only.
                            If ActivityPlan_Debtor Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_ContactCategory "
    <VSEditor("tblActivityPlan", "ContactCategory")>
    Public ReadOnly Property ActivityPlan_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns 1, a non-zero category, so the field stays visible in
                ' the designer's card view.
                Return 1
            Else
                Return ActivityPlan_ActivityPlanLK?.ContactCategory
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_ContactCategory", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' A contact category of 0 counts as unset and hides the field in
                            ' card view. Any other value shows it.
                            If ActivityPlan_ContactCategory = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_VenueID "
    <VSEditor("tblActivityPlan", "VenueID")>
    Public ReadOnly Property ActivityPlan_VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no plan lookup or the plan has no venue.
                Return ActivityPlan_ActivityPlanLK?.VenueID
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VenueID_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_VenueID", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' An unset venue hides the field in card view only.
                            If ActivityPlan_VenueID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_StartDate "
    <VSEditor("tblActivityPlan", "StartDate")>
    Public ReadOnly Property ActivityPlan_StartDate As Date
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                Return ActivityPlan_ActivityPlanLK?.StartDate
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
        Get
            Dim strResult As String = ""
            ' UserGetFormattedValue fills strResult by reference and returns False when the
            ' user has no format for this field. Only then is the default format applied.
            If UserGetFormattedValue("ActivityPlan_StartDate", strResult) = False Then
                ' The default is a two-digit day, the month abbreviated in the current UI
                ' culture, and a two-digit year, joined by hyphens. The UI culture, not the
                ' formatting culture, therefore picks the month names.
                strResult = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_StartDate)
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_StartDate_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_StartDate", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' Date.MinValue counts as unset, since a Date cannot be Nothing.
                            ' Such a start date hides the field in card view.
                            If ActivityPlan_StartDate = Date.MinValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_EndDate "
    <VSEditor("tblActivityPlan", "EndDate")>
    Public ReadOnly Property ActivityPlan_EndDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when there is no plan lookup or the plan has no end date.
                Return ActivityPlan_ActivityPlanLK?.EndDate
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("ActivityPlan_EndDate", strResult) = False Then
                ' With no user format and no end date the result stays "" instead of
                ' formatting a missing value.
                If ActivityPlan_EndDate IsNot Nothing Then
                    ' Same culture-based pattern as the start date, so both dates read alike.
                    strResult = String.Format(CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EndDate_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_EndDate", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' A missing end date hides the field in card view. List view still
                            ' shows the empty column.
                            If ActivityPlan_EndDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_Activity "
    <VSEditor("tblActivityPlan", "Activity")>
    Public ReadOnly Property ActivityPlan_Activity As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reads the plan's own activity key through the plan lookup.
                Return ActivityPlan_ActivityPlanLK?.Activity
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Activity_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_Activity", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        ' A non-nullable Guid has no empty state, so default visibility shows
                        ' it in both views.
                        Case TortenixCoreEnums.ViewModeEnum.CardView : Return True
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_GroupID "
    <VSEditor("tblActivityPlan", "GroupID")>
    Public ReadOnly Property ActivityPlan_GroupID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no plan lookup or the plan has no group.
                Return ActivityPlan_ActivityPlanLK?.GroupID
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_GroupID_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_GroupID", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_GroupID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' An unset group hides the field in card view only.
                            If ActivityPlan_GroupID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_Audition "
    <VSEditor("tblActivityPlan", "Audition")>
    Public ReadOnly Property ActivityPlan_Audition As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no plan lookup or the plan has no audition.
                Return ActivityPlan_ActivityPlanLK?.Audition
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Audition_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_Audition", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' An unset audition hides the field in card view only.
                            If ActivityPlan_Audition Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_EventID "
    <VSEditor("tblActivityPlan", "EventID")>
    Public ReadOnly Property ActivityPlan_EventID As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no plan lookup or the plan has no event.
                Return ActivityPlan_ActivityPlanLK?.EventID
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EventID_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_EventID", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_EventID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_EventID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' An unset event hides the field in card view only.
                            If ActivityPlan_EventID Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_ExamSession "
    <VSEditor("tblActivityPlan", "ExamSession")>
    Public ReadOnly Property ActivityPlan_ExamSession As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when there is no plan lookup or the plan has no exam session.
                Return ActivityPlan_ActivityPlanLK?.ExamSession
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ExamSession_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_ExamSession", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ExamSession_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ExamSession")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.CardView
                            ' An unset exam session hides the field in card view only.
                            If ActivityPlan_ExamSession Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region
#Region " ActivityPlan_LinkedToTerms "
    <VSEditor("tblActivityPlan", "LinkedToTerms")>
    Public ReadOnly Property ActivityPlan_LinkedToTerms As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' A missing plan lookup reads as not linked to terms, so the Boolean always
                ' has a value.
                Return If(ActivityPlan_ActivityPlanLK?.LinkedToTerms, False)
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Label As String
        Get
            Dim LabelStr As String = ""

            If UserGetLabelDsc("ActivityPlan_LinkedToTerms", LabelStr) = False Then
                LabelStr = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If
            Return LabelStr
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_LinkedToTerms_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_LinkedToTerms")
                Case TortenixCoreEnums.CheckVisibilityEnum.NeverVisible : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DefaultVisibility
                    Select Case ViewMode
                        ' A Boolean has no empty state, so default visibility shows it in both
                        ' views.
                        Case TortenixCoreEnums.ViewModeEnum.CardView : Return True
                        Case TortenixCoreEnums.ViewModeEnum.ListView : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#End Region

End Class
