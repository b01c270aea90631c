' Builds read-only display properties from the linked applicant record held in
' TuitionApplicant_TuitionApplicantLK, one group per field. Each group has a value getter, a Label
' getter and a Visible getter, and numeric and date fields also get a Formatted getter. The value
' getter returns a fixed placeholder in design mode, and Nothing or 0D when no linked record is
' loaded. Label, Formatted and Visible first ask the user-code hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility, and apply the built-in default only when the
' hook gives no answer. Visible getters read their own value getter, so an empty value can hide
' its field in View mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel
    ''' <summary>
    ''' Every Visible getter in this class uses the same four-way rule. An explicit Hide or Show
    ''' from user code wins. Notspecified hides the field only in View mode, and only when
    ''' TuitionApplicant_Subsidy is Nothing.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Subsidy_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Subsidy")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In any ViewMode other than View, the field is shown even when it is empty.
                    If Me.ViewMode = ViewModeEnum.View Then
                        If Me.TuitionApplicant_Subsidy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' An enum value other than the three handled above falls through to hidden, not
                ' shown.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'LK Record
    <VSEditor("tblTuitionApplicant", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_DiscountDsc As String
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' The ?. operator yields Nothing when no linked record is loaded, so this getter
            ' returns Nothing rather than throwing.
            Return Me.TuitionApplicant_TuitionApplicantLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Label As String
        Get
            Dim S As String = ""
            ' When the hook returns True, S is the caption. Otherwise the language lookup by key
            ' DiscountDsc is used, with Discount as its fallback text.
            If UserGetLabelDsc("TuitionApplicant_DiscountDsc", S) Then Return S
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_DiscountDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_DiscountDsc")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". A null DiscountDsc, or
                        ' no linked record at all, therefore hides the field in View mode exactly
                        ' as an empty string would.
                        If Me.TuitionApplicant_DiscountDsc = "" Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "Discount")>
    Public ReadOnly Property TuitionApplicant_Discount As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            ' If() turns the Nothing from ?. into 0D when no linked record is loaded, so this
            ' Decimal property has a value in every case.
            Return If(Me.TuitionApplicant_TuitionApplicantLK?.Discount, 0D)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_Discount", S) Then Return S
            ' With no hook value, the c format uses CurrentCulture's currency pattern, because an
            ' interpolated string formats with the current culture; 1234.5 under en-US becomes
            ' $1,234.50.
            Return $"{TuitionApplicant_Discount:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_Discount", S) Then Return S
            ' The lookup key and the fallback text are both Discount, so an untranslated entry
            ' still shows a readable caption.
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Discount_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Discount")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A zero value hides the field in View mode. This also covers a missing
                        ' linked record, since the value getter maps that case to 0D. A negative
                        ' discount is not zero, so it stays visible.
                        If Me.TuitionApplicant_Discount = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "GoodsValue")>
    Public ReadOnly Property TuitionApplicant_GoodsValue As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            ' A missing linked record gives 0D here. A real goods value of zero and an absent
            ' record therefore look the same to the Visible getter below.
            Return If(Me.TuitionApplicant_TuitionApplicantLK?.GoodsValue, 0D)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_GoodsValue_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_GoodsValue", S) Then Return S
            ' This has the same currency formatting as the discount, so both pick up any culture
            ' change together. User code can replace the text per field through the hook key
            ' TuitionApplicant_GoodsValue.
            Return $"{TuitionApplicant_GoodsValue:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_GoodsValue_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_GoodsValue", S) Then Return S
            ' The fallback caption is Goods Value, used when no translation is found under the key
            ' GoodsValue.
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_GoodsValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_GoodsValue")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode a zero goods value hides this field, even though the record
                        ' may be loaded.
                        If Me.TuitionApplicant_GoodsValue = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "VATValue")>
    Public ReadOnly Property TuitionApplicant_VATValue As Decimal
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return 1D
            ' As with the other amounts, no linked record maps to 0D, and design mode shows 1D.
            Return If(Me.TuitionApplicant_TuitionApplicantLK?.VATValue, 0D)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATValue_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_VATValue", S) Then Return S
            ' The c format rounds to the culture's currency decimals for display only. The
            ' underlying Decimal returned by TuitionApplicant_VATValue is not changed.
            Return $"{TuitionApplicant_VATValue:c}"
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATValue_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_VATValue", S) Then Return S
            ' The fallback text here is the same as the key, VATValue, so an untranslated label
            ' shows that exact word.
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VATValue_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_VATValue")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' A zero VAT amount hides the field in View mode; outside View mode it is
                        ' shown as a currency zero.
                        If Me.TuitionApplicant_VATValue = 0 Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "Narrative", MaxLength:=255)>
    Public ReadOnly Property TuitionApplicant_Narrative As String
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            ' This returns Nothing when the linked record is missing, and the Visible getter below
            ' treats that the same as an empty narrative.
            Return Me.TuitionApplicant_TuitionApplicantLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Narrative_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_Narrative", S) Then Return S
            ' The key and the fallback caption are both Narrative.
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Narrative_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Narrative")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' The VB = comparison against "" is true for both Nothing and an empty
                        ' string, so either case hides the narrative in View mode.
                        If Me.TuitionApplicant_Narrative = "" Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "FinishDate")>
    Public ReadOnly Property TuitionApplicant_FinishDate As DateTime?
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' A missing record gives Nothing, which the Formatted getter turns into empty text and
            ' the Visible getter treats as unset.
            Return Me.TuitionApplicant_TuitionApplicantLK?.FinishDate
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_FinishDate", S) Then Return S
            ' An unset date returns S, which started as an empty string, instead of passing
            ' Nothing to String.Format.
            If Me.TuitionApplicant_FinishDate Is Nothing Then Return S
            ' Boxing a non-null DateTime? gives the plain DateTime, so the custom pattern applies;
            ' 1 January 2000 under an English UI culture prints 01-Jan-00. Month abbreviations
            ' here follow CurrentUICulture, whereas the currency getters use CurrentCulture.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_FinishDate)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_FinishDate", S) Then Return S
            ' The fallback caption is Finish Date, used when the key FinishDate has no
            ' translation.
            Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_FinishDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_FinishDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' In View mode the date field hides only when the date is unset. Any
                        ' actual date, including a very old one, is shown.
                        If Me.TuitionApplicant_FinishDate Is Nothing Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "LeaveRequestNotificationDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate As DateTime?
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The nullable date passes straight through from the linked record, and a missing
            ' record gives Nothing.
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestNotificationDate
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_LeaveRequestNotificationDate", S) Then Return S
            ' If no hook text is supplied and the date is unset, the result is the empty S, not a
            ' formatted placeholder.
            If Me.TuitionApplicant_LeaveRequestNotificationDate Is Nothing Then Return S
            ' The two-digit year pattern yy drops the century; 2019 and 1919 would both print as
            ' 19.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_LeaveRequestNotificationDate)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestNotificationDate", S) Then Return S
            ' The fallback caption is the shorter word Notification rather than the full key name.
            Return XperiosLanguage.GetLanguageString("LeaveRequestNotificationDate", "Notification")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestNotificationDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_LeaveRequestNotificationDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An unset notification date hides the field in View mode, while edit
                        ' modes still show it.
                        If Me.TuitionApplicant_LeaveRequestNotificationDate Is Nothing Then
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
    'LK Record
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate As DateTime?
        Get
            'Avoid null reference warning (not validated) - by default we set it to NULL
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' This is the same pass-through as the other dates: the linked record's value, or
            ' Nothing when no record is loaded.
            Return Me.TuitionApplicant_TuitionApplicantLK?.LeaveRequestDate
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Formatted As String
        Get
            Dim S As String = ""
            If UserGetFormattedValue("TuitionApplicant_LeaveRequestDate", S) Then Return S
            ' An unset date and no hook answer give empty text, so a bound control shows nothing
            ' rather than a default date.
            If Me.TuitionApplicant_LeaveRequestDate Is Nothing Then Return S
            ' The format string, culture source and two-digit year match the other date getters,
            ' so all dates on the form read alike.
            Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_LeaveRequestDate)
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Label As String
        Get
            Dim S As String = ""
            If UserGetLabelDsc("TuitionApplicant_LeaveRequestDate", S) Then Return S
            ' The fallback caption is Leave Request Date, used when the key LeaveRequestDate has
            ' no translation.
            Return XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LeaveRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_LeaveRequestDate")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.View Then
                        ' An unset leave request date is hidden only in View mode.
                        If Me.TuitionApplicant_LeaveRequestDate Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    ' An unrecognised visibility value hides this field too, which keeps every
                    ' Visible getter here consistent.
                    Return False
            End Select
        End Get
    End Property
End Class
