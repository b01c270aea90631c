' Exposes the fields of the exam session lookup ExamSession_ExamSessionLK as read-only properties
' on the applicant view model, each with companion properties for its caption, display text or
' visibility. Value getters return a fixed sample in design mode. Otherwise they read the lookup
' through ?. and fall back to Nothing, zero, Guid.Empty, Date.MinValue or False when it is not
' loaded. _Label, _Formatted and _Visible getters each offer user code the first say, through
' UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility, keyed by the ExamSession_
' prefixed field name. No getter here stores a result, so every _Formatted and _Visible read calls
' its value getter again.
Imports System.Linq.Expressions
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel


#Region "Lookup Properties"

    ''' <summary>
    ''' This partial class holds the exam session fields, read from ExamSession_ExamSessionLK. Each
    ''' field has a value, a _Label and a _Visible flag, and cost, status and dates also have a
    ''' _Formatted string. For visibility, NeverVisible hides the field and AlwaysVisible shows it
    ''' even when empty. DefaultVisible shows it, except that print preview hides empty values. Any
    ''' other result hides it.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivitySection_Visible As Boolean
        Get
            ' The user-code verdict is checked first, so NeverVisible and AlwaysVisible override
            ' the empty-value test below.
            Select Case UserCodeCheckVisibility("ExamSession_ActivitySection")
                ' NeverVisible returns before ViewMode or ExamSession_ActivitySection is
                ' consulted, so user code can hide the section whatever its value or the current
                ' view.
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    ' ViewMode is compared only on the DefaultVisible path. Under that verdict,
                    ' any mode other than VM_PrintPreview falls straight through to Return True
                    ' without reading the section value.
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' The empty test applies only in print preview. The editing view still
                        ' shows the section when it has no value.
                        If Not ExamSession_ActivitySection.HasValue Then
                            Return False
                        End If
                    End If
                    ' Reached in two cases: the view is not print preview, or it is print preview
                    ' and ExamSession_ActivitySection has a value.
                    Return True
            End Select
            ' Reached for any visibility result not handled above, and that hides the section.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the tblExamSession table and its ActivityLevel column. The same name
    ''' appears again as the GetTextString key in the _Label getter and, with an ExamSession_
    ''' prefix, as the user-code key in _Label and _Visible.
    ''' </summary>
    <VSEditor("tblExamSession",
              "ActivityLevel")>
    Public ReadOnly Property ExamSession_ActivityLevel As Guid?
        Get
            ' Design mode returns a fixed sample value and never reads the lookup, so the designer
            ' needs no loaded exam session.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. gives Nothing when the lookup is not loaded, and the HasValue test in _Visible
            ' counts that as empty.
            Return ExamSession_ExamSessionLK?.ActivityLevel
        End Get
    End Property

    ''' <summary>
    ''' Caption for ActivityLevel, resolved again on every read because nothing is stored. The same
    ''' two-step pattern, user-code override then text lookup, is used by every _Label getter in
    ''' this class.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivityLevel_Label As String
        Get
            ' ret starts as an empty string, so the getter returns a defined value even if
            ' UserGetLabelDsc reports True without assigning any text.
            Dim ret As String = ""
            ' UserGetLabelDsc returns True and fills ret when user code supplies a label. Only
            ' when it returns False is the text fetched under the ActivityLevel key.
            If Not UserGetLabelDsc("ExamSession_ActivityLevel", ret) Then
                ' The first argument is the column name used as the text key. The second is a
                ' spaced English caption, here Activity Level.
                ret = EnsembleViewModel.GetTextString("ActivityLevel", "Activity Level")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' In print preview, an unloaded lookup makes ExamSession_ActivityLevel Nothing, so under
    ''' DefaultVisible the field hides. A loaded lookup whose ActivityLevel is itself Nothing hides
    ''' it the same way, and any stored Guid keeps it shown.
    ''' </summary>
    Public ReadOnly Property ExamSession_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ActivityLevel")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        If Not ExamSession_ActivityLevel.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=10000 is carried on the attribute only. This getter neither trims nor checks the
    ''' length of the text it returns.
    ''' </summary>
    <VSEditor("tblExamSession",
              "MinimumRequirements",
              MaxLength:=10000)>
    Public ReadOnly Property ExamSession_MinimumRequirements As String
        Get
            ' The design placeholder is non-empty text, so the print-preview test in _Visible
            ' keeps this field shown inside the designer.
            If Bootstrapper.isDesignMode Then Return "(MinimumRequirements Value)"
            ' This returns Nothing when the lookup is not loaded, and the print preview test
            ' counts that as empty.
            Return ExamSession_ExamSessionLK?.MinimumRequirements
        End Get
    End Property

    Public ReadOnly Property ExamSession_MinimumRequirements_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_MinimumRequirements", ret) Then
                ' The key MinimumRequirements matches the attribute's column name. The user-code
                ' key passed just above carries the ExamSession_ prefix instead.
                ret = EnsembleViewModel.GetTextString("MinimumRequirements", "Minimum Requirements")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_MinimumRequirements_Visible As Boolean
        Get
            ' The verdict is fetched under ExamSession_MinimumRequirements, the same string used
            ' for the label override, so user code addresses both by one key.
            Select Case UserCodeCheckVisibility("ExamSession_MinimumRequirements")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' VB's string = treats Nothing as equal to "", so a lookup that is not
                        ' loaded and an empty requirement text both hide this field in print
                        ' preview.
                        If ExamSession_MinimumRequirements = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSession",
              "Instructions",
              MaxLength:=10000)>
    Public ReadOnly Property ExamSession_Instructions As String
        Get
            ' Design mode shows a bracketed placeholder, which is not equal to "" and so passes
            ' the print-preview test in _Visible.
            If Bootstrapper.isDesignMode Then Return "(Instructions Value)"
            ' Callers get Nothing, not "", when the lookup is absent. Only the = comparison in
            ' _Visible treats the two alike.
            Return ExamSession_ExamSessionLK?.Instructions
        End Get
    End Property

    Public ReadOnly Property ExamSession_Instructions_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_Instructions", ret) Then
                ret = EnsembleViewModel.GetTextString("Instructions", "Instructions")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_Instructions")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' For example, Instructions of "" or Nothing both return False here in
                        ' print preview, while a single space is not equal to "" and keeps the
                        ' field shown.
                        If ExamSession_Instructions = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Cost is a plain Decimal, unlike the nullable Guid fields, so an absent lookup cannot be told
    ''' apart from a stored cost of zero.
    ''' </summary>
    <VSEditor("tblExamSession",
              "Cost")>
    Public ReadOnly Property ExamSession_Cost As Decimal
        Get
            ' The design sample is non-zero, so the zero test in _Visible does not hide the cost.
            If Bootstrapper.isDesignMode Then Return 1
            ' If(..., 0D) turns the Nothing from ?. into zero. With no lookup loaded, _Formatted
            ' renders a zero amount, such as £0.00 under en-GB, and _Visible hides the cost in
            ' print preview.
            Return If(ExamSession_ExamSessionLK?.Cost, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Display text for Cost is rebuilt from ExamSession_Cost on each read, so it follows the same
    ''' zero fallback when the lookup is absent and the design sample of 1 inside the designer.
    ''' </summary>
    Public ReadOnly Property ExamSession_Cost_Formatted As String
        Get
            Dim ret As String = ""
            ' When UserGetFormattedValue returns True, ret already holds the user's text and the
            ' default currency format is skipped.
            If Not UserGetFormattedValue("ExamSession_Cost", ret) Then
                ' With no provider given, the c format uses the current culture, not the UI
                ' culture used for the dates. For example, 12.5 renders as £12.50 under en-GB and
                ' as 12,50 € under fr-FR.
                ret = String.Format("{0:c}", ExamSession_Cost)
            End If
            Return ret
        End Get
    End Property
    Public ReadOnly Property ExamSession_Cost_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_Cost", ret) Then
                ' Key and fallback caption are both the single word Cost, so no spacing differs
                ' between them.
                ret = EnsembleViewModel.GetTextString("Cost", "Cost")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_Cost_Visible As Boolean
        Get
            ' The verdict key ExamSession_Cost is the same string given to the _Formatted and
            ' _Label overrides, so one user-code name controls all three for this field.
            Select Case UserCodeCheckVisibility("ExamSession_Cost")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' Only a cost of exactly 0 is hidden in print preview. A cost of 0.01
                        ' still shows.
                        If ExamSession_Cost = 0 Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, so a missing value comes back as Guid.Empty rather than
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblExamSession",
              "LedgerCode")>
    Public ReadOnly Property ExamSession_LedgerCode As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Unlike ExamSession_ActivityLevel, which passes Nothing through as Guid?, this getter
            ' falls back to Guid.Empty, so callers cannot tell an unloaded lookup from a stored
            ' empty Guid by this value alone.
            Return If(ExamSession_ExamSessionLK?.LedgerCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSession_LedgerCode_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_LedgerCode", ret) Then
                ret = EnsembleViewModel.GetTextString("LedgerCode", "Ledger Code")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_LedgerCode_Visible As Boolean
        Get
            ' With no empty test, the result depends only on the verdict. NeverVisible and any
            ' unhandled result hide the ledger code, and AlwaysVisible and DefaultVisible show it
            ' in every view mode.
            Select Case UserCodeCheckVisibility("ExamSession_LedgerCode")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    ' No empty test applies to this Guid field, so under DefaultVisible it shows
                    ' in print preview as well.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The status is a one-character code. Only L and P have display text in _Formatted.
    ''' </summary>
    <VSEditor("tblExamSession",
              "ExamSessionStatus",
              MaxLength:=1)>
    Public ReadOnly Property ExamSession_ExamSessionStatus As String
        Get
            ' With the sample code L, the designer shows Live in _Formatted.
            If Bootstrapper.isDesignMode Then Return "L"
            ' Returns Nothing when the lookup is absent. _Formatted turns that into an empty
            ' string, and the = test in _Visible counts it as empty.
            Return ExamSession_ExamSessionLK?.ExamSessionStatus
        End Get
    End Property

    ''' <summary>
    ''' Status display text is computed from ExamSession_ExamSessionStatus on every read. When the
    ''' user-code override returns True, the L and P mapping below is skipped entirely and the
    ''' user's text is returned.
    ''' </summary>
    Public ReadOnly Property ExamSession_ExamSessionStatus_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("ExamSession_ExamSessionStatus", ret) Then
                If ExamSession_ExamSessionStatus Is Nothing Then
                    ret = ""
                Else
                    ' A missing code and any code other than L or P both give an empty string. The
                    ' Live and Pending texts are fixed here and do not go through GetTextString,
                    ' so they are not localised.
                    Select Case ExamSession_ExamSessionStatus
                        Case "L"
                            ret = "Live"
                        Case "P"
                            ret = "Pending"
                        Case Else
                            ret = ""
                    End Select
                End If
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamSessionStatus", ret) Then
                ' Caption Exam Session Status under the key ExamSessionStatus, after the usual
                ' user-code override.
                ret = EnsembleViewModel.GetTextString("ExamSessionStatus", "Exam Session Status")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamSessionStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamSessionStatus")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' Only the raw code is tested here. A missing or empty status hides, but
                        ' an unknown code such as X still shows, even though _Formatted gives it
                        ' an empty string.
                        If ExamSession_ExamSessionStatus = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ExamBoard follows the LedgerCode pattern: a non-nullable Guid with a Guid.Empty fallback.
    ''' </summary>
    <VSEditor("tblExamSession",
              "ExamBoard")>
    Public ReadOnly Property ExamSession_ExamBoard As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' An absent lookup yields Guid.Empty here. Since _Visible has no empty test, the board
            ' field still shows in print preview under DefaultVisible.
            Return If(ExamSession_ExamSessionLK?.ExamBoard, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamBoard_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_ExamBoard", ret) Then
                ret = EnsembleViewModel.GetTextString("ExamBoard", "Exam Board")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_ExamBoard_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_ExamBoard")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VATCode follows the same non-nullable Guid pattern, with Guid.Empty when the lookup is not
    ''' loaded.
    ''' </summary>
    <VSEditor("tblExamSession",
              "VATCode")>
    Public ReadOnly Property ExamSession_VATCode As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(ExamSession_ExamSessionLK?.VATCode, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property ExamSession_VATCode_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_VATCode", ret) Then
                ' The key and the fallback caption are both the unspaced VATCode, so unless a text
                ' entry or user override exists, the caption reads VATCode.
                ret = EnsembleViewModel.GetTextString("VATCode", "VATCode")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_VATCode")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    ' Like the other Guid fields with a Guid.Empty fallback, nothing is read here.
                    ' Print preview changes nothing, and only the verdict decides.
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This field is nullable like ActivityLevel, so an absent lookup and an unset form reference
    ''' both come back as Nothing.
    ''' </summary>
    <VSEditor("tblExamSession",
              "AdditionalInformationForm")>
    Public ReadOnly Property ExamSession_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ExamSession_ExamSessionLK?.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_AdditionalInformationForm", ret) Then
                ' Caption Additional Information Form under the key AdditionalInformationForm,
                ' after the user-code override.
                ret = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_AdditionalInformationForm")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' In print preview, only a missing form reference hides this field.
                        If Not ExamSession_AdditionalInformationForm.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' A Date cannot hold Nothing, so an absent lookup is reported as Date.MinValue, the same value
    ''' _Visible treats as unset.
    ''' </summary>
    <VSEditor("tblExamSession",
              "OpenDate")>
    Public ReadOnly Property ExamSession_OpenDate As Date
        Get
            ' The design sample is a date other than Date.MinValue, so the print-preview test
            ' keeps the field shown inside the designer.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            ' With no lookup, If falls back to Date.MinValue. _Formatted then renders 01-Jan-01
            ' under an English UI culture, while _Visible hides the field in print preview.
            Return If(ExamSession_ExamSessionLK?.OpenDate, Date.MinValue)
        End Get
    End Property

    ''' <summary>
    ''' Display text for the open date is rebuilt from ExamSession_OpenDate on each read. A
    ''' user-code override takes precedence over the fixed pattern.
    ''' </summary>
    Public ReadOnly Property ExamSession_OpenDate_Formatted As String
        Get
            Dim ret As String = ""
            ' A True result from UserGetFormattedValue means the user's text is used in place of
            ' the dd-MMM-yy format.
            If Not UserGetFormattedValue("ExamSession_OpenDate", ret) Then
                ' The month abbreviation follows the UI culture and the year has two digits, so 1
                ' Jan 2000 renders as 01-Jan-00 under an English culture.
                ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_OpenDate)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_OpenDate", ret) Then
                ret = EnsembleViewModel.GetTextString("OpenDate", "Open Date")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_OpenDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_OpenDate")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' Nothing for a Date is Date.MinValue (1 Jan 0001), so only that default
                        ' date hides the field. Any real open date, however old, stays shown.
                        If ExamSession_OpenDate = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The close date is read the same way as the open date, giving Date.MinValue when the lookup
    ''' is absent.
    ''' </summary>
    <VSEditor("tblExamSession",
              "CloseDate")>
    Public ReadOnly Property ExamSession_CloseDate As Date
        Get
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            ' As with OpenDate, an absent lookup and an unset close date produce the same
            ' Date.MinValue and cannot be told apart here.
            Return If(ExamSession_ExamSessionLK?.CloseDate, Date.MinValue)
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue("ExamSession_CloseDate", ret) Then
                ' The format is given CurrentUICulture, so month abbreviations change with the UI
                ' language while the day and the two-digit year stay numeric.
                ret = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ExamSession_CloseDate)
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_CloseDate", ret) Then
                ret = EnsembleViewModel.GetTextString("CloseDate", "Close Date")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_CloseDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_CloseDate")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' As with the open date, only Date.MinValue counts as unset here.
                        If ExamSession_CloseDate = Nothing Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the lookup. An absent lookup and a stored False both return False.
    ''' </summary>
    <VSEditor("tblExamSession",
              "RequestSubject")>
    Public ReadOnly Property ExamSession_RequestSubject As Boolean
        Get
            ' Design mode returns False, the same value as the absent-lookup fallback, so the
            ' designer shows the unset state.
            If Bootstrapper.isDesignMode Then Return False
            Return If(ExamSession_ExamSessionLK?.RequestSubject, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestSubject_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestSubject", ret) Then
                ret = EnsembleViewModel.GetTextString("RequestSubject", "Request Subject")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestSubject_Visible As Boolean
        Get
            ' Only the user-code verdict decides this flag's visibility. Under DefaultVisible the
            ' flag's value is never read, in print preview or otherwise.
            Select Case UserCodeCheckVisibility("ExamSession_RequestSubject")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    ' Boolean flags have no empty test, so a False flag still shows in print
                    ' preview under DefaultVisible.
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' RequestGrade uses the same flag pattern as RequestSubject: False in design mode and False
    ''' when the lookup is absent.
    ''' </summary>
    <VSEditor("tblExamSession",
              "RequestGrade")>
    Public ReadOnly Property ExamSession_RequestGrade As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(ExamSession_ExamSessionLK?.RequestGrade, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestGrade_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestGrade", ret) Then
                ret = EnsembleViewModel.GetTextString("RequestGrade", "Request Grade")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestGrade_Visible As Boolean
        Get
            ' As with the other flags, NeverVisible or an unhandled verdict hides it, and
            ' AlwaysVisible and DefaultVisible both show it in every view mode.
            Select Case UserCodeCheckVisibility("ExamSession_RequestGrade")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' RequestTimeSlot is another Boolean flag with the same False fallbacks, and its visibility is
    ''' decided by the verdict alone.
    ''' </summary>
    <VSEditor("tblExamSession",
              "RequestTimeSlot")>
    Public ReadOnly Property ExamSession_RequestTimeSlot As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(ExamSession_ExamSessionLK?.RequestTimeSlot, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTimeSlot_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTimeSlot", ret) Then
                ret = EnsembleViewModel.GetTextString("RequestTimeSlot", "Request Time Slot")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTimeSlot_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTimeSlot")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblExamSession",
              "RequestUnavailableDates")>
    Public ReadOnly Property ExamSession_RequestUnavailableDates As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' ?. yields Nothing when ExamSession_ExamSessionLK is Nothing, and If then supplies
            ' False, so this getter does not dereference a missing lookup.
            Return If(ExamSession_ExamSessionLK?.RequestUnavailableDates, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestUnavailableDates_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestUnavailableDates", ret) Then
                ret = EnsembleViewModel.GetTextString("RequestUnavailableDates", "Request Unavailable Dates")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestUnavailableDates_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestUnavailableDates")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblExamSession",
              "RequestTeacherPermission")>
    Public ReadOnly Property ExamSession_RequestTeacherPermission As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            ' RequestTeacherPermission follows the same pattern: False when the lookup is absent,
            ' with no separate empty state to detect.
            Return If(ExamSession_ExamSessionLK?.RequestTeacherPermission, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherPermission_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestTeacherPermission", ret) Then
                ret = EnsembleViewModel.GetTextString("RequestTeacherPermission", "Request Teacher Permission")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestTeacherPermission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestTeacherPermission")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Nothing in this class ties this flag to the PrerequisiteQuestion text or the
    ''' RequestPrerequisiteDate flag. Each reads its own lookup member and has its own visibility
    ''' key.
    ''' </summary>
    <VSEditor("tblExamSession",
              "RequestPrerequisite")>
    Public ReadOnly Property ExamSession_RequestPrerequisite As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(ExamSession_ExamSessionLK?.RequestPrerequisite, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisite_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisite", ret) Then
                ret = EnsembleViewModel.GetTextString("RequestPrerequisite", "Request Prerequisite")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisite_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisite")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The attribute carries a limit of 1000, lower than the 10000 on the requirements and
    ''' instructions text. The getter does not enforce either.
    ''' </summary>
    <VSEditor("tblExamSession",
              "PrerequisiteQuestion",
              MaxLength:=1000)>
    Public ReadOnly Property ExamSession_PrerequisiteQuestion As String
        Get
            ' The non-empty placeholder keeps this field visible in the designer under the
            ' print-preview test.
            If Bootstrapper.isDesignMode Then Return "(PrerequisiteQuestion Value)"
            ' Returns Nothing when the lookup is absent, which _Visible's = "" test counts as
            ' empty in print preview.
            Return ExamSession_ExamSessionLK?.PrerequisiteQuestion
        End Get
    End Property

    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_PrerequisiteQuestion", ret) Then
                ret = EnsembleViewModel.GetTextString("PrerequisiteQuestion", "Prerequisite Question")
            End If
            Return ret
        End Get
    End Property

    Public ReadOnly Property ExamSession_PrerequisiteQuestion_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_PrerequisiteQuestion")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then
                        ' A Nothing or empty question hides this field in print preview, since =
                        ' treats them alike.
                        If ExamSession_PrerequisiteQuestion = "" Then
                            Return False
                        End If
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Although the name mentions a date, this is a Boolean flag with the usual False fallback,
    ''' separate from the Date-typed open and close fields.
    ''' </summary>
    <VSEditor("tblExamSession",
              "RequestPrerequisiteDate")>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(ExamSession_ExamSessionLK?.RequestPrerequisiteDate, False)
        End Get
    End Property

    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_RequestPrerequisiteDate", ret) Then
                ret = EnsembleViewModel.GetTextString("RequestPrerequisiteDate", "Request Prerequisite Date")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The verdict alone decides visibility here. A False flag still shows under DefaultVisible,
    ''' even in print preview.
    ''' </summary>
    Public ReadOnly Property ExamSession_RequestPrerequisiteDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ExamSession_RequestPrerequisiteDate")
                Case CheckVisibilityEnum.CheckVisibility_NeverVisible
                    Return False
                Case CheckVisibilityEnum.CheckVisibility_AlwaysVisible
                    Return True
                Case CheckVisibilityEnum.CheckVisibility_DefaultVisible
                    If ViewMode = ViewModeEnum.VM_PrintPreview Then

                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ImageExists is a Boolean flag read like the others, returning False in design mode and when
    ''' the lookup is absent.
    ''' </summary>
    <VSEditor("tblExamSession",
              "ImageExists")>
    Public ReadOnly Property ExamSession_ImageExists As Boolean
        Get
            If Bootstrapper.isDesignMode Then Return False
            Return If(ExamSession_ExamSessionLK?.ImageExists, False)
        End Get
    End Property

    ''' <summary>
    ''' Caption Image Exists under the key ImageExists, with the usual user-code override tried
    ''' first.
    ''' </summary>
    Public ReadOnly Property ExamSession_ImageExists_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc("ExamSession_ImageExists", ret) Then
                ret = EnsembleViewModel.GetTextString("ImageExists", "Image Exists")
            End If
            Return ret
        End Get
    End Property

#End Region

End Class
