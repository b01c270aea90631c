' Exposes columns of a tuition applicant record, read from TuitionApplicant_TuitionApplicantLK, as
' read-only properties a view can bind to. Each column gets a value getter, a label getter and a
' visibility getter. Date columns and the plan type code also get a formatted getter. Every
' derived getter first asks a user hook, keyed by the property name as a string, and falls back to
' built-in rules only when the hook returns False. No state is stored, so every read recomputes
' from the lookup object, ViewMode and the hooks, and calls can come in any order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Threading

Partial Public Class ConsultationEventBookingViewModel


#Region " Fields "

#Region " Tuition Applicant "

#Region "  TuitionApplicant_FinishDate "

    ''' <summary>
    ''' The attribute pairs this property with the FinishDate column of tblTuitionApplicant. The
    ''' getter itself never reads the attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As Date?
        Get
            ' In design mode no lookup object is read, and a fixed placeholder is returned
            ' instead. CDate parses that text using the current culture's date rules.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional operator yields Nothing when the lookup object is Nothing,
                ' so the property returns a nullable with no value rather than throwing. The
                ' Formatted and Visible getters depend on that HasValue result.
                Return TuitionApplicant_TuitionApplicantLK?.FinishDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text comes from the user hook when the hook returns True, and is otherwise built
    ''' from the date value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' The key is a literal string equal to the property name, so renaming the property
            ' does not rename the key. The variable passed in is returned as it stands after the
            ' call whenever the hook returns True.
            If Not UserGetFormattedValue("TuitionApplicant_FinishDate", formattedValue) Then
                If TuitionApplicant_FinishDate.HasValue Then
                    ' The pattern gives a two-digit day, a month abbreviation and a two-digit
                    ' year. For example, day 7 in a year ending in 24 renders as 07, then the
                    ' abbreviation, then 24. The abbreviation follows CurrentUICulture, not
                    ' CurrentCulture.
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_FinishDate)
                End If
            End If
            ' When the hook declines and the date has no value, the result stays an empty string,
            ' never Nothing.
            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from the hook when it supplies one, and otherwise from the language table.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_FinishDate", labelDsc) Then
                ' GetLanguageString is given the bare column name as its key, with English default
                ' text as the second argument.
                labelDsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return labelDsc
        End Get
    End Property

    ''' <summary>
    ''' The hook result decides first: Hide returns False and Show returns True. Notspecified defers
    ''' to ViewMode and the field's value, and any other enum value is treated as hidden.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_FinishDate")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In DetailView an empty field is hidden so blank rows do not appear. Every
                    ' other view mode shows the field whether or not it holds a value.
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' With no lookup object the date has no value, so DetailView hides it.
                            ' In design mode the placeholder has a value, so it shows.
                            If Not TuitionApplicant_FinishDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Covers enum values beyond the three handled above, which default to hidden
                ' rather than shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "  TuitionApplicant_LeaveRequestNotificationDate "

    ''' <summary>
    ''' Same pattern as FinishDate, bound to the LeaveRequestNotificationDate column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the lookup object is Nothing, which hides the field in DetailView
                ' and blanks its formatted text.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A True return from the hook skips the built-in date format completely, even when the
            ' date has a value.
            If Not UserGetFormattedValue("TuitionApplicant_LeaveRequestNotificationDate", formattedValue) Then
                If TuitionApplicant_LeaveRequestNotificationDate.HasValue Then
                    ' Same dd-MMM-yy pattern and UI culture as the other dates, so all dates in
                    ' this view render alike.
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestNotificationDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_LeaveRequestNotificationDate", labelDsc) Then
                ' The default text is just "Notification", not the spaced column name used by the
                ' other labels here. A translation under the LeaveRequestNotificationDate key
                ' replaces it.
                labelDsc = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Visible As Boolean
        Get
            ' The hook key matches this property's name. A Show returned for it displays the field
            ' even in DetailView with no date.
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_LeaveRequestNotificationDate")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' HasValue is tested rather than the formatted text, so a
                            ' hook-supplied formatted value does not affect visibility.
                            If Not TuitionApplicant_LeaveRequestNotificationDate.HasValue Then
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
#End Region

#Region "  TuitionApplicant_LeaveRequestDate "

    ''' <summary>
    ''' Same pattern, bound to the LeaveRequestDate column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Read directly on each call. A changed lookup object shows up on the next read,
                ' with no caching here.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_LeaveRequestDate", formattedValue) Then
                If TuitionApplicant_LeaveRequestDate.HasValue Then
                    ' The nullable is passed straight to String.Format, which formats the boxed
                    ' Date inside it. The HasValue guard above keeps an absent date out of this
                    ' call.
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_LeaveRequestDate", labelDsc) Then
                ' Falls back to "Leave Request Date" when no translation exists for the
                ' LeaveRequestDate key.
                labelDsc = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_LeaveRequestDate")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' In DetailView, a missing lookup object and a missing date both give
                            ' False here.
                            If Not TuitionApplicant_LeaveRequestDate.HasValue Then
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
#End Region

#Region "  TuitionApplicant_LeaveRequestInfo "

    ''' <summary>
    ''' The MaxLength of 1000 is carried only on the attribute. This getter neither checks nor trims
    ''' the length.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is non-empty text, so the field shows in DetailView
                ' at design time.
                Return "(LeaveRequestInfo Value)"
            Else
                ' Returns Nothing when the lookup object is Nothing. There is no Formatted
                ' property for this text, so it is bound as is.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim labelDsc As String = ""
            ' Hook first. The fallback uses the LeaveRequestInfo key with "Leave Request Info" as
            ' the default.
            If Not UserGetLabelDsc("TuitionApplicant_LeaveRequestInfo", labelDsc) Then
                labelDsc = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_LeaveRequestInfo")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Comparing a String to "" with = in Visual Basic is also True for
                            ' Nothing, so both a missing and an empty value hide the field.
                            ' Whitespace-only text is not equal to "" and stays visible.
                            If TuitionApplicant_LeaveRequestInfo = "" Then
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
#End Region

