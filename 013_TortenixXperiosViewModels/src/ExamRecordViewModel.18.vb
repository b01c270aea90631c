' Exposes the fields of the record reached through TuitionApplicant_TuitionApplicantLK as
' read-only, display-ready properties of ExamRecordViewModel, one value property per field with
' _Label, _Visible and, for the decimal, date and coded fields, _Formatted companions. Every value
' getter first checks Bootstrapper.IsDesignMode and returns a fixed sample; otherwise it reads
' through the null-conditional operator, so a missing linked record yields Nothing, or 0 for the
' decimal. Label, format and visibility getters first consult the UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility hooks with a key of the form
' TuitionApplicant_<Field>, and use built-in behaviour only when the hook gives no answer. Each
' field's _Visible getter reads its own value getter, so in Browse mode visibility follows the
' same linked record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Tortenix.Xperios.IO.Core

Partial Public Class ExamRecordViewModel


#Region "LKTuitionApplicant"

    ''' <summary>
    ''' Returns the Remission Guid of the linked record, or Nothing when
    ''' TuitionApplicant_TuitionApplicantLK is Nothing or holds no Remission; in design mode a fixed
    ''' parsed Guid is returned instead, so design-time bindings always see a value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TuitionApplicant_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The ?. operator short-circuits, so an absent linked record gives Nothing here
            ' instead of a NullReferenceException.
            Return Me.TuitionApplicant_TuitionApplicantLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins; only when that call returns False does the text
    ''' come from XperiosLanguage.GetLanguageString, given the lookup key and the English default
    ''' text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Label As String
        Get
            Dim sRet = ""
            ' sRet starts as an empty string, so if the hook returns True without filling it, the
            ' label is empty rather than Nothing.
            If Me.UserGetLabelDsc("TuitionApplicant_Remission", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Three-way decision: an explicit Hide or Show from UserCodeCheckVisibility is final,
    ''' Notspecified defers to the view mode and the current value, and any other enum value hides
    ''' the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only Browse mode hides an unset field; in every other view mode the field is
                    ' shown even when it holds no value.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing here covers both a linked record with no Remission and no linked
                        ' record at all. Because this reads TuitionApplicant_Remission, design
                        ' mode always counts as set and the field shows.
                        If TuitionApplicant_Remission Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If

                ' Enum values outside Hide, Show and Notspecified land here and default to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as TuitionApplicant_Remission but for the Subsidy Guid; each getter evaluates the
    ''' null-conditional chain on its own, so the two can differ only if the linked record changes
    ''' between reads.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TuitionApplicant_Subsidy As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.Subsidy
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Subsidy_Label As String
        Get
            Dim sRet = ""
            ' Falls back to the shared language lookup with Subsidy as both key and default text
            ' when no override label is supplied.
            If Me.UserGetLabelDsc("TuitionApplicant_Subsidy", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Subsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' In Browse mode with no Notspecified override, a Nothing Subsidy,
                        ' including the no-linked-record case, hides the field.
                        If TuitionApplicant_Subsidy Is Nothing Then Return False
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
    ''' Free-text field; the attribute carries MaxLength 255. Design mode returns a parenthesised
    ''' placeholder that names the field instead of a realistic value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(DiscountDsc Value)"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DiscountDsc_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_DiscountDsc", sRet) = False Then
                ' The key DiscountDsc defaults to the text Discount, the same default as
                ' TuitionApplicant_Discount_Label, so without overrides the two labels read alike.
                sRet = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Visual Basic string = treats Nothing and "" as equal, so this hides the
                        ' field for an empty description, a Nothing description and a missing
                        ' linked record alike.
                        If TuitionApplicant_DiscountDsc = "" Then Return False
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
    ''' Non-nullable Decimal: a missing linked record and a Nothing Discount both read as 0, while
    ''' design mode returns 1.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TuitionApplicant_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            ' If picks 0D whenever the ?. chain yields Nothing; with a stored Discount of 12.5 the
            ' getter returns 12.5 unchanged.
            Return If(Me.TuitionApplicant_TuitionApplicantLK?.Discount, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Without an override from UserGetFormattedValue the value uses the c (currency) specifier;
    ''' String.Format with no provider uses the thread's CurrentCulture, so 12.5 becomes $12.50
    ''' under en-US, and a 0 discount still formats as $0.00 even though Browse mode hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Discount_Formatted As String
        Get
            Dim sRet = ""
            If Me.UserGetFormattedValue("TuitionApplicant_Discount", sRet) = False Then
                sRet = String.Format("{0:c}", TuitionApplicant_Discount)
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Discount", sRet) = False Then
                ' Default label text is Discount, matching the DiscountDsc label's default noted
                ' above.
                sRet = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Because a stored zero and a missing linked record both read as 0, either
                        ' one hides the field in Browse mode.
                        If TuitionApplicant_Discount = 0 Then Return False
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
    ''' Free-text field with MaxLength 255 in the attribute; the design-mode placeholder names the
    ''' field.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_Narrative As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Narrative Value)"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Narrative_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Narrative", sRet) = False Then
                ' Narrative is both the lookup key and the default text.
                sRet = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' The same Nothing-equals-empty comparison as for DiscountDsc applies, so
                        ' a missing linked record also hides Narrative.
                        If TuitionApplicant_Narrative = "" Then Return False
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
    ''' Nullable date of the linked record; in design mode the string literal is converted to Date
    ''' by Visual Basic's implicit conversion and then wrapped as Date?.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.FinishDate
        End Get
    End Property

    ''' <summary>
    ''' An override from UserGetFormattedValue wins; otherwise a date is formatted and a missing
    ''' date leaves the result as "".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            Dim sRet = ""
            If Me.UserGetFormattedValue("TuitionApplicant_FinishDate", sRet) = False Then
                ' Is Nothing = False evaluates as (Is Nothing) = False, a not-Nothing test. The
                ' pattern dd-MMM-yy with CurrentUICulture gives a two-digit day, the month's
                ' abbreviated name and the year's last two digits: day 5 of March in a year ending
                ' 24 renders as 05-Mar-24 under an English UI culture. Note this uses
                ' CurrentUICulture, while the Discount currency text uses CurrentCulture.
                If TuitionApplicant_FinishDate Is Nothing = False Then sRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_FinishDate)
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_FinishDate", sRet) = False Then
                ' The key FinishDate defaults to the spaced text Finish Date.
                sRet = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' With Notspecified in Browse mode, no date, or no linked record, hides
                        ' the field.
                        If TuitionApplicant_FinishDate Is Nothing Then Return False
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
    ''' Nullable date read the same way as FinishDate, with the same design-mode sample.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestNotificationDate
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim sRet = ""
            If Me.UserGetFormattedValue("TuitionApplicant_LeaveRequestNotificationDate", sRet) = False Then
                ' Same not-Nothing test and dd-MMM-yy pattern in CurrentUICulture as the
                ' FinishDate text; with no date the result is "".
                If TuitionApplicant_LeaveRequestNotificationDate Is Nothing = False Then sRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestNotificationDate)
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_LeaveRequestNotificationDate", sRet) = False Then
                ' The key LeaveRequestNotificationDate defaults to the shorter text Notification,
                ' not to a spaced form of the key.
                sRet = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A Nothing date, including the no-linked-record case, hides the field in
                        ' Browse mode when no override decides.
                        If TuitionApplicant_LeaveRequestNotificationDate Is Nothing Then Return False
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
    ''' Nullable date of the linked record; design mode returns the same converted sample literal as
    ''' the other dates.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestDate
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim sRet = ""
            If Me.UserGetFormattedValue("TuitionApplicant_LeaveRequestDate", sRet) = False Then
                ' Formatted with the same dd-MMM-yy pattern and CurrentUICulture; a Nothing date
                ' leaves "".
                If TuitionApplicant_LeaveRequestDate Is Nothing = False Then sRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_LeaveRequestDate)
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_LeaveRequestDate", sRet) = False Then
                ' The key LeaveRequestDate defaults to Leave Request Date.
                sRet = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Browse mode hides the field when the date is Nothing, unless
                        ' UserCodeCheckVisibility returned Hide or Show.
                        If TuitionApplicant_LeaveRequestDate Is Nothing Then Return False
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
    ''' Longer free-text field, MaxLength 1000 in the attribute; no length limit is applied by this
    ''' getter, which passes the stored text through.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveRequestInfo Value)"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestInfo
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_LeaveRequestInfo", sRet) = False Then
                ' The key LeaveRequestInfo defaults to Leave Request Info.
                sRet = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Nothing and "" compare equal here, so an empty info text and a missing
                        ' linked record both hide the field in Browse mode.
                        If TuitionApplicant_LeaveRequestInfo = "" Then Return False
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
    ''' Free-text field with MaxLength 1000, read and placeholder-filled in design mode like
    ''' LeaveRequestInfo.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonInfo Value)"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveReasonInfo
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_LeaveReasonInfo", sRet) = False Then
                ' The key LeaveReasonInfo defaults to Leave Reason Info.
                sRet = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Same Nothing-or-empty test as the other text fields decides Browse
                        ' visibility.
                        If TuitionApplicant_LeaveReasonInfo = "" Then Return False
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
    ''' Nullable Guid read from the linked record; design mode returns the fixed parsed Guid also
    ''' used by Remission and Subsidy.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TuitionApplicant_LeaveReason As Guid?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveReason
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_LeaveReason", sRet) = False Then
                ' The key LeaveReason defaults to Leave Reason.
                sRet = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_LeaveReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Only a Nothing Guid hides the field; any non-Nothing Guid counts as set.
                        If TuitionApplicant_LeaveReason Is Nothing Then Return False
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
    ''' Tags come back as the single stored string, MaxLength 4000 in the attribute; no splitting or
    ''' parsing happens here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TuitionApplicant_Tags As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Tags Value)"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.Tags
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_Tags", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_Tags_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' An empty or Nothing tag string hides the field in Browse mode when no
                        ' override decides.
                        If TuitionApplicant_Tags = "" Then Return False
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
    ''' Nullable date of the linked record, with the same design-mode sample conversion as the other
    ''' dates.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TuitionApplicant_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.OfferDate
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_OfferDate_Formatted As String
        Get
            Dim sRet = ""
            If Me.UserGetFormattedValue("TuitionApplicant_OfferDate", sRet) = False Then
                ' Same not-Nothing test and dd-MMM-yy CurrentUICulture pattern; with no offer date
                ' the text stays "".
                If TuitionApplicant_OfferDate Is Nothing = False Then sRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_OfferDate)
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_OfferDate_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_OfferDate", sRet) = False Then
                ' The key OfferDate defaults to Offer Date.
                sRet = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' A Nothing offer date hides the field in Browse mode.
                        If TuitionApplicant_OfferDate Is Nothing Then Return False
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
    ''' One-character code field, MaxLength 1 in the attribute; the design-mode sample C maps to
    ''' Classroom Lesson in the formatter below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "C"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.ActivityPlanType
        End Get
    End Property

    ''' <summary>
    ''' Without an override from UserGetFormattedValue, the single-letter code is mapped to a
    ''' display text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Formatted As String
        Get
            Dim sRet = ""
            If Me.UserGetFormattedValue("TuitionApplicant_ActivityPlanType", sRet) = False Then
                ' The display texts are fixed English literals and are not passed through
                ' XperiosLanguage, unlike the labels.
                Select Case TuitionApplicant_ActivityPlanType
                    ' Case Nothing matches by Visual Basic string equality, so both a Nothing code
                    ' and "" land here and give "".
                    Case Nothing
                        sRet = ""
                    Case "C"
                        sRet = "Classroom Lesson"
                    Case "G"
                        sRet = "Group Lesson"
                    Case "I"
                        sRet = "Individual Lesson"
                    Case "S"
                        sRet = "Shared Lesson"
                    Case "U"
                        sRet = "Undefined"
                    ' Any code not listed yields "" rather than echoing the raw code.
                    Case Else
                        sRet = ""
                End Select
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Label As String
        Get
            Dim sRet = ""
            If Me.UserGetLabelDsc("TuitionApplicant_ActivityPlanType", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return sRet
        End Get
    End Property

    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Browse Then
                        ' Visibility tests the raw code, not the formatted text, so an unlisted
                        ' code such as X stays visible in Browse mode even though its formatted
                        ' text is empty.
                        If TuitionApplicant_ActivityPlanType = "" Then Return False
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
    ''' Per-option switch for code C with key suffix _ClassroomLesson: only Hide, or an enum value
    ''' outside the three handled, turns it off; Notspecified shows it regardless of ViewMode or the
    ''' current value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_ClassroomLesson")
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
    ''' Per-option switch for code G; it ignores ViewMode and the stored value, and only the hook's
    ''' Hide or an unhandled enum value hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_GroupLesson")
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
    ''' Per-option switch for code I, decided solely by UserCodeCheckVisibility with
    ''' _IndividualLesson as the key suffix.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_IndividualLesson")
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
    ''' Per-option switch for code S; Notspecified means shown.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_SharedLesson")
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
    ''' Per-option switch for code U; like the other option switches it returns True unless the hook
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_Undefined")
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
    ''' Nullable date of the linked record; design mode returns the converted sample literal like
    ''' the other date fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate As Date?
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "01-Jan-2000"
            End If
            Return Me.TuitionApplicant_TuitionApplicantLK?.ChangeRequestDate
        End Get
    End Property

    ''' <summary>
    ''' An override from UserGetFormattedValue wins; otherwise a present date is formatted as
    ''' dd-MMM-yy in CurrentUICulture.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Formatted As String
        Get
            Dim sRet = ""
            If Me.UserGetFormattedValue("TuitionApplicant_ChangeRequestDate", sRet) = False Then
                ' Same (Is Nothing) = False test as the other dates, so a missing date or linked
                ' record gives "".
                If TuitionApplicant_ChangeRequestDate Is Nothing = False Then sRet = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ChangeRequestDate)
            End If
            Return sRet
        End Get
    End Property

#End Region


End Class
