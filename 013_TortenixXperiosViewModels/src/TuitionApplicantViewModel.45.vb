' Exposes fields of the linked record TransferedFrom_TuitionApplicantLK as read-only properties,
' most with Label and Visible companions and, for amounts and dates, a Formatted one. Value
' getters return fixed values when Bootstrapper.IsDesignMode is set. Otherwise they read the link
' through ?., so a missing link yields Nothing, or 0 for decimals. Label and Formatted getters
' first let a UserGet hook supply text keyed by the property's own name, then fall back to a
' language string or a culture-based format. Visible getters consult UserCodeCheckVisibility and,
' only when it answers Notspecified in DataView, read the value getter to hide empty fields.
' Nothing here stores state, so every read recomputes from the link.
Imports Tortenix.Xperios.Core
Imports System.Runtime.CompilerServices

Partial Public Class TuitionApplicantViewModel

#Region "Transferred From TuitionApplicantLK"
    ''' <summary>
    ''' A Hide or Show answer from the hook decides outright. Notspecified falls through to a data
    ''' rule. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' In DataView a Bursary1 of Nothing hides the field, and a missing linked
                        ' record also gives Nothing. Outside DataView the field is shown even when
                        ' empty.
                        If Not TransferedFrom_Bursary1.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                ' Reached only for enum values other than the three listed, and such values hide
                ' the field rather than show it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names table tblTuitionApplicant and column Bursary1Amt for this property. The
    ''' getter itself never touches that table and only reads the linked object.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary1Amt")>
    Public ReadOnly Property TransferedFrom_Bursary1Amt As Decimal
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which is nonzero, so the DataView rule in
                ' Bursary1Amt_Visible shows the field and the currency fallback prints a real
                ' amount.
                Return 1
            Else
                ' ?. gives Nothing when no linked record is set, and If(..., 0D) turns that, or a
                ' null amount on the link, into 0. Callers therefore cannot tell a missing link
                ' from a zero amount.
                Return If(TransferedFrom_TuitionApplicantLK?.Bursary1Amt, 0D)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Text for display of Bursary1Amt. Hook text wins, otherwise the amount is formatted as
    ''' currency.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Formatted As String
        Get
            Dim _res As String = ""
            ' The hook receives the property name and may fill _res. The default below applies
            ' only when _res comes back null, empty or whitespace.
            Me.UserGetFormattedValue("TransferedFrom_Bursary1Amt", _res)
            ' {0:c} uses the current culture's currency pattern, so 1250.5 under en-US prints
            ' $1,250.50. A missing link prints $0.00, not an empty string.
            Return If(String.IsNullOrWhiteSpace(_res), String.Format("{0:c}", TransferedFrom_Bursary1Amt), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Bursary1Amt", _res)
            ' The key passed to GetLanguageString is the bare column name, not the TransferedFrom_
            ' name given to the hook. The second argument is the English text used as the default
            ' caption.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt"), _res)
        End Get
    End Property
    ''' <summary>
    ''' Same decision order as Bursary1_Visible, but the data rule tests the amount instead of
    ''' HasValue.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' Only an amount exactly equal to 0 hides the field in DataView. A
                        ' negative amount still shows, and so does any nonzero amount.
                        If TransferedFrom_Bursary1Amt = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid copied from the link's Bursary2. The getter does no lookup of what the Guid
    ''' refers to.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2")>
    Public ReadOnly Property TransferedFrom_Bursary2 As Guid?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed non-null Guid, so HasValue is True and the DataView
                ' rule shows the field in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' There is no default here, unlike the decimal fields. A missing link and a null
                ' Bursary2 both return Nothing.
                Return TransferedFrom_TuitionApplicantLK?.Bursary2
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only a label is offered for this Guid field. Its display text is not produced in this class.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary2_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Bursary2", _res)
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2"), _res)
        End Get
    End Property
    ''' <summary>
    ''' Hook first, then in DataView the field is hidden when Bursary2 has no value.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' HasValue is False both for a null column on the link and for a missing
                        ' link, so either case hides the field.
                        If Not TransferedFrom_Bursary2.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second bursary amount, built the same way as Bursary1Amt.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Bursary2Amt")>
    Public ReadOnly Property TransferedFrom_Bursary2Amt As Decimal
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' A missing link or null amount becomes 0, which Bursary2Amt_Visible then treats
                ' as empty.
                Return If(TransferedFrom_TuitionApplicantLK?.Bursary2Amt, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Formatted As String
        Get
            Dim _res As String = ""
            Me.UserGetFormattedValue("TransferedFrom_Bursary2Amt", _res)
            ' The hook text takes precedence. Otherwise the amount is formatted with the current
            ' culture's currency pattern, so 0 still prints as a currency string.
            Return If(String.IsNullOrWhiteSpace(_res), String.Format("{0:c}", TransferedFrom_Bursary2Amt), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Bursary2Amt", _res)
            ' Falls back to the language entry Bursary2Amt with Bursary 2 Amt as its default text.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' In DataView a zero amount hides the field, including the 0 produced when
                        ' no link is present.
                        If TransferedFrom_Bursary2Amt = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid copied from the link's Remission column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Remission")>
    Public ReadOnly Property TransferedFrom_Remission As Guid?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed non-null Guid, so the field counts as filled.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the link is absent or its Remission is null.
                Return TransferedFrom_TuitionApplicantLK?.Remission
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Remission", _res)
            ' Caption key and default text are both Remission.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Remission", "Remission"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Remission_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' In DataView the field is shown only when Remission has a value.
                        If Not TransferedFrom_Remission.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid copied from the link's Subsidy column.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Subsidy")>
    Public ReadOnly Property TransferedFrom_Subsidy As Guid?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the link is absent or its Subsidy is null.
                Return TransferedFrom_TuitionApplicantLK?.Subsidy
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Subsidy", _res)
            ' Hook label first, else the language entry Subsidy.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Subsidy", "Subsidy"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Subsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' In DataView an empty Subsidy hides the field. Other view modes always
                        ' show it when the hook is silent.
                        If Not TransferedFrom_Subsidy.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 is carried only by the attribute. The getter returns the linked string as it
    ''' is, without trimming or truncating.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_DiscountDsc As String
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed non-empty text, so the DataView string test below
                ' shows the field.
                Return "(DiscountDsc Value)"
            Else
                ' Returns Nothing, not an empty string, when no link is set.
                Return TransferedFrom_TuitionApplicantLK?.DiscountDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_DiscountDsc", _res)
            ' The default caption Discount is the same text as Discount_Label uses. The key is
            ' DiscountDsc, though, so a language entry can tell the two apart.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("DiscountDsc", "Discount"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' VB string = treats Nothing as equal to "", so both a missing link and an
                        ' empty description hide the field in DataView. A whitespace-only value is
                        ' not equal to "" and still shows.
                        If TransferedFrom_DiscountDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal discount from the link, with 0 standing in for a missing link or null value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TransferedFrom_Discount As Decimal
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so the amount reads as nonzero and shows.
                Return 1
            Else
                ' If(..., 0D) guarantees a plain Decimal, so the formatting and visibility code
                ' never handle Nothing.
                Return If(TransferedFrom_TuitionApplicantLK?.Discount, 0D)
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Formatted As String
        Get
            Dim _res As String = ""
            Me.UserGetFormattedValue("TransferedFrom_Discount", _res)
            ' Uses the currency format even though the caption is Discount. A discount of 15 under
            ' en-US therefore prints $15.00.
            Return If(String.IsNullOrWhiteSpace(_res), String.Format("{0:c}", TransferedFrom_Discount), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Discount", _res)
            ' Falls back to the language entry Discount, whose default text matches DiscountDsc's.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Discount", "Discount"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' A zero discount, or a missing link, hides the field in DataView.
                        If TransferedFrom_Discount = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 255 lives only on the attribute, and the getter passes the linked text through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_Narrative As String
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                ' Nothing when no link is set.
                Return TransferedFrom_TuitionApplicantLK?.Narrative
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Narrative", _res)
            ' Caption key and default are both Narrative.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Narrative", "Narrative"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' Nothing and "" compare equal here, so an absent link or blank narrative
                        ' hides the field in DataView.
                        If TransferedFrom_Narrative = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date copied from the link's FinishDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TransferedFrom_FinishDate As Date?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed date parsed by CDate, so HasValue is True and the
                ' formatted fallback has a value to print.
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the link is absent or its FinishDate is null.
                Return TransferedFrom_TuitionApplicantLK?.FinishDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for FinishDate. Unlike the currency fields, the result is empty when there is
    ''' no value and the hook gives no text.
    ''' </summary>
    Public ReadOnly Property TransferedFrom_FinishDate_Formatted As String
        Get
            Dim _res As String = ""
            Me.UserGetFormattedValue("TransferedFrom_FinishDate", _res)
            ' The fallback runs only when the hook left _res blank and a date exists. It uses
            ' CurrentUICulture, so dd-MMM-yy gives a two-digit day, a month abbreviation in the UI
            ' language and a two-digit year. The currency fields use CurrentCulture instead.
            If String.IsNullOrWhiteSpace(_res) AndAlso TransferedFrom_FinishDate.HasValue Then _res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_FinishDate)
            ' May return an empty string, which callers should expect for a null date.
            Return _res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_FinishDate", _res)
            ' Falls back to the language entry FinishDate with Finish Date as default.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("FinishDate", "Finish Date"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' In DataView a null FinishDate hides the field.
                        If Not TransferedFrom_FinishDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date copied from the link's LeaveRequestNotificationDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate As Date?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when no link exists.
                Return TransferedFrom_TuitionApplicantLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim _res As String = ""
            Me.UserGetFormattedValue("TransferedFrom_LeaveRequestNotificationDate", _res)
            ' Same fallback as FinishDate: dd-MMM-yy in the UI culture, applied only when a date
            ' exists and the hook gave nothing.
            If String.IsNullOrWhiteSpace(_res) AndAlso TransferedFrom_LeaveRequestNotificationDate.HasValue Then _res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_LeaveRequestNotificationDate)
            Return _res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_LeaveRequestNotificationDate", _res)
            ' The default caption Notification is shorter than the key
            ' LeaveRequestNotificationDate. A language entry under that key overrides it.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_LeaveRequestNotificationDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' Hidden in DataView when the date is null.
                        If Not TransferedFrom_LeaveRequestNotificationDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date copied from the link's LeaveRequestDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate As Date?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the link is absent or the column is null.
                Return TransferedFrom_TuitionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Formatted As String
        Get
            Dim _res As String = ""
            Me.UserGetFormattedValue("TransferedFrom_LeaveRequestDate", _res)
            ' An empty result means no hook text and no date. Otherwise the result is either the
            ' hook text or the dd-MMM-yy form in the UI culture.
            If String.IsNullOrWhiteSpace(_res) AndAlso TransferedFrom_LeaveRequestDate.HasValue Then _res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_LeaveRequestDate)
            Return _res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_LeaveRequestDate", _res)
            ' Falls back to the language entry LeaveRequestDate.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' Hidden in DataView only when the date is null.
                        If Not TransferedFrom_LeaveRequestDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1000 is declared on the attribute only. The getter enforces no length.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo As String
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            Else
                ' Nothing when no link is set.
                Return TransferedFrom_TuitionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_LeaveRequestInfo", _res)
            ' Hook label first, else the language entry with default Leave Request Info.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' Treats Nothing and "" alike, so missing or empty text hides the field in
                        ' DataView, while whitespace-only text shows.
                        If TransferedFrom_LeaveRequestInfo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text reason from the link, MaxLength 1000 on the attribute only.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo As String
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveReasonInfo Value)"
            Else
                ' Nothing when no link exists.
                Return TransferedFrom_TuitionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_LeaveReasonInfo", _res)
            ' Falls back to the language entry LeaveReasonInfo.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' An empty or absent reason text hides the field in DataView.
                        If TransferedFrom_LeaveReasonInfo = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid copied from the link's LeaveReason.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TransferedFrom_LeaveReason As Guid?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' A fixed non-null Guid in design mode keeps HasValue True, so the field shows.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing when the link is absent or LeaveReason is null.
                Return TransferedFrom_TuitionApplicantLK?.LeaveReason
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReason_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_LeaveReason", _res)
            ' Falls back to the language entry LeaveReason with default Leave Reason.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReason_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' In DataView the field shows only when LeaveReason has a value.
                        If Not TransferedFrom_LeaveReason.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags are returned as one string of up to the 4000 length declared on the attribute. The
    ''' getter does no splitting or parsing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TransferedFrom_Tags As String
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return "(Tags Value)"
            Else
                ' Nothing when no link is set.
                Return TransferedFrom_TuitionApplicantLK?.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_Tags", _res)
            ' Caption key and default are both Tags.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("Tags", "Tags"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_Tags")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' Only a Nothing or exactly empty Tags string hides the field in DataView.
                        If TransferedFrom_Tags = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date copied from the link's OfferDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TransferedFrom_OfferDate As Date?
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the link is absent or OfferDate is null.
                Return TransferedFrom_TuitionApplicantLK?.OfferDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Formatted As String
        Get
            Dim _res As String = ""
            Me.UserGetFormattedValue("TransferedFrom_OfferDate", _res)
            ' Formats with dd-MMM-yy in CurrentUICulture only when the hook returned blank and a
            ' date exists. Otherwise _res is returned as it stands.
            If String.IsNullOrWhiteSpace(_res) AndAlso TransferedFrom_OfferDate.HasValue Then _res = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TransferedFrom_OfferDate)
            Return _res
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Label As String
        Get
            Dim _res As String = ""
            Me.UserGetLabelDsc("TransferedFrom_OfferDate", _res)
            ' Falls back to the language entry OfferDate with default Offer Date.
            Return If(String.IsNullOrWhiteSpace(_res), XperiosLanguage.GetLanguageString("OfferDate", "Offer Date"), _res)
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TransferedFrom_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.DataView Then
                        ' A null OfferDate hides the field in DataView.
                        If Not TransferedFrom_OfferDate.HasValue Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' One-character code copied from the link. MaxLength:=1 is recorded on the attribute, and the
    ''' getter does not check it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_ActivityPlanType As String
        Get
            'Get the value from the linked object if exists
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the single character C, which fits the declared length of 1.
                Return "C"
            Else
                ' Nothing when no link is set, and otherwise the linked value unchanged.
                Return TransferedFrom_TuitionApplicantLK?.ActivityPlanType
            End If
        End Get
    End Property

#End Region

End Class
