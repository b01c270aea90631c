' Presents read-only fields from two lookup records on the pay claim view model: one pupil count
' from an activity-plan-year record, and a larger set of columns from a diary record. Each field
' has a value getter that reads through its lookup property, a label getter and a visibility
' getter; a few also have a formatted getter. Visibility getters call the matching value getter,
' so they share its lookup path and its handling of a missing record. Nothing is cached here, and
' each getter reads the lookup again on every call. In design mode the value getters return fixed
' values and never reach the lookups.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.Api.Authentication
Imports Tortenix.Xperios.Core

Partial Public Class TeacherPayClaimViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Unlike every other value in this file, the pupil count comes from
    ''' ActivityPlanYear_ActivityPlanYearLK and not from the diary lookup. The VSEditor attribute
    ''' ties the property to the NoOfPupils column of tblActivityPlanYear.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "NoOfPupils")>
    Public ReadOnly Property ActivityPlanYear_NoOfPupils As Integer
        Get
            ' The design-mode branch returns a fixed count, so the lookup is never read while a
            ' designer renders the view.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim xData = ActivityPlanYear_ActivityPlanYearLK
                ' Returning Nothing from an Integer property yields 0. A missing lookup record and
                ' a stored count of zero therefore look the same to callers, including the
                ' visibility getter below.
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.NoOfPupils
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc is asked first and fills LabelText when it reports True. Only when it
    ''' reports False does the text come from XperiosLanguage. That call receives the bare column
    ''' name as its key, while the user hook receives the full field name.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_NoOfPupils_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("ActivityPlanYear_NoOfPupils", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("NoOfPupils", "No Of Pupils")
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two layers. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright. Notspecified falls through to a rule based on the view mode, and any other
    ''' enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_NoOfPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanYear_NoOfPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' In view-only mode a count of 0 hides the field. For example, with no
                            ' lookup record the getter gives 0, so the field disappears rather
                            ' than showing a zero. In every other view mode the field is shown.
                            If ActivityPlanYear_NoOfPupils = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any result outside the three handled values hides the field, so an enum member
                ' not listed here defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Owner is a non-nullable Guid. With no diary lookup record, the Return Nothing below yields
    ''' the default Guid value rather than a null that callers could test for.
    ''' </summary>
    <VSEditor("tblDiary", "Owner")>
    Public ReadOnly Property DiaryID_Owner As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' DiaryID_DiaryLK is read fresh on each call. Every diary getter in this file goes
                ' through it, so all of them report from whatever record it returns at that
                ' moment.
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.Owner
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_Owner_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_Owner", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("Owner", "Owner")
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Unlike most fields here, both view-mode branches return True. When the user hook leaves it
    ''' unspecified, the owner is shown even in view-only mode and even with no lookup record.
    ''' </summary>
    Public ReadOnly Property DiaryID_Owner_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_Owner")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength in the attribute records a width of 250 for the column. This getter does not check
    ''' it and passes through whatever the lookup record holds.
    ''' </summary>
    <VSEditor("tblDiary", "Subject", MaxLength:=250)>
    Public ReadOnly Property DiaryID_Subject As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Subject Value)"
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    ' String getters return a real Nothing when the record is missing, unlike the
                    ' value-type getters, which collapse to their default.
                    Return Nothing
                Else
                    Return xData.Subject
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_Subject_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_Subject", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("Subject", "Subject")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' VB's string = operator treats Nothing as equal to a zero-length
                            ' string. Both a missing lookup record and a blank subject therefore
                            ' hide the field in view-only mode.
                            If DiaryID_Subject = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Location follows the same lookup-backed pattern as Subject; only the column name differs,
    ''' and it has the same recorded width of 250.
    ''' </summary>
    <VSEditor("tblDiary", "Location", MaxLength:=250)>
    Public ReadOnly Property DiaryID_Location As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Location Value)"
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.Location
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_Location_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_Location", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("Location", "Location")
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Hidden in view-only mode when the location is Nothing or blank, by the same string
    ''' comparison used for Subject.
    ''' </summary>
    Public ReadOnly Property DiaryID_Location_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_Location")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If DiaryID_Location = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' SubLocation has a recorded width of 100. Like the other string columns, the value is passed
    ''' through without trimming or length checks.
    ''' </summary>
    <VSEditor("tblDiary", "SubLocation", MaxLength:=100)>
    Public ReadOnly Property DiaryID_SubLocation As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(SubLocation Value)"
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.SubLocation
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' The user hook is keyed by the prefixed field name and XperiosLanguage by the bare column
    ''' name. Changing one key does not change the other.
    ''' </summary>
    Public ReadOnly Property DiaryID_SubLocation_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_SubLocation", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("SubLocation", "Sub Location")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_SubLocation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_SubLocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If DiaryID_SubLocation = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Description has the largest recorded width in this file, 1000. It is still returned
    ''' unchanged from the lookup record.
    ''' </summary>
    <VSEditor("tblDiary", "Description", MaxLength:=1000)>
    Public ReadOnly Property DiaryID_Description As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Description Value)"
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.Description
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_Description_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_Description", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("Description", "Description")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_Description")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If DiaryID_Description = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ContactCategory is a plain Integer, so a missing diary record reads as category 0.
    ''' </summary>
    <VSEditor("tblDiary", "ContactCategory")>
    Public ReadOnly Property DiaryID_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.ContactCategory
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only the user hook can produce text here. When UserGetFormattedValue reports False, the
    ''' result is empty text whatever the category value, so any display text for a category must
    ''' come from that hook.
    ''' </summary>
    Public ReadOnly Property DiaryID_ContactCategory_Formatted As String
        Get
            Dim LabelText As String = ""
            If UserGetFormattedValue("DiaryID_ContactCategory", LabelText) = False Then
                Dim Value As Integer = DiaryID_ContactCategory
                LabelText = ""
            End If
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_ContactCategory_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_ContactCategory", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Comparing an Integer with Nothing compares it with 0. Category 0,
                            ' which is also what a missing record gives, hides the field in
                            ' view-only mode.
                            If DiaryID_ContactCategory = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This column is a nullable Guid, so a missing lookup record or a null column gives a true
    ''' Nothing. The visibility getter tests it with Is Nothing instead of comparing it to a value.
    ''' </summary>
    <VSEditor("tblDiary", "ActivityPlanYear")>
    Public ReadOnly Property DiaryID_ActivityPlanYear As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.ActivityPlanYear
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_ActivityPlanYear_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_ActivityPlanYear", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_ActivityPlanYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Is Nothing on a Guid? is True only when the value is absent. Any
                            ' stored Guid, whatever its value, keeps the field visible in
                            ' view-only mode.
                            If DiaryID_ActivityPlanYear Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Another nullable Guid from the diary record. Missing record and null column both come back
    ''' as Nothing.
    ''' </summary>
    <VSEditor("tblDiary", "AcademicYearTerm")>
    Public ReadOnly Property DiaryID_AcademicYearTerm As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.AcademicYearTerm
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_AcademicYearTerm_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_AcademicYearTerm", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_AcademicYearTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_AcademicYearTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Hidden in view-only mode only when no term is set. Editable modes
                            ' always show it so a value can be seen even when absent.
                            If DiaryID_AcademicYearTerm Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read through the same diary lookup as the term above. The two are read
    ''' independently, and nothing here checks that they agree.
    ''' </summary>
    <VSEditor("tblDiary", "AcademicYear")>
    Public ReadOnly Property DiaryID_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.AcademicYear
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_AcademicYear_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_AcademicYear", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If DiaryID_AcademicYear Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' SessionNo is a plain Integer. A session number of 0 and a missing diary record both read as
    ''' 0.
    ''' </summary>
    <VSEditor("tblDiary", "SessionNo")>
    Public ReadOnly Property DiaryID_SessionNo As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.SessionNo
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_SessionNo_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_SessionNo", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("SessionNo", "Session No")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_SessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Here = Nothing means = 0, so session 0 hides the field in view-only
                            ' mode, exactly as a missing record would.
                            If DiaryID_SessionNo = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Duration is a plain Integer taken as stored. This getter applies no unit conversion or
    ''' rounding.
    ''' </summary>
    <VSEditor("tblDiary", "Duration")>
    Public ReadOnly Property DiaryID_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.Duration
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_Duration_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_Duration", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' Only 0 is tested, so a zero or missing duration hides the field in
                            ' view-only mode, while any non-zero value, negative included, keeps
                            ' it shown.
                            If DiaryID_Duration = Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable date. The design-mode branch returns a string literal, which VB converts implicitly
    ''' to Date on return.
    ''' </summary>
    <VSEditor("tblDiary", "StartDateTime")>
    Public ReadOnly Property DiaryID_StartDateTime As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.StartDateTime
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text from the user hook takes priority. Otherwise a present date is rendered with the
    ''' dd-MMM-yy pattern under the current thread's UI culture: two-digit day, that culture's
    ''' abbreviated month name and two-digit year, so the month text changes with the UI language. A
    ''' missing date leaves empty text.
    ''' </summary>
    Public ReadOnly Property DiaryID_StartDateTime_Formatted As String
        Get
            Dim LabelText As String = ""
            If UserGetFormattedValue("DiaryID_StartDateTime", LabelText) = False Then
                If DiaryID_StartDateTime.HasValue = True Then
                    ' The Nullable is boxed when passed to String.Format. With a value present it
                    ' boxes to the underlying Date, so the pattern applies to the date itself; the
                    ' HasValue check above keeps a null away from the formatter.
                    LabelText = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DiaryID_StartDateTime)
                End If
            End If
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_StartDateTime_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_StartDateTime", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_StartDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' HasValue is tested here rather than Is Nothing. On a Nullable the
                            ' two tests are equivalent, so a missing record or a null column hides
                            ' the field in view-only mode.
                            If DiaryID_StartDateTime.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid from the diary record; Nothing when the record or the column is absent.
    ''' </summary>
    <VSEditor("tblDiary", "VenueRoom")>
    Public ReadOnly Property DiaryID_VenueRoom As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.VenueRoom
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_VenueRoom_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_VenueRoom", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("VenueRoom", "Venue Room")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_VenueRoom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_VenueRoom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If DiaryID_VenueRoom Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid read the same way as VenueRoom. Its visibility getter hides it in view-only
    ''' mode when no value is present.
    ''' </summary>
    <VSEditor("tblDiary", "TaskResult")>
    Public ReadOnly Property DiaryID_TaskResult As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.TaskResult
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_TaskResult_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_TaskResult", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("TaskResult", "Task Result")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_TaskResult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_TaskResult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            If DiaryID_TaskResult Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A one-character code. MaxLength 1 matches the single-letter codes that the formatted getter
    ''' below translates.
    ''' </summary>
    <VSEditor("tblDiary", "DiaryEntryType", MaxLength:=1)>
    Public ReadOnly Property DiaryID_DiaryEntryType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "C"
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.DiaryEntryType
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Translates the entry-type code into display text unless the user hook supplies its own. For
    ''' example, C gives Consultations and S gives ScheduledTuitionApplicant. A code outside the
    ''' five listed cases, or a lowercase letter under binary comparison, falls to Case Else and
    ''' gives empty text.
    ''' </summary>
    Public ReadOnly Property DiaryID_DiaryEntryType_Formatted As String
        Get
            Dim LabelText As String = ""
            If UserGetFormattedValue("DiaryID_DiaryEntryType", LabelText) = False Then
                ' Nothing is handled before Select Case, so a missing record gives empty text
                ' through an explicit branch rather than through the case matching.
                If Me.DiaryID_DiaryEntryType Is Nothing = True Then
                    LabelText = ""
                Else
                    Select Case Me.DiaryID_DiaryEntryType
                        Case "C"
                            LabelText = "Consultations"
                        Case "E"
                            LabelText = "ScheduledEventDelegate"
                        Case "G"
                            LabelText = "ScheduledGroupMember"
                        Case "O"
                            LabelText = "Other Entries"
                        Case "S"
                            LabelText = "ScheduledTuitionApplicant"
                        Case Else
                            LabelText = ""
                    End Select
                End If
            End If
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_DiaryEntryType_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_DiaryEntryType", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("DiaryEntryType", "Diary Entry Type")
            Return LabelText
        End Get
    End Property
    Public ReadOnly Property DiaryID_DiaryEntryType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_DiaryEntryType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            ' A Nothing code compares equal to a zero-length string here, so a
                            ' missing record hides the field in view-only mode, the same as a
                            ' blank code.
                            If DiaryID_DiaryEntryType = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Per-option visibility for the entry-type choices. These ignore both ViewMode and the current
    ''' value: an unspecified hook result shows the option, and only an explicit Hide or an
    ''' unhandled enum value removes it.
    ''' </summary>
    Public ReadOnly Property DiaryID_DiaryEntryType_Consultations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_DiaryEntryType_Consultations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the Consultations option, keyed for the ScheduledEventDelegate choice so the
    ''' hook can hide that option on its own.
    ''' </summary>
    Public ReadOnly Property DiaryID_DiaryEntryType_ScheduledEventDelegate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_DiaryEntryType_ScheduledEventDelegate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule again; the hook key names the ScheduledGroupMember choice.
    ''' </summary>
    Public ReadOnly Property DiaryID_DiaryEntryType_ScheduledGroupMember_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_DiaryEntryType_ScheduledGroupMember")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The hook key for this option is built from the display text Other Entries with the space
    ''' removed.
    ''' </summary>
    Public ReadOnly Property DiaryID_DiaryEntryType_OtherEntries_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_DiaryEntryType_OtherEntries")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last of the five option flags, one for each code the formatted getter maps.
    ''' </summary>
    Public ReadOnly Property DiaryID_DiaryEntryType_ScheduledTuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_DiaryEntryType_ScheduledTuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returning Nothing from a Boolean gives False, so a missing diary record reads as not
    ''' all-day, the same as a stored False.
    ''' </summary>
    <VSEditor("tblDiary", "AllDayEvent")>
    Public ReadOnly Property DiaryID_AllDayEvent As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.AllDayEvent
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property DiaryID_AllDayEvent_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_AllDayEvent", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("AllDayEvent", "All Day Event")
            Return LabelText
        End Get
    End Property
    ''' <summary>
    ''' Both view-mode branches return True, and no value test is made, so a False value never hides
    ''' this field. Only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property DiaryID_AllDayEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DiaryID_AllDayEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case ViewModeEnum.ViewOnly
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A missing record reads as False here, as with AllDayEvent, and the design-mode value is also
    ''' False.
    ''' </summary>
    <VSEditor("tblDiary", "Reminder")>
    Public ReadOnly Property DiaryID_Reminder As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim xData = DiaryID_DiaryLK
                If xData Is Nothing = True Then
                    Return Nothing
                Else
                    Return xData.Reminder
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label lookup follows the same two-step order as the other labels, with the hook keyed by
    ''' DiaryID_Reminder and the language string by Reminder.
    ''' </summary>
    Public ReadOnly Property DiaryID_Reminder_Label As String
        Get
            Dim LabelText As String = ""
            If UserGetLabelDsc("DiaryID_Reminder", LabelText) = False Then LabelText = XperiosLanguage.GetLanguageString("Reminder", "Reminder")
            Return LabelText
        End Get
    End Property
End Class
