' Exposes read-only, display-ready copies of fields from the tuition-applicant record reached
' through TransferedFrom_TuitionApplicantLK, as one part of the partial ApplicationLineViewModel.
' Each field comes as a group of getters: a raw value read through the link, sometimes a
' _Formatted text, a _Label and a _Visible flag. The label, formatted and visibility getters first
' ask a user hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility), keyed by the
' field's name. Built-in behaviour runs only when that hook declines. Nothing here is stored in
' fields, so every read recomputes from the current link, ViewMode and UI culture.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class ApplicationLineViewModel

    ''' <summary>
    ''' Display text for the linked leave request date. The user hook gets the first chance, and the
    ''' date is formatted here only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Formatted As String
        Get
            ' Starting from an empty string means that when the hook declines and there is no
            ' date, the caller gets "" rather than Nothing.
            Dim v As String = ""
            ' The key comes from NameOf, so it always equals the property's current name. A rename
            ' changes the key the hook receives.
            If Not Me.UserGetFormattedValue(NameOf(Me.TransferedFrom_LeaveRequestDate), v) Then
                ' dd-MMM-yy gives a two-digit day, the month abbreviation of the current UI
                ' culture and a two-digit year, so the month text follows the UI language. The
                ' nullable is boxed to its DateTime inside String.Format, so the custom pattern
                ' applies. When the date is absent, v keeps its empty starting value.
                If Me.TransferedFrom_LeaveRequestDate IsNot Nothing Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_LeaveRequestDate)
            End If
            Return v
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from the hook first. Otherwise it comes from the language table under the
    ''' key "LeaveRequestDate", which has no TransferedFrom_ prefix, with the English wording passed
    ''' as the second argument.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_LeaveRequestDate), l) Then
                l = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Explicit Invisible or Visible from the hook always wins. Auto defers to ViewMode: in Browse
    ''' an absent date hides the field, and in any other mode the field shows whether or not it has
    ''' a value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_LeaveRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Any present date shows the field in Browse under Auto, whatever its
                        ' value. Only Nothing hides it.
                        If Me.TransferedFrom_LeaveRequestDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum value besides the three handled ones lands here and hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Raw text from the linked record. The attribute names the LeaveRequestInfo column of
    ''' tblTuitionApplicant with MaxLength 1000.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo As String
        Get
            ' In design mode a constant string is returned and the link is never read.
            If Bootstrapper.IsDesignMode Then Return "(LeaveRequestInfo Value)"
            ' The null-conditional operator yields Nothing instead of throwing when
            ' TransferedFrom_TuitionApplicantLK is Nothing.
            Return TransferedFrom_TuitionApplicantLK?.LeaveRequestInfo
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_LeaveRequestInfo), l) Then
                l = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return l
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the other _Visible getters, but emptiness here is tested as a string.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_LeaveRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Visual Basic, comparing a Nothing string to "" with = gives True. So
                        ' this one test hides the field both when the text is empty and when the
                        ' link is missing. Example: link Nothing, property Nothing, Nothing = ""
                        ' is True, and the getter returns False. Text made only of spaces is not
                        ' "" and stays visible.
                        If Me.TransferedFrom_LeaveRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Raw reason text from the LeaveReasonInfo column, with the same 1000-character MaxLength as
    ''' LeaveRequestInfo.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LeaveReasonInfo Value)"
            ' Returns Nothing when the link is absent, which the = "" test in the matching
            ' _Visible getter treats as empty.
            Return TransferedFrom_TuitionApplicantLK?.LeaveReasonInfo
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_LeaveReasonInfo), l) Then
                l = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_LeaveReasonInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' As with LeaveRequestInfo, both Nothing and "" hide the field in Browse
                        ' under Auto.
                        If Me.TransferedFrom_LeaveReasonInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The value is a Guid identifier held in the LeaveReason column, not display text, so there is
    ''' only a label and a visibility flag for it here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TransferedFrom_LeaveReason As Guid?
        Get
            ' Design mode returns a constant Guid parsed from a literal. The nullable therefore
            ' has a value, and under Auto in Browse the field shows.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_TuitionApplicantLK?.LeaveReason
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReason_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_LeaveReason), l) Then
                l = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_LeaveReason))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' For a Guid?, Is Nothing is True only when it has no value. Any Guid at
                        ' all, whatever its digits, counts as present.
                        If Me.TransferedFrom_LeaveReason Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Free-form tags text from the linked record, with the largest MaxLength in this group at
    ''' 4000.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TransferedFrom_Tags As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Tags Value)"
            ' Nothing when no applicant is linked.
            Return TransferedFrom_TuitionApplicantLK?.Tags
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_Tags), l) Then
                l = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_Tags))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Empty or missing tags hide the field in Browse under Auto.
                        If Me.TransferedFrom_Tags = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable offer date read through the link.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TransferedFrom_OfferDate As DateTime?
        Get
            ' Design mode returns a constant date built with CDate from a literal, so the link is
            ' not read.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TransferedFrom_TuitionApplicantLK?.OfferDate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Formatted As String
        Get
            Dim v As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.TransferedFrom_OfferDate), v) Then
                ' Same dd-MMM-yy pattern and UI culture as the other dates, so every date in this
                ' group renders alike. A missing date leaves "".
                If Me.TransferedFrom_OfferDate IsNot Nothing Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_OfferDate)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_OfferDate), l) Then
                l = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_OfferDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.TransferedFrom_OfferDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Single-character plan code. MaxLength 1 keeps it to one letter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_ActivityPlanType As String
        Get
            ' The design-mode code "G" is one of the codes the _Formatted getter maps, so the
            ' designer shows Group Lesson.
            If Bootstrapper.IsDesignMode Then Return "G"
            Return TransferedFrom_TuitionApplicantLK?.ActivityPlanType
        End Get
    End Property
    ''' <summary>
    ''' Maps the plan code to readable text unless the user hook supplies its own. The four texts
    ''' are English literals and do not go through XperiosLanguage, unlike the labels.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Formatted As String
        Get
            Dim v As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.TransferedFrom_ActivityPlanType), v) Then
                ' Returns "" for Nothing before the Select Case runs. An unlisted code also ends
                ' as "" through Case Else, so both give the same result.
                If Me.TransferedFrom_ActivityPlanType Is Nothing Then
                    v = ""
                Else
                    ' Example: "I" becomes "Individual Lesson" and "S" becomes "Shared Lesson",
                    ' while a code such as "X" falls to Case Else and gives "".
                    Select Case Me.TransferedFrom_ActivityPlanType
                        Case "G"
                            v = "Group Lesson"
                        Case "I"
                            v = "Individual Lesson"
                        Case "S"
                            v = "Shared Lesson"
                        Case "U"
                            v = "Undefined"
                        Case Else
                            v = ""
                    End Select
                End If
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_ActivityPlanType), l) Then
                l = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_ActivityPlanType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing and "" both hide the code in Browse under Auto. A present code
                        ' shows even if the _Formatted getter would render it as "".
                        If Me.TransferedFrom_ActivityPlanType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Group Lesson option. The key is a literal string, not NameOf. Auto returns
    ''' True regardless of ViewMode and of the current code, so only Invisible or an unhandled enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Individual Lesson option, keyed
    ''' "TransferedFrom_ActivityPlanType_IndividualLesson".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Shared Lesson option. Auto shows it even when another code is selected.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Undefined option, which the _Formatted getter renders for code "U".
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable change request date from the linked record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TransferedFrom_ChangeRequestDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TransferedFrom_TuitionApplicantLK?.ChangeRequestDate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Formatted As String
        Get
            Dim v As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.TransferedFrom_ChangeRequestDate), v) Then
                ' A hook that returns True fully replaces this formatting. Otherwise an absent
                ' date gives "".
                If Me.TransferedFrom_ChangeRequestDate IsNot Nothing Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_ChangeRequestDate)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_ChangeRequestDate), l) Then
                l = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_ChangeRequestDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden in Browse under Auto only when the date is Nothing.
                        If Me.TransferedFrom_ChangeRequestDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Change request text, with MaxLength 1000 like the other info columns.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"
            Return TransferedFrom_TuitionApplicantLK?.ChangeRequestInfo
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_ChangeRequestInfo), l) Then
                l = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_ChangeRequestInfo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The = "" test also catches Nothing, covering a missing link.
                        If Me.TransferedFrom_ChangeRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid held in the linked record's TransferedTo column, shown only through its label and
    ''' visibility here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TransferedFrom_TransferedTo As Guid?
        Get
            ' Constant Guid in design mode, so the field counts as present under Auto.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_TuitionApplicantLK?.TransferedTo
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TransferedTo_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_TransferedTo), l) Then
                l = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TransferedTo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_TransferedTo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden in Browse under Auto when the linked record has no TransferedTo
                        ' value or there is no link at all.
                        If Me.TransferedFrom_TransferedTo Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the TransferedFrom column of the linked applicant record itself, one step further
    ''' along than the link used to reach it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TransferedFrom_TransferedFrom As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when either the link or the column value is missing.
            Return TransferedFrom_TuitionApplicantLK?.TransferedFrom
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TransferedFrom_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_TransferedFrom), l) Then
                l = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_TransferedFrom_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_TransferedFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Hidden in Browse under Auto when that Guid is absent.
                        If Me.TransferedFrom_TransferedFrom Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid from the AcademicYear column, an identifier rather than display text.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TransferedFrom_AcademicYear As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no applicant is linked.
            Return TransferedFrom_TuitionApplicantLK?.AcademicYear
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_AcademicYear_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_AcademicYear), l) Then
                l = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_AcademicYear))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        If Me.TransferedFrom_AcademicYear Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable accepted date read through the link.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TransferedFrom_AcceptedDate As DateTime?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return TransferedFrom_TuitionApplicantLK?.AcceptedDate
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_AcceptedDate_Formatted As String
        Get
            Dim v As String = ""
            If Not Me.UserGetFormattedValue(NameOf(Me.TransferedFrom_AcceptedDate), v) Then
                ' A missing accepted date leaves v as "". A present one uses the dd-MMM-yy pattern
                ' in the UI culture.
                If Me.TransferedFrom_AcceptedDate IsNot Nothing Then v = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_AcceptedDate)
            End If
            Return v
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_AcceptedDate_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_AcceptedDate), l) Then
                l = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return l
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_AcceptedDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility(NameOf(Me.TransferedFrom_AcceptedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Under Auto, only Browse hides a missing accepted date. Other view modes
                        ' always show it.
                        If Me.TransferedFrom_AcceptedDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Guid from the ProgressedTo column, with a design-mode constant like the other Guid fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TransferedFrom_ProgressedTo As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return TransferedFrom_TuitionApplicantLK?.ProgressedTo
        End Get
    End Property
    ''' <summary>
    ''' Label from the hook when it supplies one. Otherwise the "ProgressedTo" language key with
    ''' English wording.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_ProgressedTo_Label As String
        Get
            Dim l As String = ""
            If Not Me.UserGetLabelDsc(NameOf(Me.TransferedFrom_ProgressedTo), l) Then
                l = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            End If
            Return l
        End Get
    End Property

End Class
