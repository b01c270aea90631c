' Exposes read-only display properties for the fields of the tuition applicant record held in
' TuitionApplicant_TuitionApplicantLK. Nothing is stored, and every result is recomputed on each
' get. Each value property reads through that record with null-conditional access, so a missing
' record yields Nothing (or zero for the category byte); while Bootstrapper reports design mode it
' returns a fixed placeholder instead. Label, formatted-text and visibility properties first ask a
' user hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) and use their
' built-in rule only when the hook returns False or Notspecified. In SingleView that rule hides
' most fields whose value is empty or zero.
Imports Tortenix.XPerios.Core

Partial Public Class ConsultationEventBookingViewModel

    ''' <summary>
    ''' Display text for the remission value. The user hook gets first say, and when it returns True
    ''' its output is returned unchanged.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionValue_Formatted As String
        Get
            ' Starts as an empty string. Whatever the hook leaves in this variable becomes the
            ' result when the hook returns True.
            Dim success As String = ""
            If UserGetFormattedValue("TuitionApplicant_RemissionValue", success) = False Then
                ' String.Format without a provider uses the current culture, so 1234.5 prints as
                ' "1234.5" or "1234,5" depending on the machine settings. A Nothing value formats
                ' as an empty string.
                success = String.Format("{0}", Me.TuitionApplicant_RemissionValue)
            End If
            Return success
        End Get
    End Property

    ''' <summary>
    ''' Caption for the remission value. A user-supplied caption wins; otherwise the language table
    ''' is queried under the key "RemissionValue", with "Remission Value" passed as the default
    ''' text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_RemissionValue_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_RemissionValue", success) = False Then
                success = XperiosLanguage.GetLanguageString("RemissionValue", "Remission Value")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_RemissionValue_Visible As Boolean
        Get
            ' An explicit Hide or Show from the user hook is final. Only Notspecified falls
            ' through to the built-in rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("TuitionApplicant_RemissionValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Outside SingleView the field is always shown under Notspecified, so empty
                    ' values disappear only in the single-record view.
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' In SingleView a remission value equal to zero hides the field.
                        If TuitionApplicant_RemissionValue = Decimal.Zero Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the source table, the column and a 50-character maximum. The getter
    ''' itself neither truncates nor checks the length of the text it returns.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyDsc", MaxLength:=50)>
    Public ReadOnly Property TuitionApplicant_SubsidyDsc As String
        Get
            ' Design mode returns a fixed placeholder, so a layout shows sample text without a
            ' loaded applicant record.
            If Bootstrapper.IsDesignMode Then Return "(SubsidyDsc Value)"
            ' The null-conditional read returns Nothing when no applicant record is attached. The
            ' visibility rule below treats that as empty.
            Return TuitionApplicant_TuitionApplicantLK?.SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Label As String
        Get
            Dim success As String = ""
            ' The language key "SubsidyDsc" is paired with the default text "Subsidy", so the
            ' shown caption differs from the property name unless the hook or language table
            ' overrides it.
            If UserGetLabelDsc("TuitionApplicant_SubsidyDsc", success) = False Then
                success = XperiosLanguage.GetLanguageString("SubsidyDsc", "Subsidy")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' VB string equality treats Nothing as equal to "". Both a missing record
                        ' and an empty description therefore hide the field in SingleView.
                        If TuitionApplicant_SubsidyDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a one-character maximum for this code column. Nothing in the getter
    ''' enforces it.
    ''' </summary>
    <Core.VSEditor("tblSubsidy", "SubsidyType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_SubsidyType As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SubsidyType Value)"
            ' Returns Nothing when no record is attached, which counts as empty for the visibility
            ' rule.
            Return TuitionApplicant_TuitionApplicantLK?.SubsidyType
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyType_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_SubsidyType", success) = False Then
                ' If the hook returns False, any text it wrote to success is overwritten by the
                ' language lookup.
                success = XperiosLanguage.GetLanguageString("SubsidyType", "Subsidy Type")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Only Nothing or the empty string hides the field. A single space counts
                        ' as a value and keeps it visible.
                        If TuitionApplicant_SubsidyType = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblSubsidy", "SubsidyValue")>
    Public ReadOnly Property TuitionApplicant_SubsidyValue As Single?
        Get
            ' In design mode the literal 1 widens to a Single? placeholder of 1.0.
            If Bootstrapper.IsDesignMode Then Return 1
            Return TuitionApplicant_TuitionApplicantLK?.SubsidyValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Formatted As String
        Get
            Dim success As String = ""
            If UserGetFormattedValue("TuitionApplicant_SubsidyValue", success) = False Then
                ' A Nothing subsidy value formats as an empty string. A value such as 2.5 prints
                ' as "2.5" or "2,5", depending on the current culture.
                success = String.Format("{0}", Me.TuitionApplicant_SubsidyValue)
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_SubsidyValue", success) = False Then
                success = XperiosLanguage.GetLanguageString("SubsidyValue", "Subsidy Value")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SubsidyValue_Visible As Boolean
        Get
            ' Same resolution order as the other visibility properties: hook verdict first,
            ' built-in rule only for Notspecified.
            Select Case UserCodeCheckVisibility("TuitionApplicant_SubsidyValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Comparing a Single? with Decimal.Zero gives Nothing when the value is
                        ' Nothing, and If treats that as False. Only an actual 0 hides the field;
                        ' a missing value stays visible, unlike the text fields.
                        If TuitionApplicant_SubsidyValue = Decimal.Zero Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a 100-character maximum for the plan description.
    ''' </summary>
    <Core.VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            ' Returns Nothing when no applicant record is attached.
            Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityPlanDsc", success) = False Then
                success = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' A missing record or an empty plan description hides the field in
                        ' SingleView, because Nothing equals "" in VB.
                        If TuitionApplicant_ActivityPlanDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The table argument in this attribute is empty, unlike the subsidy and activity fields, while
    ''' the column and the 30-character limit are still given.
    ''' </summary>
    <Core.VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_FirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FirstName Value)"
            Return TuitionApplicant_TuitionApplicantLK?.FirstName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FirstName_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_FirstName", success) = False Then
                success = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Nothing and "" both hide the first name in SingleView.
                        If TuitionApplicant_FirstName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the first name: empty table argument, 30-character limit recorded but not
    ''' enforced here.
    ''' </summary>
    <Core.VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LastName Value)"
            Return TuitionApplicant_TuitionApplicantLK?.LastName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LastName_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_LastName", success) = False Then
                success = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Nothing and "" both hide the last name in SingleView.
                        If TuitionApplicant_LastName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable flag, so a missing record yields Nothing rather than False.
    ''' </summary>
    <Core.VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication As Boolean?
        Get
            ' Design mode shows False as the sample value.
            If Bootstrapper.IsDesignMode Then Return False
            Return TuitionApplicant_TuitionApplicantLK?.BlockAllCommunication
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_BlockAllCommunication", success) = False Then
                success = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The SingleView branch contains no test, so under Notspecified this flag is
                    ' shown in every view mode, including when it is Nothing or False.
                    If ViewMode = ViewModelModeEnum.SingleView Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_VenueContactName As String
        Get
            ' The design-time placeholder reads "(ContactName Value)", not the property's full
            ' name.
            If Bootstrapper.IsDesignMode Then Return "(ContactName Value)"
            Return TuitionApplicant_TuitionApplicantLK?.VenueContactName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactName_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_VenueContactName", success) = False Then
                success = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Nothing and "" both hide the venue contact name in SingleView.
                        If TuitionApplicant_VenueContactName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The property is a plain Byte, so the null-conditional result is coalesced to 0. A
            ' missing record therefore reads as category 0 rather than Nothing.
            Return If(TuitionApplicant_TuitionApplicantLK?.ServiceTypeCategory, CByte(0))
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_ServiceTypeCategory", success) = False Then
                success = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is no SingleView test, so a category of 0, including the coalesced
                    ' value for a missing record, still shows under Notspecified.
                    If ViewMode = ViewModelModeEnum.SingleView Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("", "DOB")>
    Public ReadOnly Property TuitionApplicant_DOB As DateTime?
        Get
            ' The placeholder is written as text and converted to a date by VB on return.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Returns Nothing when no record is attached or the record has no date of birth.
            Return TuitionApplicant_TuitionApplicantLK?.DOB
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Formatted As String
        Get
            Dim success As String = ""
            If UserGetFormattedValue("TuitionApplicant_DOB", success) = False Then
                ' If the hook returns False and there is no date, the result stays empty instead
                ' of formatting Nothing.
                If Me.TuitionApplicant_DOB.HasValue Then
                    ' Unlike the numeric fallbacks, this uses the current UI culture. 1 January
                    ' 2000 prints as "01-Jan-00" under an English UI culture, and the month
                    ' abbreviation follows that culture's month names.
                    success = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_DOB)
                End If
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_DOB", success) = False Then
                success = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' A nullable date is tested with Is Nothing, so any stored date, even
                        ' DateTime.MinValue, keeps the field visible in SingleView.
                        If Me.TuitionApplicant_DOB Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable integer taken from the pupil table column named in the attribute.
    ''' </summary>
    <Core.VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset As Integer?
        Get
            ' Design mode shows 1 as the sample offset.
            If Bootstrapper.IsDesignMode Then Return 1
            Return TuitionApplicant_TuitionApplicantLK?.SchoolYearOffset
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_SchoolYearOffset", success) = False Then
                success = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Integer? = 0 gives Nothing for a missing value, and If treats that as
                        ' False. Only an offset of exactly 0 hides the field; negative offsets and
                        ' Nothing stay visible.
                        If TuitionApplicant_SchoolYearOffset = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Teacher name fields also carry an empty table argument and a 30-character limit in the
    ''' attribute.
    ''' </summary>
    <Core.VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherFirstName Value)"
            Return TuitionApplicant_TuitionApplicantLK?.TeacherFirstName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_TeacherFirstName", success) = False Then
                success = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Nothing and "" both hide the teacher first name in SingleView.
                        If TuitionApplicant_TeacherFirstName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherLastName Value)"
            Return TuitionApplicant_TuitionApplicantLK?.TeacherLastName
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherLastName_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_TeacherLastName", success) = False Then
                success = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Nothing and "" both hide the teacher last name in SingleView.
                        If TuitionApplicant_TeacherLastName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a 500-character maximum, the longest text field in this group.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            Return TuitionApplicant_TuitionApplicantLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityRateDsc", success) = False Then
                success = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Nothing and "" both hide the rate description in SingleView.
                        If TuitionApplicant_ActivityRateDsc = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable integer, so a missing record yields Nothing rather than 0.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TuitionApplicant_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return TuitionApplicant_TuitionApplicantLK?.PupilDuration
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDuration_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilDuration", success) = False Then
                success = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' Same nullable rule as the school year offset: a duration of 0 hides the
                        ' field, while Nothing keeps it visible.
                        If TuitionApplicant_PupilDuration = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Single, formatted below with the same culture-dependent fallback as the subsidy
    ''' value.
    ''' </summary>
    <Core.VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv As Single?
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return TuitionApplicant_TuitionApplicantLK?.ContactTimeEquiv
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Formatted As String
        Get
            Dim success As String = ""
            If UserGetFormattedValue("TuitionApplicant_ContactTimeEquiv", success) = False Then
                ' Nothing formats as an empty string. 0.75 prints as "0.75" or "0,75", depending
                ' on the current culture.
                success = String.Format("{0}", Me.TuitionApplicant_ContactTimeEquiv)
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeEquiv", success) = False Then
                success = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModelModeEnum.SingleView Then
                        ' The Single? is compared with Decimal.Zero. A value of 0.0 hides the
                        ' field in SingleView, while Nothing or a small non-zero value such as
                        ' 0.001 stays visible.
                        If TuitionApplicant_ContactTimeEquiv = Decimal.Zero Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <Core.VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType As Boolean?
        Get
            ' Design mode shows False as the sample value.
            If Bootstrapper.IsDesignMode Then Return False
            Return TuitionApplicant_TuitionApplicantLK?.BandTimeEquivType
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Label As String
        Get
            Dim success As String = ""
            If UserGetLabelDsc("TuitionApplicant_BandTimeEquivType", success) = False Then
                success = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return success
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The SingleView branch contains no test, so this flag is shown under
                    ' Notspecified whether it is True, False or Nothing.
                    If ViewMode = ViewModelModeEnum.SingleView Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