#Region "  TuitionApplicant_LeaveReasonInfo "

    ''' <summary>
    ''' Free-text column with a 1000-character limit recorded on the attribute only.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                ' Nothing when the lookup object is Nothing, and otherwise the stored text
                ' unchanged.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_LeaveReasonInfo", labelDsc) Then
                ' The default label is "Leave Reason Info" under the LeaveReasonInfo key.
                labelDsc = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_LeaveReasonInfo")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Same empty test as LeaveRequestInfo: Nothing and "" both hide the
                            ' field in DetailView.
                            If TuitionApplicant_LeaveReasonInfo = "" Then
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
#End Region

#Region "  TuitionApplicant_LeaveReason "

    ''' <summary>
    ''' A Guid-valued column. Only the raw value is exposed, with no Formatted text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TuitionApplicant_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder parses to a real Guid, so HasValue is True in design mode and
                ' the field is visible in DetailView.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A nullable Guid with no value when the lookup object is Nothing.
                Return TuitionApplicant_TuitionApplicantLK?.LeaveReason
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_LeaveReason", labelDsc) Then
                ' Falls back to "Leave Reason" under the LeaveReason key.
                labelDsc = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_LeaveReason")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Visibility depends only on whether a Guid is present, not on which
                            ' Guid it is.
                            If Not TuitionApplicant_LeaveReason.HasValue Then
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
#End Region

