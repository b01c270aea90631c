' Exposes the audition applicant's fields, read from the AuditionApplicant_AuditionApplicantLK
' object, as read-only bindable properties of the study member view model. Each field has a value
' property, a _Label text and a _Visible flag, and money and date fields also get a _Formatted
' text. Value getters return placeholders when Bootstrapper.isDesignMode is set; otherwise they
' read the lookup and fall back to zero, Nothing or Guid.Empty when it is missing. Label, format
' and visibility getters ask user hooks first and use built-in rules only when the hook declines.
' Auto visibility rereads the value getter, so an empty value decides what View mode hides.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Zendevio.Core.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Attributes

Partial Public Class StudyMemberViewModel
    Inherits PupilActivityViewModel

#Region " Constructors "


#End Region

#Region "Properties"

    ''' <summary>
    ''' The VSEditor attribute links this property to the VATRate column of tblAuditionApplicant.
    ''' The getter has no setter, so the field can only be displayed through this view model and
    ''' never written back by it.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATRate")>
    Public ReadOnly Property AuditionApplicant_VATRate As Single
        Get
            ' In design mode a fixed placeholder of 1 is returned, so nothing is read from the
            ' lookup; the lookup is only touched at run time.
            If Bootstrapper.isDesignMode Then
                Return 1.0F
            Else
                ' The null-conditional read gives a Single? that is Nothing when the lookup object
                ' is missing, and If coalesces that to 0. Example: with no applicant loaded the
                ' rate is 0.0F, which _Visible then treats as empty in View mode.
                Return If(AuditionApplicant_AuditionApplicantLK?.VATRate, 0.0F)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label hook receives labelText ByRef and gets the first chance to supply the caption.
    ''' Only when it returns False does GetTextString run, with the key "VATRate" and a readable
    ''' default as its second argument.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_VATRate_Label As String
        Get
            Dim labelText As String = ""
            ' Because the hook result is tested before the fallback, a True return keeps whatever
            ' text the hook wrote, even an empty one.
            If Not UserGetLabelDsc("AuditionApplicant_VATRate", labelText) Then labelText = EnsembleViewModel.GetTextString("VATRate", "VATRate")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the VAT rate field is shown by asking UserCodeCheckVisibility for this
    ''' field's key. The same four-way rule is repeated for every field below with only the
    ''' emptiness test changing.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_VATRate")
                ' An explicit Hidden from the hook always wins, whatever the value or view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                ' An explicit Visible from the hook shows the field even when its value is zero.
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' In Auto mode only View mode applies the emptiness test; every other view mode
                ' shows the field so it can be filled in.
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The test compares exactly against 0.0F. Example: a rate of 0 in View
                        ' mode returns False, while any nonzero rate, however small, returns True.
                        If AuditionApplicant_VATRate = 0.0F Then Return False
                        Return True
                    End If
                    Return True
                ' Any enum value other than the three handled ones hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read through the same lookup as the VAT rate but typed Decimal, so the fallback for a
    ''' missing lookup is 0D instead of 0.0F.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "GoodsValue")>
    Public ReadOnly Property AuditionApplicant_GoodsValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                Return If(AuditionApplicant_AuditionApplicantLK?.GoodsValue, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds the display text for the goods value. The formatting hook may supply the whole
    ''' string, and the built-in currency format is used only when the hook returns False.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_GoodsValue_Formatted As String
        Get
            Dim formattedText As String = ""
            ' String.Format without a provider uses the current culture for the "c" format.
            ' Example: 1234.5 under en-US gives "$1,234.50". A missing lookup formats 0 as a
            ' currency amount rather than leaving the text empty.
            If Not Me.UserGetFormattedValue("AuditionApplicant_GoodsValue", formattedText) Then formattedText = String.Format("{0:c}", AuditionApplicant_GoodsValue)
            Return formattedText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Label As String
        Get
            Dim labelText As String = ""
            ' The label key here is "GoodsValue", while the hook key carries the
            ' AuditionApplicant_ prefix; keep both in step if the field is renamed.
            If Not UserGetLabelDsc("AuditionApplicant_GoodsValue", labelText) Then labelText = EnsembleViewModel.GetTextString("GoodsValue", "Goods Value")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Shows or hides the goods value using the same rule as the VAT rate; only the emptiness test
    ''' differs.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a goods value of exactly 0D hides the field. This includes
                        ' the case where the lookup is missing, because the value getter coalesces
                        ' to 0D.
                        If AuditionApplicant_GoodsValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VAT value is read from its own column rather than being computed here from GoodsValue
    ''' and VATRate, so the three figures shown are whatever the lookup holds.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATValue")>
    Public ReadOnly Property AuditionApplicant_VATValue As Decimal
        Get
            If Bootstrapper.isDesignMode Then
                Return 1D
            Else
                ' As with the goods value, a missing lookup yields 0D through the If coalesce.
                Return If(AuditionApplicant_AuditionApplicantLK?.VATValue, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Formatted As String
        Get
            Dim formattedText As String = ""
            ' Uses the same culture-dependent currency format as the goods value, so both amounts
            ' show the same symbol and separators.
            If Not Me.UserGetFormattedValue("AuditionApplicant_VATValue", formattedText) Then formattedText = String.Format("{0:c}", AuditionApplicant_VATValue)
            Return formattedText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_VATValue", labelText) Then labelText = EnsembleViewModel.GetTextString("VATValue", "VATValue")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Visible As Boolean
        Get
            ' Same four-way visibility rule as the other money fields. In Auto View mode a zero
            ' VAT value hides the field.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_VATValue = 0D Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike the numeric fields, this Guid? is passed through without coalescing. Nothing is
    ''' returned both when the lookup is missing and when the stored value is null.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "InterestSource")>
    Public ReadOnly Property AuditionApplicant_InterestSource As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return AuditionApplicant_AuditionApplicantLK?.InterestSource
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InterestSource_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_InterestSource", labelText) Then labelText = EnsembleViewModel.GetTextString("InterestSource", "Interest Source")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the interest source uses HasValue as its emptiness test, because the value is
    ''' a nullable Guid.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing hides the field only in Auto View mode; in other modes the field
                        ' stays visible so a value can be chosen.
                        If Not AuditionApplicant_InterestSource.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid read straight from the lookup, with the same Nothing-propagation as
    ''' InterestSource.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return AuditionApplicant_AuditionApplicantLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", labelText) Then labelText = EnsembleViewModel.GetTextString("AdditionalInformationForm", "Additional Information Form")
            Return labelText
        End Get
    End Property

    ''' <summary>
    ''' Uses the HasValue rule: in Auto View mode a missing form reference hides the field.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not AuditionApplicant_AdditionalInformationForm.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Date taken from the lookup. It is Nothing when either the lookup or the stored
    ''' date is missing.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return AuditionApplicant_AuditionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the leave request date for display. The hook goes first, and the built-in pattern is
    ''' used only when the hook declines.
    ''' </summary>
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim formattedText As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_LeaveRequestDate", formattedText) Then
                ' The pattern gives a two-digit day, an abbreviated month name and a two-digit
                ' year. Using CurrentUICulture rather than CurrentCulture makes the month
                ' abbreviation follow the UI language. A date with no value leaves the text as "".
                If AuditionApplicant_LeaveRequestDate.HasValue Then formattedText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
            End If
            Return formattedText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label As String
        Get
            Dim labelText As String = ""
            ' Falls back to GetTextString with the key "LeaveRequestDate" when the label hook
            ' returns False.
            If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestDate", labelText) Then labelText = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In Auto View mode a missing date hides the field, matching the empty
                        ' formatted text above.
                        If Not AuditionApplicant_LeaveRequestDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String field with MaxLength 255 in the attribute. The getter does not enforce the length and
    ''' returns Nothing when the lookup is missing.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestInfo", labelText) Then labelText = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". Both a missing lookup
                        ' and an empty text therefore hide the field in Auto View mode.
                        If AuditionApplicant_LeaveRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid field. Nothing is returned when the lookup or the stored reason is absent.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReason")>
    Public ReadOnly Property AuditionApplicant_LeaveReason As Guid?
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return AuditionApplicant_AuditionApplicantLK?.LeaveReason
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveReason", labelText) Then labelText = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The HasValue test hides a missing leave reason only in Auto View mode.
                        If Not AuditionApplicant_LeaveReason.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text with MaxLength 255, read as-is from the lookup without trimming or truncating.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveReasonInfo", labelText) Then labelText = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" are both treated as empty here, through VB's string
                        ' comparison.
                        If AuditionApplicant_LeaveReasonInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same nullable-date pattern as the leave request date.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "FinishDate")>
    Public ReadOnly Property AuditionApplicant_FinishDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return AuditionApplicant_AuditionApplicantLK?.FinishDate
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Formatted As String
        Get
            Dim formattedText As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_FinishDate", formattedText) Then
                ' Uses the same UI-culture date pattern as the other date fields. When the date
                ' has no value it produces "".
                If AuditionApplicant_FinishDate.HasValue Then formattedText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
            End If
            Return formattedText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_FinishDate", labelText) Then labelText = EnsembleViewModel.GetTextString("FinishDate", "Finish Date")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing finish date hides the field in Auto View mode.
                        If Not AuditionApplicant_FinishDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date read from the lookup, like the other request dates.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate As Date?
        Get
            If Bootstrapper.isDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return AuditionApplicant_AuditionApplicantLK?.ChangeRequestDate
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim formattedText As String = ""
            If Not Me.UserGetFormattedValue("AuditionApplicant_ChangeRequestDate", formattedText) Then
                ' Uses the same formatting rules as the other dates: the hook first, then the
                ' UI-culture pattern, and "" for no value.
                If AuditionApplicant_ChangeRequestDate.HasValue Then formattedText = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
            End If
            Return formattedText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestDate", labelText) Then labelText = EnsembleViewModel.GetTextString("ChangeRequestDate", "Change Request Date")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The HasValue test decides visibility in Auto View mode.
                        If Not AuditionApplicant_ChangeRequestDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows up to 1000 characters here, larger than the 255 of the leave texts. The
    ''' getter itself passes the text through unchanged.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.ChangeRequestInfo
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestInfo", labelText) Then labelText = EnsembleViewModel.GetTextString("ChangeRequestInfo", "Change Request Info")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty or missing change request text hides the field in Auto View mode.
                        If AuditionApplicant_ChangeRequestInfo = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long free-text field with MaxLength 10000, read from the lookup like the shorter texts.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Reason As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Reason Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.Reason
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Reason", labelText) Then labelText = EnsembleViewModel.GetTextString("Reason", "Reason")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The VB string comparison makes Nothing and "" both count as empty.
                        If AuditionApplicant_Reason = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another 10000-character free-text field, with the same Nothing-when-missing behaviour as
    ''' Reason.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
    Public ReadOnly Property AuditionApplicant_Experience As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(Experience Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.Experience
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Experience", labelText) Then labelText = EnsembleViewModel.GetTextString("Experience", "Experience")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in Auto View mode when the text is Nothing or "".
                        If AuditionApplicant_Experience = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblAudition rather than tblAuditionApplicant. The value is still read
    ''' through the same AuditionApplicant_AuditionApplicantLK object as the applicant's own
    ''' columns.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
    Public ReadOnly Property AuditionApplicant_AuditionDsc As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(AuditionDsc Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.AuditionDsc
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AuditionDsc_Label As String
        Get
            Dim labelText As String = ""
            ' The label key is "AuditionDsc" but the fallback text is "Audition", so the default
            ' caption differs from the key.
            If Not UserGetLabelDsc("AuditionApplicant_AuditionDsc", labelText) Then labelText = EnsembleViewModel.GetTextString("AuditionDsc", "Audition")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AuditionDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If AuditionApplicant_AuditionDsc = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The only non-nullable Guid here. If coalesces a missing lookup to Guid.Empty so the getter
    ''' always returns a value.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")>
    Public ReadOnly Property AuditionApplicant_ServiceType As Guid
        Get
            If Bootstrapper.isDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return If(AuditionApplicant_AuditionApplicantLK?.ServiceType, Guid.Empty)
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceType_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_ServiceType", labelText) Then labelText = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ServiceType_Visible As Boolean
        Get
            ' The hook's Hidden and Visible answers apply as for the other fields, and unknown
            ' enum values hide the field.
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In Auto mode the field is shown in View mode and in every other mode alike;
                    ' no emptiness test is applied to the service type.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First name is read from tblContact through the same lookup object, with MaxLength 30
    ''' declared in the attribute.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(FirstName Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FirstName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_FirstName", labelText) Then labelText = EnsembleViewModel.GetTextString("FirstName", "First Name")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A missing lookup gives Nothing, which VB compares equal to "", so the
                        ' name is hidden in Auto View mode.
                        If AuditionApplicant_FirstName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last name is also read from tblContact, with a 30-character limit declared and not enforced
    ''' by the getter.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property AuditionApplicant_LastName As String
        Get
            If Bootstrapper.isDesignMode Then
                Return "(LastName Value)"
            Else
                Return AuditionApplicant_AuditionApplicantLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LastName_Label As String
        Get
            Dim labelText As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LastName", labelText) Then labelText = EnsembleViewModel.GetTextString("LastName", "Last Name")
            Return labelText
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Uses the same empty-text rule as FirstName: Nothing or "" hides the
                        ' field only in Auto View mode.
                        If AuditionApplicant_LastName = "" Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
