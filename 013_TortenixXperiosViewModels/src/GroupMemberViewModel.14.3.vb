' Exposes columns of a linked audition-applicant record on GroupMemberViewModel as read-only
' properties ready for display. Each value property reads from
' AuditionApplicant_AuditionApplicantLK. It returns a fixed sample in design mode, and zero or
' Nothing when no record is linked. Most fields also have companion properties. _Formatted asks
' the UserGetFormattedValue hook before falling back to a built-in format. _Label asks
' UserGetLabelDsc before falling back to XperiosLanguage. _Visible turns the
' UserCodeCheckVisibility result and ViewMode into a Boolean. No getter stores state, so every
' read goes back to the lookup, and the companions always reflect the current value property.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

  ''' <summary>
  ''' VAT rate of the linked applicant, as a Single. The _Formatted and _Visible properties below
  ''' read this getter, so changing its design-mode or missing-record result also changes what they
  ''' show.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATRate")>
        Public ReadOnly Property AuditionApplicant_VATRate As Single
        Get
            ' Design mode is tested before the lookup is touched, so a designer surface gets the
            ' sample 1 without a loaded record. Because 1 is not zero, the field also stays
            ' visible there under the hide-from-zero rule.
            If IsDesignMode Then Return 1
            ' The lookup is read into a local once, so the null test and the field read below use
            ' the same object rather than two separate property reads.
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            ' With no linked record the rate comes back as 0, which cannot be told apart from a
            ' stored rate of zero. In Browse mode both cases hide the field under the
            ' hide-from-zero rule.
            If IsNothing(LK) Then Return 0
            Return LK.VATRate
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATRate_Formatted As String
        Get
            Dim sOut As String = ""
            ' The user-code hook gets the first chance to supply the text through sOut. The
            ' default is used only when the hook returns False, so a hook that returns True with
            ' an empty string makes the field show nothing.
            If Not UserGetFormattedValue("AuditionApplicant_VATRate", sOut) Then
                ' Plain interpolation formats the Single with the current culture and adds no
                ' percent sign or rounding. A rate of 0.2 shows as "0.2" in an English culture and
                ' "0,2" in a German one.
                sOut = $"{AuditionApplicant_VATRate}"
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Label As String
        Get
            Dim sOut As String = ""
            ' Labels follow the same override-first order: a user-code label wins; otherwise the
            ' language entry keyed "VATRate" is used, with the key itself as the default text.
            If Not UserGetLabelDsc("AuditionApplicant_VATRate", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATRate_Visible As Boolean
        Get
            ' The user-code check chooses the rule. DEFAULT_HIDE and DEFAULT_SHOW are fixed
            ' answers. DEFAULT_SHOW_HIDE_FROM_ZERO depends on the view mode and the value. Any
            ' other result falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("AuditionApplicant_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    ' Under the hide-from-zero rule only Browse mode looks at the value; every
                    ' other view mode shows the field even when it is zero.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Exact comparison with zero. A stored 0, or the 0 returned when no
                            ' record is linked, hides the field in Browse; a rate of 0.01 shows
                            ' it.
                            If (AuditionApplicant_VATRate = 0) Then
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
  ''' Goods value as a Decimal from the same linked record. Design mode and a missing record give 1
  ''' and 0, as for the VAT rate.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "GoodsValue")>
        Public ReadOnly Property AuditionApplicant_GoodsValue As Decimal
        Get
            If IsDesignMode Then Return 1
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return 0
            Return LK.GoodsValue
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_GoodsValue_Formatted As String
        Get
            Dim sOut As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_GoodsValue", sOut) Then
                ' The "c" specifier takes the currency symbol, grouping and decimals from the
                ' current culture, so 1234.5 becomes "$1,234.50" under en-US. This uses
                ' CurrentCulture, while the date properties below use CurrentUICulture.
                sOut = $"{AuditionApplicant_GoodsValue:c}"
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_GoodsValue", sOut) Then
                ' The default label text has a space ("Goods Value") while the lookup key has
                ' none. Only the second argument is the fallback wording.
                sOut = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Decimal comparison ignores scale, so a stored 0.00 counts as zero
                            ' and hides the field in Browse mode.
                            If (AuditionApplicant_GoodsValue = 0) Then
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
  ''' VAT value is read from the record as stored. Nothing here derives it from the rate or the
  ''' goods value, so the three can disagree if the record does.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "VATValue")>
        Public ReadOnly Property AuditionApplicant_VATValue As Decimal
        Get
            If IsDesignMode Then Return 1
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return 0
            Return LK.VATValue
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_VATValue_Formatted As String
        Get
            Dim sOut As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_VATValue", sOut) Then
                ' A zero VAT value still formats to a zero currency string such as "$0.00", even
                ' though the _Visible rule may hide the field in Browse mode.
                sOut = $"{AuditionApplicant_VATValue:c}"
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_VATValue", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If (AuditionApplicant_VATValue = 0) Then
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
  ''' Reference-type column exposed as Guid?. It has no _Formatted property, so whatever displays it
  ''' must turn the Guid into text itself. Design mode returns a fixed Guid parsed from text.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "InterestSource")>
        Public ReadOnly Property AuditionApplicant_InterestSource As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            ' Nothing here becomes an empty Guid?, so HasValue is False for both a missing record
            ' and an unset column.
            If IsNothing(LK) Then Return Nothing
            Return LK.InterestSource
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_InterestSource_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_InterestSource", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' For nullable fields the hide-from-zero rule means "has no value". In
                            ' Browse mode a missing value hides the field and any Guid that is
                            ' present shows it.
                            If Not (AuditionApplicant_InterestSource.HasValue) Then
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
  ''' Same nullable-Guid shape as InterestSource: a label and a visibility property, but no built-in
  ''' formatting.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "AdditionalInformationForm")>
        Public ReadOnly Property AuditionApplicant_AdditionalInformationForm As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.AdditionalInformationForm
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_AdditionalInformationForm", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Only the presence of a Guid is tested here; its value plays no part
                            ' in visibility.
                            If Not (AuditionApplicant_AdditionalInformationForm.HasValue) Then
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
  ''' Nullable date. In design mode CDate parses the sample text using the current culture;
  ''' otherwise the value comes straight from the linked record.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveRequestDate")>
        Public ReadOnly Property AuditionApplicant_LeaveRequestDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.LeaveRequestDate
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim sOut As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_LeaveRequestDate", sOut) Then
                ' The HasValue test leaves sOut as "" for a missing date, so a null date shows as
                ' blank rather than as a placeholder.
                If (AuditionApplicant_LeaveRequestDate.HasValue) Then
                    ' The format is pinned to CurrentUICulture: a two-digit day, the month
                    ' abbreviation in the UI language and a two-digit year, joined by dashes. The
                    ' century is lost in the output.
                    sOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_LeaveRequestDate)
                End If
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestDate", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A null date hides the field in Browse mode; any real date, however
                            ' early, counts as present.
                            If Not (AuditionApplicant_LeaveRequestDate.HasValue) Then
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
  ''' Free-text column. A missing record returns Nothing, not "", while design mode returns a
  ''' bracketed placeholder so the designer has visible text.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveRequestInfo", MaxLength:=255)>
        Public ReadOnly Property AuditionApplicant_LeaveRequestInfo As String
        Get
            If IsDesignMode Then Return "(LeaveRequestInfo Value)"
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            ' Returning Nothing here is safe for the _Visible check below, because VB string
            ' equality treats Nothing and "" as equal.
            If IsNothing(LK) Then Return Nothing
            Return LK.LeaveRequestInfo
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveRequestInfo", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' VB's = on strings treats Nothing as "", so a missing record and an
                            ' empty column both hide the field in Browse mode. A value of only
                            ' spaces is not equal to "" and stays visible.
                            If (AuditionApplicant_LeaveRequestInfo = "") Then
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
  ''' Same nullable-Guid pattern as InterestSource, with no _Formatted property.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveReason")>
        Public ReadOnly Property AuditionApplicant_LeaveReason As Guid?
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.LeaveReason
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_LeaveReason_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveReason", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' A present Guid shows the field in Browse mode, and its value is not
                            ' inspected.
                            If Not (AuditionApplicant_LeaveReason.HasValue) Then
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
  ''' Free-text column paired with LeaveReason. It uses the same Nothing-on-missing rule as
  ''' LeaveRequestInfo.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "LeaveReasonInfo", MaxLength:=255)>
        Public ReadOnly Property AuditionApplicant_LeaveReasonInfo As String
        Get
            If IsDesignMode Then Return "(LeaveReasonInfo Value)"
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.LeaveReasonInfo
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_LeaveReasonInfo", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Empty or missing text hides the field in Browse mode, through the
                            ' same Nothing-equals-"" comparison as above.
                            If (AuditionApplicant_LeaveReasonInfo = "") Then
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
  ''' Nullable date handled exactly like LeaveRequestDate: the CDate sample in design mode and
  ''' Nothing for a missing record.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "FinishDate")>
        Public ReadOnly Property AuditionApplicant_FinishDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.FinishDate
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_FinishDate_Formatted As String
        Get
            Dim sOut As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_FinishDate", sOut) Then
                ' The format is applied only when a date is present. Without one the property
                ' returns the initial "", unless the hook supplied text.
                If (AuditionApplicant_FinishDate.HasValue) Then
                    ' Uses the same UI-culture day, month-abbreviation and two-digit-year pattern
                    ' as LeaveRequestDate, so both dates read alike on screen.
                    sOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_FinishDate)
                End If
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_FinishDate", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            If Not (AuditionApplicant_FinishDate.HasValue) Then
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
  ''' Nullable date with the same design-mode, missing-record and formatting rules as the other date
  ''' fields.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ChangeRequestDate")>
        Public ReadOnly Property AuditionApplicant_ChangeRequestDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.ChangeRequestDate
        End Get
    End Property
    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim sOut As String = ""
            If Not UserGetFormattedValue("AuditionApplicant_ChangeRequestDate", sOut) Then
                If (AuditionApplicant_ChangeRequestDate.HasValue) Then
                    ' UI culture is passed explicitly, so the month abbreviation follows the UI
                    ' language even when CurrentCulture differs.
                    sOut = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AuditionApplicant_ChangeRequestDate)
                End If
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestDate", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Visible in Browse mode only when a date is present.
                            If Not (AuditionApplicant_ChangeRequestDate.HasValue) Then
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
  ''' Free text whose attribute carries a larger MaxLength (1000) than the 255 on the leave fields.
  ''' The getter itself does not enforce or truncate to it.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
        Public ReadOnly Property AuditionApplicant_ChangeRequestInfo As String
        Get
            If IsDesignMode Then Return "(ChangeRequestInfo Value)"
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.ChangeRequestInfo
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_ChangeRequestInfo", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' Only an exact empty or Nothing value hides the field; long text has
                            ' no effect on visibility.
                            If (AuditionApplicant_ChangeRequestInfo = "") Then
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
  ''' Long free-text column (MaxLength 10000 on the attribute), read unchanged from the linked
  ''' record; no _Formatted property exists for it.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Reason", MaxLength:=10000)>
        Public ReadOnly Property AuditionApplicant_Reason As String
        Get
            If IsDesignMode Then Return "(Reason Value)"
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.Reason
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_Reason_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Reason", sOut) Then
                ' The language key and the default text are both "Reason", so without a
                ' translation entry the label is the bare key.
                sOut = XperiosLanguage.GetLanguageString("Reason", "Reason")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Reason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Reason")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' As with the other text fields, Nothing from a missing record and ""
                            ' both hide the field in Browse mode.
                            If (AuditionApplicant_Reason = "") Then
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
  ''' Same long-text shape as Reason. A missing record gives Nothing and design mode gives a
  ''' bracketed placeholder.
  ''' </summary>
  <VSEditor("tblAuditionApplicant", "Experience", MaxLength:=10000)>
        Public ReadOnly Property AuditionApplicant_Experience As String
        Get
            If IsDesignMode Then Return "(Experience Value)"
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            Return LK.Experience
        End Get
    End Property
    

    Public ReadOnly Property AuditionApplicant_Experience_Label As String
        Get
            Dim sOut As String = ""
            If Not UserGetLabelDsc("AuditionApplicant_Experience", sOut) Then
                sOut = XperiosLanguage.GetLanguageString("Experience", "Experience")
            End If
            Return sOut
        End Get
    End Property

    Public ReadOnly Property AuditionApplicant_Experience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AuditionApplicant_Experience")
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_HIDE
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DEFAULT_SHOW_HIDE_FROM_ZERO
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Browse
                            ' The hide-from-zero rule for text reduces to the empty-string test;
                            ' content is not trimmed first.
                            If (AuditionApplicant_Experience = "") Then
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
  ''' Tagged with a different table name (tblAudition) but still read from the same linked applicant
  ''' lookup. It has only the value property, so no override-aware label, formatting or visibility
  ''' exists for it here.
  ''' </summary>
  <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)>
        Public ReadOnly Property AuditionApplicant_AuditionDsc As String
        Get
            If IsDesignMode Then Return "(AuditionDsc Value)"
            Dim LK = Me.AuditionApplicant_AuditionApplicantLK
            If IsNothing(LK) Then Return Nothing
            ' Returns the description as stored on the lookup object, or Nothing when no record is
            ' linked, following the rule shared by every string field in this class.
            Return LK.AuditionDsc
        End Get
    End Property
    
End Class