#Region "  TuitionApplicant_Tags "

    ''' <summary>
    ''' Free text with a 4000-character limit recorded on the attribute. The getter returns it
    ''' whole.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TuitionApplicant_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' Nothing when the lookup object is Nothing. No splitting or parsing of the tags
                ' happens here.
                Return TuitionApplicant_TuitionApplicantLK?.Tags
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_Tags", labelDsc) Then
                ' The key and the default text are both "Tags", so an untranslated label reads
                ' "Tags".
                labelDsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_Tags")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Nothing or "" hides Tags in DetailView, and any other mode shows it.
                            If TuitionApplicant_Tags = "" Then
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
#End Region

#Region "  TuitionApplicant_OfferDate "

    ''' <summary>
    ''' Same date pattern, bound to the OfferDate column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TuitionApplicant_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Absent when the lookup object is Nothing or the column holds no value.
                Return TuitionApplicant_TuitionApplicantLK?.OfferDate
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_OfferDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_OfferDate", formattedValue) Then
                If TuitionApplicant_OfferDate.HasValue Then
                    ' Formatted with the UI culture's month abbreviation, giving the same layout
                    ' as the other dates.
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_OfferDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_OfferDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_OfferDate", labelDsc) Then
                ' Default label "Offer Date" under the OfferDate key.
                labelDsc = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_OfferDate_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_OfferDate")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' In DetailView the offer date is hidden until a date exists.
                            If Not TuitionApplicant_OfferDate.HasValue Then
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
#End Region

#Region "  TuitionApplicant_ActivityPlanType "

    ''' <summary>
    ''' A single-character code column, with MaxLength 1 on the attribute. The Formatted getter maps
    ''' the code to display text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode code "C" makes the Formatted getter show "Classroom Lesson" at
                ' design time.
                Return "C"
            Else
                ' Returns the stored code as is. Nothing when the lookup object is Nothing.
                Return TuitionApplicant_TuitionApplicantLK?.ActivityPlanType
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A True return from the hook replaces the whole code-to-text mapping below.
            If Not UserGetFormattedValue("TuitionApplicant_ActivityPlanType", formattedValue) Then
                ' A missing code gives an empty string, not Nothing.
                If TuitionApplicant_ActivityPlanType Is Nothing Then
                    formattedValue = ""
                Else
                    ' Each recognised code returns straight away with fixed English text, skipping
                    ' the final return. Unlike the labels, these texts are not looked up through
                    ' XperiosLanguage.
                    Select Case TuitionApplicant_ActivityPlanType
                        Case Is = "C"
                            Return "Classroom Lesson"
                        Case Is = "G"
                            Return "Group Lesson"
                        Case Is = "I"
                            Return "Individual Lesson"
                        Case Is = "S"
                            Return "Shared Lesson"
                        Case Is = "U"
                            Return "Undefined"
                        ' Any other code, for example "X", yields an empty string.
                        Case Else
                            formattedValue = ""
                    End Select
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ActivityPlanType", labelDsc) Then
                ' Default label "Activity Plan Type" under the ActivityPlanType key.
                labelDsc = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Nothing or "" hides the field in DetailView. An unrecognised code
                            ' such as "X" stays visible even though its formatted text is empty.
                            If TuitionApplicant_ActivityPlanType = "" Then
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
    ''' Visibility for a single choice. With no hook decision it is always True, whatever the
    ''' current code or ViewMode, and the hook key adds the choice suffix to the property name.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_ClassroomLesson")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the GroupLesson choice. Only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_GroupLesson")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the IndividualLesson choice. The view mode is not consulted.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_IndividualLesson")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the SharedLesson choice. Hide from the hook is the only way it returns False,
    ''' apart from unexpected enum values.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_SharedLesson")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Undefined choice. It is shown by default like the other four choices.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_Undefined")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "  TuitionApplicant_ChangeRequestDate "

    ''' <summary>
    ''' Same date pattern, bound to the ChangeRequestDate column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' No value when the lookup object is Nothing, which keeps Formatted empty and
                ' hides the field in DetailView.
                Return TuitionApplicant_TuitionApplicantLK?.ChangeRequestDate
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("TuitionApplicant_ChangeRequestDate", formattedValue) Then
                If TuitionApplicant_ChangeRequestDate.HasValue Then
                    ' Uses the shared dd-MMM-yy pattern with the UI culture.
                    formattedValue = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ChangeRequestDate)
                End If
            End If
            Return formattedValue
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ChangeRequestDate", labelDsc) Then
                ' Default label "Change Request Date" under the ChangeRequestDate key.
                labelDsc = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ChangeRequestDate")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Shown in DetailView only once a change request date exists.
                            If Not TuitionApplicant_ChangeRequestDate.HasValue Then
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
#End Region

#Region "  TuitionApplicant_ChangeRequestInfo "

    ''' <summary>
    ''' Free text limited to 1000 characters on the attribute only.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                ' Nothing when the lookup object is Nothing, and otherwise the stored text.
                Return TuitionApplicant_TuitionApplicantLK?.ChangeRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_ChangeRequestInfo", labelDsc) Then
                ' Default label "Change Request Info" under the ChangeRequestInfo key.
                labelDsc = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_ChangeRequestInfo")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Nothing and "" compare equal here, so either hides the field in
                            ' DetailView.
                            If TuitionApplicant_ChangeRequestInfo = "" Then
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
#End Region

#Region "  TuitionApplicant_TransferedTo "

    ''' <summary>
    ''' Guid reference column, exposed raw with no Formatted text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TuitionApplicant_TransferedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A nullable Guid with no value when the lookup object is Nothing.
                Return TuitionApplicant_TuitionApplicantLK?.TransferedTo
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedTo_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TransferedTo", labelDsc) Then
                ' The default text keeps the spelling of the column name, "Transfered To".
                labelDsc = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedTo_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_TransferedTo")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Hidden in DetailView until a Guid is present.
                            If Not TuitionApplicant_TransferedTo.HasValue Then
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
#End Region

#Region "  TuitionApplicant_TransferedFrom "

    ''' <summary>
    ''' Guid reference column, the counterpart of TransferedTo, with the same pattern.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TuitionApplicant_TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A nullable Guid with no value when the lookup object is Nothing.
                Return TuitionApplicant_TuitionApplicantLK?.TransferedFrom
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedFrom_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_TransferedFrom", labelDsc) Then
                ' Default label "Transfered From" under the TransferedFrom key.
                labelDsc = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_TransferedFrom_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_TransferedFrom")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Hidden in DetailView until a Guid is present. Shown in every other
                            ' mode.
                            If Not TuitionApplicant_TransferedFrom.HasValue Then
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
#End Region

#Region "  TuitionApplicant_AcademicYear "

    ''' <summary>
    ''' Guid column for the academic year, exposed raw with no Formatted text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TuitionApplicant_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A nullable Guid with no value when the lookup object is Nothing.
                Return TuitionApplicant_TuitionApplicantLK?.AcademicYear
            End If
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AcademicYear_Label As String
        Get
            Dim labelDsc As String = ""
            If Not UserGetLabelDsc("TuitionApplicant_AcademicYear", labelDsc) Then
                ' Default label "Academic Year" under the AcademicYear key.
                labelDsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return labelDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_AcademicYear_Visible As Boolean
        Get
            Dim visShowHideCheck = UserCodeCheckVisibility("TuitionApplicant_AcademicYear")
            Select Case visShowHideCheck
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Is = TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = TortenixCoreEnums.XperiosViewMode.DetailView
                            ' Hidden in DetailView when no Guid is set. Other view modes show it
                            ' regardless.
                            If Not TuitionApplicant_AcademicYear.HasValue Then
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
#End Region
#End Region

#End Region

End Class
