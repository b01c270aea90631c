' Exposes, read-only, the fields of the record reached through TransferedFrom_TuitionApplicantLK,
' so a view can show data carried over from that linked applicant. For each column there is a
' value getter, and most columns also have _Formatted, _Label and _Visible companions. Each
' companion first asks a per-property override (UserGetFormattedValue, UserGetLabelDsc or
' UserCodeCheckVisibility) and uses a built-in default only when that override declines. The
' formatting and visibility getters call the value getter again, so they follow its design-mode
' and unlinked-record behaviour. Nothing is cached: every read recomputes from the link.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel


    ''' <summary>
    ''' The attribute carries the table and column name and a one-character limit as metadata. The
    ''' getter below neither truncates nor checks the length itself.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property TransferedFrom_MultiDiscountType() As String
        Get
            ' When IsDesignMode is True, the link is never touched and fixed text comes back, so a
            ' designer can render the field with no data loaded.
            If Bootstrapper.IsDesignMode = True Then
                Return "(MultiDiscountType Value)"
            Else
                ' The ?. operator gives Nothing when TransferedFrom_TuitionApplicantLK is Nothing,
                ' so an unlinked record yields Nothing here rather than an exception.
                Return Me.TransferedFrom_TuitionApplicantLK?.MultiDiscountType
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountType_Formatted() As String
        Get
            Dim format As String = ""

            ' The default formatting runs only when UserGetFormattedValue returns False. Otherwise
            ' format is returned as it stands after that call.
            If UserGetFormattedValue("TransferedFrom_MultiDiscountType", format) = False Then
                ' A Nothing value, whether from an unlinked record or an empty column, becomes ""
                ' so callers binding this text never receive Nothing.
                If Me.TransferedFrom_MultiDiscountType Is Nothing = True Then
                    format = ""
                Else
                    ' The value is already a String, so ToString returns the same text; a code "A"
                    ' stays "A".
                    With Me.TransferedFrom_MultiDiscountType
                        format = .ToString()
                    End With
                End If
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountType_Label() As String
        Get
            Dim dsc As String = ""
            ' If no override label is given, the caption is looked up by the bare column key, not
            ' the prefixed property name, with the English text as fallback.
            If UserGetLabelDsc("TransferedFrom_MultiDiscountType", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountType_Visible() As Boolean
        Get
            ' Visibility is three-way. No and Yes from the override are final, Auto is decided
            ' from the view mode and the value, and any other result hides the field.
            Select Case UserCodeCheckVisibility("TransferedFrom_MultiDiscountType")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Only the read-only view hides empty data. In every other view mode the field
                    ' stays visible even when blank.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' In VB, Nothing compares equal to "", so both an empty code and an
                        ' unlinked record hide the field here.
                        If Me.TransferedFrom_MultiDiscountType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Numeric columns carry no MaxLength in their attribute.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "MultiDiscountValue")>
    Public ReadOnly Property TransferedFrom_MultiDiscountValue() As Single
        Get
            ' The design-time value is 1, not 0, so in a read-only view the Auto check below still
            ' shows the field in the designer.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The ?. result is converted to the Single return type of this property.
                Return Me.TransferedFrom_TuitionApplicantLK?.MultiDiscountValue
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountValue_Formatted() As String
        Get
            Dim format As String = ""

            If UserGetFormattedValue("TransferedFrom_MultiDiscountValue", format) = False Then
                ' With no format specifier, the Single is written in the current culture's default
                ' form. For example, 2.5 gives "2.5" under en-US and "2,5" under a comma-decimal
                ' culture.
                format = $"{TransferedFrom_MultiDiscountValue}"
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountValue_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_MultiDiscountValue", dsc) = False Then
                ' Same lookup pattern: column key plus English fallback, used only when
                ' UserGetLabelDsc returns False.
                dsc = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_MultiDiscountValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A stored 0 counts as empty and hides the field in a read-only view. Any
                        ' non-zero value, negative or fractional, keeps it shown.
                        If Me.TransferedFrom_MultiDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal column, read through the same link as the other TransferedFrom_ fields.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "MultiDiscount")>
    Public ReadOnly Property TransferedFrom_MultiDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' In design mode this 1 reaches _Formatted as currency, such as "$1.00" under
                ' en-US.
                Return 1
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.MultiDiscount
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscount_Formatted() As String
        Get
            Dim format As String = ""

            If UserGetFormattedValue("TransferedFrom_MultiDiscount", format) = False Then
                ' The "c" specifier uses the current culture's currency symbol, grouping and
                ' decimals. For example, 1234.5 gives "$1,234.50" under en-US.
                format = $"{TransferedFrom_MultiDiscount:c}"
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscount_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_MultiDiscount", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_MultiDiscount")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A zero discount is hidden in a read-only view, so records without a
                        ' multi discount show no empty currency line.
                        If Me.TransferedFrom_MultiDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal goods amount from the linked record, shown as currency by _Formatted below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public ReadOnly Property TransferedFrom_GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The ?. result is converted to the Decimal return type.
                Return Me.TransferedFrom_TuitionApplicantLK?.GoodsValue
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Formatted() As String
        Get
            Dim format As String = ""

            If UserGetFormattedValue("TransferedFrom_GoodsValue", format) = False Then
                ' Currency formatting follows the current culture, as for MultiDiscount.
                format = $"{TransferedFrom_GoodsValue:c}"
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_GoodsValue", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_GoodsValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Zero goods value is treated as empty in a read-only view.
                        If Me.TransferedFrom_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' VAT amount from the linked record, formatted as currency like the other Decimal columns.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VATValue")>
    Public ReadOnly Property TransferedFrom_VATValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.VATValue
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Formatted() As String
        Get
            Dim format As String = ""

            If UserGetFormattedValue("TransferedFrom_VATValue", format) = False Then
                ' The "c" specifier follows the current culture, so the symbol and decimal places
                ' change with the user's culture settings.
                format = $"{TransferedFrom_VATValue:c}"
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_VATValue", dsc) = False Then
                ' Here the fallback caption is the key itself with no space, unlike the spaced
                ' English captions of the other fields.
                dsc = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_VATValue")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A VAT of 0 hides the field in a read-only view, the same rule as
                        ' GoodsValue.
                        If Me.TransferedFrom_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column. It has only label and visibility companions, so no formatted text is
    ''' built for it here.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LedgerCode")>
    Public ReadOnly Property TransferedFrom_LedgerCode() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' Design mode returns a parsed Guid, so HasValue is True and the Auto rule keeps
                ' the field visible in a read-only designer view.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' An unlinked record leaves the Nullable without a value, which _Visible treats as
                ' empty.
                Return Me.TransferedFrom_TuitionApplicantLK?.LedgerCode
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LedgerCode_Label() As String
        Get
            Dim dsc As String = ""
            ' UserGetLabelDsc can replace the caption. Only if it returns False is the
            ' "LedgerCode" language key used.
            If UserGetLabelDsc("TransferedFrom_LedgerCode", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LedgerCode")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' For Nullable columns, emptiness means HasValue is False. Both a null
                        ' column and an unlinked record hide the field in a read-only view.
                        If Me.TransferedFrom_LedgerCode.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text column with a 255-character limit in its metadata. No _Formatted companion exists,
    ''' so views use the raw value.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TransferedFrom_Narrative() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Narrative Value)"
            Else
                ' This is Nothing when the link is missing.
                Return Me.TransferedFrom_TuitionApplicantLK?.Narrative
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_Narrative", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Narrative")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both compare equal to "" here, so blank narrative text
                        ' and an unlinked record are both hidden in a read-only view.
                        If Me.TransferedFrom_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date column. Its _Formatted, _Label and _Visible companions all read it through
    ''' this getter.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TransferedFrom_FinishDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                ' CDate turns fixed text into a Date, so in design mode the formatted text is
                ' non-empty and the field is shown.
                Return CDate("01-Jan-2000")
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.FinishDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Formatted() As String
        Get
            Dim format As String = ""

            If UserGetFormattedValue("TransferedFrom_FinishDate", format) = False Then
                ' The HasValue guard leaves format as "" for a missing date instead of passing an
                ' empty Nullable to String.Format.
                If Me.TransferedFrom_FinishDate.HasValue = True Then
                    ' A Nullable with a value is boxed as its Date, so the "dd-MMM-yy" pattern
                    ' applies: two-digit day, abbreviated month name, two-digit year. The month
                    ' name comes from CurrentUICulture, not from the culture used for the currency
                    ' fields.
                    format = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_FinishDate)
                End If
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_FinishDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_FinishDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_FinishDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing finish date hides the field in a read-only view.
                        If Me.TransferedFrom_FinishDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date with the same design-time value and formatting rules as FinishDate.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.LeaveRequestNotificationDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Formatted() As String
        Get
            Dim format As String = ""

            If UserGetFormattedValue("TransferedFrom_LeaveRequestNotificationDate", format) = False Then
                If Me.TransferedFrom_LeaveRequestNotificationDate.HasValue = True Then
                    ' Uses the same UI-culture "dd-MMM-yy" pattern, so all dates in this view read
                    ' alike.
                    format = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_LeaveRequestNotificationDate)
                End If
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveRequestNotificationDate", dsc) = False Then
                ' The fallback caption is the single word "Notification", shorter than the key, so
                ' the caption differs from the column name unless a translation supplies more.
                dsc = XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestNotificationDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestNotificationDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Visible in a read-only view only when a notification date is stored.
                        If Me.TransferedFrom_LeaveRequestNotificationDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date, read through the link like the other dates.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TransferedFrom_LeaveRequestDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.LeaveRequestDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Formatted() As String
        Get
            Dim format As String = ""

            If UserGetFormattedValue("TransferedFrom_LeaveRequestDate", format) = False Then
                If Me.TransferedFrom_LeaveRequestDate.HasValue = True Then
                    ' Formatting runs only after the HasValue check above, so no text is produced
                    ' for a missing date.
                    format = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_LeaveRequestDate)
                End If
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveRequestDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A null date, or no linked record, hides the field in a read-only view.
                        If Me.TransferedFrom_LeaveRequestDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Long free text with a 1000-character limit in its metadata. The raw value is used, since no
    ''' formatting getter exists for it.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveRequestInfo Value)"
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.LeaveRequestInfo
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveRequestInfo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveRequestInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveRequestInfo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Blank or Nothing text hides the field in a read-only view only.
                        If Me.TransferedFrom_LeaveRequestInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Companion text column with the same 1000-character metadata limit and the same empty-text
    ''' rule.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(LeaveReasonInfo Value)"
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.LeaveReasonInfo
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveReasonInfo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReasonInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveReasonInfo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing or "" counts as empty here.
                        If Me.TransferedFrom_LeaveReasonInfo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column. Visibility is judged by HasValue, as for LedgerCode.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "LeaveReason")>
    Public ReadOnly Property TransferedFrom_LeaveReason() As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.LeaveReason
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReason_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_LeaveReason", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_LeaveReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_LeaveReason")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A missing Guid hides the field in a read-only view. Any stored Guid
                        ' shows it.
                        If Me.TransferedFrom_LeaveReason.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tags text with a 4000-character metadata limit, returned unchanged from the linked record.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Tags", MaxLength:=4000)>
    Public ReadOnly Property TransferedFrom_Tags() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "(Tags Value)"
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.Tags
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("TransferedFrom_Tags", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Tags", "Tags")
            End If
            Return dsc
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_Tags_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TransferedFrom_Tags")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Empty tags hide the field in a read-only view. In editable views the
                        ' field always shows.
                        If Me.TransferedFrom_Tags = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable Date, formatted with the same day-month-year pattern as the other dates.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public ReadOnly Property TransferedFrom_OfferDate() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.TransferedFrom_TuitionApplicantLK?.OfferDate
            End If
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Formatted() As String
        Get
            Dim format As String = ""

            ' An override from UserGetFormattedValue takes precedence over the date pattern below.
            If UserGetFormattedValue("TransferedFrom_OfferDate", format) = False Then
                If Me.TransferedFrom_OfferDate.HasValue = True Then
                    ' Runs only when HasValue is True. The month abbreviation follows
                    ' CurrentUICulture.
                    format = String.Format(System.Globalization.CultureInfo.CurrentUICulture, "{0:dd-MMM-yy}", Me.TransferedFrom_OfferDate)
                End If
            End If

            Return format
        End Get
    End Property
    Public ReadOnly Property TransferedFrom_OfferDate_Label() As String
        Get
            Dim dsc As String = ""
            ' The caption falls back to the "OfferDate" language key, then to "Offer Date" if no
            ' translation exists.
            If UserGetLabelDsc("TransferedFrom_OfferDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return dsc
        End Get
    End Property

End Class
