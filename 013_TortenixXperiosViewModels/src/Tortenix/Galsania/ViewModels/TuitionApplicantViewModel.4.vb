' Exposes read-only, display-ready fields of the linked tuition-applicant record reached through
' ProgressedFrom_TuitionApplicantLK, as one part of the partial TuitionApplicantViewModel. Each
' column gets a value property, a label property and a visibility property, and the four dates and
' the activity plan type also get a formatted text property. Value properties return fixed sample
' values in design mode and otherwise read through the null-conditional link, so a missing linked
' record yields Nothing. Label, formatted and visibility properties first ask the user-code hooks
' UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, and fall back to framework
' defaults only when the hook returns False or Default. The visibility defaults read ViewMode and
' the value property on every call, so they follow whatever the link holds at that moment.
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Namespace Global.Tortenix.Xperios.ViewModels
Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' ProgressedFrom_LeaveRequestDate value LeaveRequestDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate As Date?
        Get
            ' In design mode the getter returns a fixed sample date and never touches the linked
            ' record, so the designer shows a filled field: the Formatted property renders it as
            ' 01-Jan-00 under an English UI culture, and the Read-mode visibility default keeps it
            ' shown.
            If (Bootstrapper.IsDesignMode = True) Then
                Return CDate("01-Jan-2000")
            End If
            ' Outside design mode the value comes through ?., so when
            ' ProgressedFrom_TuitionApplicantLK is Nothing the result is Nothing rather than an
            ' exception; the link is read again on every access, with no caching in this getter.
            Return ProgressedFrom_TuitionApplicantLK?.LeaveRequestDate
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_LeaveRequestDate formatted.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Formatted As String
        Get
            ' output starts empty and is handed to UserGetFormattedValue; when the hook returns
            ' True, output is returned as it stands after that call, and only on False is the
            ' framework format below applied.
            Dim output As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_LeaveRequestDate), output) = False Then
                ' A missing date leaves output empty. Otherwise dd-MMM-yy gives a two-digit day,
                ' the month abbreviation of CurrentUICulture and a two-digit year; the nullable is
                ' boxed to its underlying Date, so the custom format applies. The value property
                ' is read twice here, once for the check and once for formatting.
                If ProgressedFrom_LeaveRequestDate IsNot Nothing Then
                    'This is NOT a custom label - use framework
                    output = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_LeaveRequestDate)
                End If
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_LeaveRequestDate label LeaveRequestDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Label As String
        Get
            Dim output As String = ""
            ' A user-defined label takes precedence. Otherwise the text comes from
            ' GalsaniaLanguage under the key "LeaveRequestDate", with "Leave Request Date" passed
            ' as the English wording. The key matches the column name given in the VSEditor
            ' attribute.
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveRequestDate), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_LeaveRequestDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestDate_Visible As Boolean
        Get
            ' Visibility has three layers: the user hook can force Hide or Show for this property
            ' name; on Default, Read mode hides the field when it has no value, and every other
            ' view mode shows it even when empty.
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveRequestDate))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Date? is tested with Is Nothing, so any stored date, including the
                        ' design-time sample, keeps the field visible in Read mode.
                        If ProgressedFrom_LeaveRequestDate Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Reached only when the hook returns a CheckVisibilityEnum value other than Hide, Show
            ' or Default, and that case hides the field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_LeaveRequestInfo value LeaveRequestInfo.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo As String
        Get
            ' Design mode returns a bracketed placeholder built from the column name, which is
            ' non-empty and therefore visible under the Read-mode default.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(LeaveRequestInfo Value)"
            End If
            ' Nothing when no linked record exists; the attribute above records a MaxLength of
            ' 1000, which this read-only getter does not check.
            Return ProgressedFrom_TuitionApplicantLK?.LeaveRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_LeaveRequestInfo label LeaveRequestInfo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveRequestInfo), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_LeaveRequestInfo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveRequestInfo))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' VB's = on strings treats Nothing as equal to "", so both an empty text
                        ' and a missing linked record hide the field in Read mode.
                        If ProgressedFrom_LeaveRequestInfo = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' Same fallthrough as the other visibility getters: an unlisted hook result hides the
            ' field.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_LeaveReasonInfo value LeaveReasonInfo.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo As String
        Get
            ' The placeholder text is only seen in design mode; runtime values never come from
            ' this branch.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(LeaveReasonInfo Value)"
            End If
            ' The text is returned as stored, with no trimming, so leading or trailing spaces
            ' reach the view unchanged.
            Return ProgressedFrom_TuitionApplicantLK?.LeaveReasonInfo
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_LeaveReasonInfo label LeaveReasonInfo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Label As String
        Get
            Dim output As String = ""
            ' The language key matches the VSEditor column name LeaveReasonInfo; changing the
            ' attribute alone leaves this lookup key as it is.
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveReasonInfo), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_LeaveReasonInfo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveReasonInfo))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Whitespace-only text is not equal to "" here, so it counts as a value
                        ' and keeps the field visible in Read mode.
                        If ProgressedFrom_LeaveReasonInfo = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_LeaveReason value LeaveReason.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property ProgressedFrom_LeaveReason As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing, so the field counts as
            ' having a value and stays visible in Read mode.
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The Guid is returned as stored; this file defines no Formatted property for it, so
            ' no display text is derived from it here.
            Return ProgressedFrom_TuitionApplicantLK?.LeaveReason
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_LeaveReason label LeaveReason.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReason_Label As String
        Get
            Dim output As String = ""
            ' Guid columns take the same label path as text and date columns; the label never
            ' depends on whether a value is present.
            If UserGetLabelDsc(NameOf(ProgressedFrom_LeaveReason), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_LeaveReason.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_LeaveReason))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Only a Guid? of Nothing hides the field in Read mode; any held Guid
                        ' keeps it shown.
                        If ProgressedFrom_LeaveReason Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_Tags value Tags.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property ProgressedFrom_Tags As String
        Get
            ' Returns a non-empty placeholder in design mode, so the Read-mode default shows the
            ' field there.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(Tags Value)"
            End If
            ' Attribute gives MaxLength 4000; the tag text is returned whole, without splitting or
            ' trimming.
            Return ProgressedFrom_TuitionApplicantLK?.Tags
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_Tags label Tags.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Tags_Label As String
        Get
            Dim output As String = ""
            ' Key and English fallback are both Tags, so without a language entry the label equals
            ' the column name.
            If UserGetLabelDsc(NameOf(ProgressedFrom_Tags), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_Tags.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_Tags))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' An empty or missing tag string hides the field only in Read mode; in
                        ' other view modes it stays visible for entry.
                        If ProgressedFrom_Tags = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_OfferDate value OfferDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property ProgressedFrom_OfferDate As Date?
        Get
            ' Same fixed sample date as the other date columns in design mode.
            If (Bootstrapper.IsDesignMode = True) Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing both when the link is missing and when the linked record holds no offer
            ' date; callers cannot tell these apart from this property.
            Return ProgressedFrom_TuitionApplicantLK?.OfferDate
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_OfferDate formatted.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_OfferDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_OfferDate), output) = False Then
                ' Uses the same dd-MMM-yy pattern as the other dates in this file; each date field
                ' has its own copy, so changing one leaves the others unchanged.
                If ProgressedFrom_OfferDate IsNot Nothing Then
                    'This is NOT a custom label - use framework
                    output = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_OfferDate)
                End If
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_OfferDate label OfferDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_OfferDate_Label As String
        Get
            Dim output As String = ""
            ' Falls back to Offer Date when no user label is defined.
            If UserGetLabelDsc(NameOf(ProgressedFrom_OfferDate), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_OfferDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_OfferDate))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Mirrors the LeaveRequestDate rule: hidden in Read mode only when no date
                        ' is held.
                        If ProgressedFrom_OfferDate Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_ActivityPlanType value ActivityPlanType.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType As String
        Get
            ' Design mode returns G, one of the four codes mapped in the Formatted property, so
            ' the designer shows Group Lesson.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "G"
            End If
            ' The attribute gives MaxLength 1, matching the single-letter codes handled by the
            ' Formatted property.
            Return ProgressedFrom_TuitionApplicantLK?.ActivityPlanType
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_ActivityPlanType formatted.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType_Formatted As String
        Get
            Dim output As String = ""
            ' A True from the user hook replaces the whole code-to-text mapping below for this
            ' field.
            If UserGetFormattedValue(NameOf(ProgressedFrom_ActivityPlanType), output) = False Then
                ' Returns an empty string early; this is the same result the Case Else branch
                ' gives for an unknown code.
                If ProgressedFrom_ActivityPlanType Is Nothing Then
                    Return ""
                End If
                ' Each known code maps to fixed English text rather than a GalsaniaLanguage lookup
                ' as the labels use; for example G gives Group Lesson and U gives Undefined.
                Select Case ProgressedFrom_ActivityPlanType
                    Case "G"
                        output = "Group Lesson"
                    Case "I"
                        output = "Individual Lesson"
                    Case "S"
                        output = "Shared Lesson"
                    Case "U"
                        output = "Undefined"
                    ' Any other code, such as an unlisted letter, yields an empty string rather
                    ' than the raw code.
                    Case Else
                        output = ""
                End Select
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_ActivityPlanType label ActivityPlanType.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType_Label As String
        Get
            Dim output As String = ""
            ' The label does not read the value, so it still resolves in design mode and when no
            ' linked record exists.
            If UserGetLabelDsc(NameOf(ProgressedFrom_ActivityPlanType), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_ActivityPlanType.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ActivityPlanType))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Tests the raw code, not the formatted text, so an unlisted code such as
                        ' X keeps the field visible in Read mode even though its Formatted value
                        ' is empty.
                        If ProgressedFrom_ActivityPlanType = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_ActivityPlanType_GroupLesson.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            ' The key is a string literal rather than NameOf, so the compiler does not check it
            ' against any member name and would not catch a misspelling.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_GroupLesson")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    ' On Default the option is always shown, whatever the ViewMode and whichever
                    ' code the field currently holds.
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_ActivityPlanType_IndividualLesson.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            ' Same three-way rule as the GroupLesson option, keyed by the IndividualLesson
            ' literal.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_IndividualLesson")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_ActivityPlanType_SharedLesson.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            ' Only Hide or Show from the user hook can change this option's default; nothing in
            ' this getter reads ProgressedFrom_ActivityPlanType.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_SharedLesson")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_ActivityPlanType_Undefined.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ActivityPlanType_Undefined_Visible As Boolean
        Get
            ' Governs the U option, which the Formatted property renders as Undefined; returns
            ' False only for Hide or an unlisted enum value.
            Select Case UserCodeCheckVisibility("ProgressedFrom_ActivityPlanType_Undefined")
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_ChangeRequestDate value ChangeRequestDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property ProgressedFrom_ChangeRequestDate As Date?
        Get
            ' Same design-time sample date as the other date fields, so all dates look identical
            ' in the designer.
            If (Bootstrapper.IsDesignMode = True) Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when the link is missing or the linked record holds no change-request date.
            Return ProgressedFrom_TuitionApplicantLK?.ChangeRequestDate
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_ChangeRequestDate formatted.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ChangeRequestDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_ChangeRequestDate), output) = False Then
                ' The hook runs before this check, so a user formatter can return text even when
                ' the date is Nothing.
                If ProgressedFrom_ChangeRequestDate IsNot Nothing Then
                    'This is NOT a custom label - use framework
                    output = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_ChangeRequestDate)
                End If
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_ChangeRequestDate label ChangeRequestDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ChangeRequestDate_Label As String
        Get
            Dim output As String = ""
            ' Falls back to Change Request Date under the key ChangeRequestDate when no user label
            ' exists.
            If UserGetLabelDsc(NameOf(ProgressedFrom_ChangeRequestDate), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_ChangeRequestDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ChangeRequestDate))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Hidden in Read mode only when no date is held; in edit modes an empty
                        ' date field stays visible.
                        If ProgressedFrom_ChangeRequestDate Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_ChangeRequestInfo value ChangeRequestInfo.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property ProgressedFrom_ChangeRequestInfo As String
        Get
            ' Bracketed placeholder from the column name keeps the field non-empty in the
            ' designer.
            If (Bootstrapper.IsDesignMode = True) Then
                Return "(ChangeRequestInfo Value)"
            End If
            ' Nothing when no linked record exists; MaxLength 1000 is recorded on the attribute
            ' but not checked here.
            Return ProgressedFrom_TuitionApplicantLK?.ChangeRequestInfo
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_ChangeRequestInfo label ChangeRequestInfo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ChangeRequestInfo_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_ChangeRequestInfo), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_ChangeRequestInfo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_ChangeRequestInfo))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Nothing and "" compare equal under VB's string =, so a missing link
                        ' hides this field in Read mode just like empty text.
                        If ProgressedFrom_ChangeRequestInfo = "" Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_TransferedTo value TransferedTo.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property ProgressedFrom_TransferedTo As Guid?
        Get
            ' Design mode returns a fixed parsed Guid, so the field is treated as filled in the
            ' designer.
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Returns the stored Guid unchanged; no lookup of the record it refers to happens in
            ' this getter.
            Return ProgressedFrom_TuitionApplicantLK?.TransferedTo
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_TransferedTo label TransferedTo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedTo_Label As String
        Get
            Dim output As String = ""
            ' Key and fallback keep the column's spelling TransferedTo, so a language entry must
            ' use that exact key to replace the wording.
            If UserGetLabelDsc(NameOf(ProgressedFrom_TransferedTo), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_TransferedTo.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedTo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_TransferedTo))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Only Nothing hides the field in Read mode; any held Guid keeps it shown.
                        If ProgressedFrom_TransferedTo Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_TransferedFrom value TransferedFrom.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property ProgressedFrom_TransferedFrom As Guid?
        Get
            ' Same fixed design-time Guid as the other Guid columns in this file.
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when the link is missing or no source is recorded on the linked record.
            Return ProgressedFrom_TuitionApplicantLK?.TransferedFrom
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_TransferedFrom label TransferedFrom.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedFrom_Label As String
        Get
            Dim output As String = ""
            ' Like TransferedTo, the key TransferedFrom keeps the column's spelling.
            If UserGetLabelDsc(NameOf(ProgressedFrom_TransferedFrom), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_TransferedFrom.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_TransferedFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_TransferedFrom))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Hidden in Read mode only when no Guid is held, matching the TransferedTo
                        ' rule.
                        If ProgressedFrom_TransferedFrom Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_AcademicYear value AcademicYear.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property ProgressedFrom_AcademicYear As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing, so the Read-mode
            ' default shows the field.
            If (Bootstrapper.IsDesignMode = True) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The academic year arrives as a Guid; no display text for it is built in this file.
            Return ProgressedFrom_TuitionApplicantLK?.AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_AcademicYear label AcademicYear.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcademicYear_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc(NameOf(ProgressedFrom_AcademicYear), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_AcademicYear.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_AcademicYear))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' A missing academic year hides the field only in Read mode.
                        If ProgressedFrom_AcademicYear Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' ProgressedFrom_AcceptedDate value AcceptedDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property ProgressedFrom_AcceptedDate As Date?
        Get
            ' Same fixed sample date in design mode, which the Formatted property renders as
            ' 01-Jan-00 under an English UI culture.
            If (Bootstrapper.IsDesignMode = True) Then
                Return CDate("01-Jan-2000")
            End If
            ' Nothing when the link is missing or the linked record holds no accepted date.
            Return ProgressedFrom_TuitionApplicantLK?.AcceptedDate
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_AcceptedDate formatted.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcceptedDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue(NameOf(ProgressedFrom_AcceptedDate), output) = False Then
                ' Same culture-dependent dd-MMM-yy rendering as the other dates; a non-English UI
                ' culture changes only the month abbreviation.
                If ProgressedFrom_AcceptedDate IsNot Nothing Then
                    'This is NOT a custom label - use framework
                    output = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", ProgressedFrom_AcceptedDate)
                End If
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' ProgressedFrom_AcceptedDate label AcceptedDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcceptedDate_Label As String
        Get
            Dim output As String = ""
            ' Falls back to Accepted Date when no user label is defined.
            If UserGetLabelDsc(NameOf(ProgressedFrom_AcceptedDate), output) = False Then
                'This is NOT a custom label - use framework
                output = Galsania.Shared.ViewModels.GalsaniaLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return output
        End Get
    End Property

    ''' <summary>
    ''' Returns the visibility of ProgressedFrom_AcceptedDate.
    ''' </summary>
    Public ReadOnly Property ProgressedFrom_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressedFrom_AcceptedDate))
                Case CheckVisibilityEnum.Hide
                    Return False

                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Default
                    If Me.ViewMode = ViewModeEnum.Read Then
                        ' Hidden in Read mode only when no accepted date is held; edit modes
                        ' always show it under the default.
                        If ProgressedFrom_AcceptedDate Is Nothing Then
                            Return False
                        End If
                    End If

                    Return True
            End Select

            ' As in every visibility getter here, an unlisted hook result hides the field.
            Return False
        End Get
    End Property

End Class
End Namespace
