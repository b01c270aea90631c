' Exposes the fields of the delegate record reached through EventDelegate_EventDelegateLK as
' read-only, display-ready properties of DiaryViewModel, with a group of related properties for
' each field. A value getter reads the linked record, or returns a placeholder while
' Bootstrapper.IsDesignMode is set. A _Label getter asks UserGetLabelDsc first and falls back to
' XperiosLanguage; dates and amounts also get a _Formatted getter that asks UserGetFormattedValue
' before applying a default format. A _Visible getter combines UserCodeCheckVisibility, ViewMode
' and the value getter. Nothing is cached, so each call re-reads the linked record; when that
' record is Nothing, most values come back as Nothing, while the non-nullable date and amounts
' fall back to Date.MinValue and zero.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel

    ''' <summary>
    ''' Resolves the caption for the leave request date field in two steps. UserGetLabelDsc is tried
    ''' with the prefixed key EventDelegate_LeaveRequestDate. Only when it returns False is the
    ''' language table queried, using the bare key LeaveRequestDate and an English phrase. Every
    ''' _Label property in this class repeats this pattern with its own pair of keys, so renaming
    ''' one key affects only the lookup that uses it.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_LeaveRequestDate", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the leave request date field is shown. An explicit Hide or Show from
    ''' UserCodeCheckVisibility settles it outright. With Notspecified, the answer depends on
    ''' ViewMode. In View mode the field is hidden unless EventDelegate_LeaveRequestDate has a
    ''' value. In any other mode the field is shown whatever the value.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestDate_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key passed here is the same prefixed key used for the label override, so a
            ' single user rule name covers both the caption and the visibility of this field.
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Worked case: with ViewMode = View and no leave request date recorded,
                    ' HasValue is False and the field is hidden. The same record in any other
                    ' ViewMode falls through to the Else branch and is shown.
                    If ViewMode = ViewModeEnum.View Then
                        If Not EventDelegate_LeaveRequestDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified hides the
                ' field rather than showing it.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute records the tblEventDelegate column and a MaxLength of 1000 as metadata on the
    ''' property; this read-only getter does not enforce that length itself.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo As String
        Get
            Dim result As String
            ' In the designer no linked record exists, so a readable placeholder in the form
            ' "(Column Value)" is returned. Because it is non-empty, the View-mode visibility
            ' check treats the field as filled.
            If Bootstrapper.IsDesignMode Then
                result = "(LeaveRequestInfo Value)"
            Else
                ' The null-conditional read yields Nothing, instead of throwing, when
                ' EventDelegate_EventDelegateLK has no record loaded.
                result = EventDelegate_EventDelegateLK?.LeaveRequestInfo
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the leave request info text. The override key is prefixed with EventDelegate_,
    ''' while the translation key is the bare column name.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_LeaveRequestInfo", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same decision table as the other _Visible getters. Here the emptiness test is a string
    ''' comparison, because the value is text.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveRequestInfo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In Visual Basic, comparing with = "" is also True when the string is
                        ' Nothing. This test therefore hides the field both for empty text and for
                        ' a missing linked record. For example, when EventDelegate_EventDelegateLK
                        ' is Nothing, the value getter returns Nothing, this comparison is True,
                        ' and the field is hidden in View mode.
                        If EventDelegate_LeaveRequestInfo = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Free-text reason column with the same 1000-character metadata as the leave request info. The
    ''' limit lives only in the attribute.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_LeaveReasonInfo As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(LeaveReasonInfo Value)"
            Else
                ' Nothing when no linked record is loaded, which the visibility getter below
                ' treats the same as empty text.
                result = EventDelegate_EventDelegateLK?.LeaveReasonInfo
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption lookup uses the prefixed key for the user override and LeaveReasonInfo for the
    ''' translated fallback.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_LeaveReasonInfo", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveReasonInfo", "Leave Reason Info")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LeaveReasonInfo_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReasonInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here, so whitespace-only text is the
                        ' only non-empty-looking value that still shows the field in View mode.
                        If EventDelegate_LeaveReasonInfo = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference held by the linked record. It is Nothing when either the record or
    ''' the reference itself is absent.
    ''' </summary>
    <VSEditor("tblEventDelegate", "LeaveReason")>
    Public ReadOnly Property EventDelegate_LeaveReason As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' The designer gets a fixed parsed Guid so the nullable has a value. As a result
                ' HasValue is True in design mode, and the field counts as filled in the View-mode
                ' visibility check.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional read on a record whose property is itself nullable returns
                ' Nothing in both cases, so callers cannot tell a missing record from an unset
                ' reference.
                result = EventDelegate_EventDelegateLK?.LeaveReason
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the leave reason reference, resolved through the same override-then-translation
    ''' sequence.
    ''' </summary>
    Public ReadOnly Property EventDelegate_LeaveReason_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_LeaveReason", result) Then
                result = XperiosLanguage.GetLanguageString("LeaveReason", "Leave Reason")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LeaveReason_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_LeaveReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Only presence is tested: any Guid value, whatever it is, makes the field
                        ' visible in View mode.
                        If Not EventDelegate_LeaveReason.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Application timestamp. Unlike the other dates in this class it is a non-nullable Date, so a
    ''' missing record has to be represented by a sentinel instead of Nothing.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ApplicationDateTime")>
    Public ReadOnly Property EventDelegate_ApplicationDateTime As Date
        Get
            Dim result As Date
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                ' The linked record is read once into a local, so the Nothing check and the field
                ' read use the same instance rather than evaluating EventDelegate_EventDelegateLK
                ' twice.
                Dim lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                If lk Is Nothing Then
                    ' Date.MinValue stands in for "no record" because Date cannot be Nothing. Both
                    ' the formatting and the visibility getters below receive this sentinel.
                    result = Date.MinValue
                Else
                    result = lk.ApplicationDateTime
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the application timestamp. A user-supplied format from
    ''' UserGetFormattedValue takes priority. Otherwise the value is formatted as day-month-year
    ''' with an abbreviated month name, and the time part is dropped.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("EventDelegate_ApplicationDateTime", result) Then
                ' CurrentUICulture is passed explicitly, so the month abbreviation follows the UI
                ' language. There is no HasValue guard here, so with no linked record the sentinel
                ' Date.MinValue is also formatted: day 1, month 1, year 1 gives 01-Jan-01 under an
                ' English culture.
                result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ApplicationDateTime)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the application timestamp, resolved through the usual override-then-translation
    ''' pair of keys.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_ApplicationDateTime", result) Then
                result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Decision table as for the other fields, except that emptiness for this non-nullable date
    ''' means equality with Date.MinValue.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ApplicationDateTime_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Comparing with Date.MinValue is the only emptiness test available for
                        ' this date. A record that genuinely stores MinValue is therefore hidden
                        ' in View mode, just like a missing record.
                        If EventDelegate_ApplicationDateTime = Date.MinValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Short reference text. The attribute records MaxLength 20 as metadata, and the getter returns
    ''' whatever the linked record holds.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property EventDelegate_ApplicationRef As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                result = "(ApplicationRef Value)"
            Else
                ' Nothing when no linked record is loaded.
                result = EventDelegate_EventDelegateLK?.ApplicationRef
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the application reference. The prefixed key is used for the user override and
    ''' the bare key for the language table.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ApplicationRef_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_ApplicationRef", result) Then
                result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ApplicationRef_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Nothing and empty text both hide the field in View mode, because of
                        ' Visual Basic's string equality rules.
                        If EventDelegate_ApplicationRef = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference to a discount code. It follows the same design-mode and
    ''' null-conditional pattern as the other Guid? fields in this class.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DiscountCodeID")>
    Public ReadOnly Property EventDelegate_DiscountCodeID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = EventDelegate_EventDelegateLK?.DiscountCodeID
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount code reference, resolved through the same two-step lookup.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DiscountCodeID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_DiscountCodeID", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DiscountCodeID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' An absent reference, or an absent linked record, hides the field only
                        ' when ViewMode is View and no explicit Show rule applies.
                        If Not EventDelegate_DiscountCodeID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First bursary reference as a nullable Guid, read straight from the linked record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary1")>
    Public ReadOnly Property EventDelegate_Bursary1 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = EventDelegate_EventDelegateLK?.Bursary1
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary reference.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Bursary1_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_Bursary1", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary1_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Presence test only; the separate amount property has its own visibility
                        ' rule based on zero.
                        If Not EventDelegate_Bursary1.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Second bursary reference, built identically to the first so the two can be shown or hidden
    ''' independently.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary2")>
    Public ReadOnly Property EventDelegate_Bursary2 As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = EventDelegate_EventDelegateLK?.Bursary2
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary reference.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Bursary2_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_Bursary2", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary2_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when no second bursary is linked, even if the first
                        ' one is.
                        If Not EventDelegate_Bursary2.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference to the deposit invoice transaction, kept separate from
    ''' InvoiceTransID further down.
    ''' </summary>
    <VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = EventDelegate_EventDelegateLK?.DepositInvoiceTransID
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the deposit invoice transaction reference.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_DepositInvoiceTransID", result) Then
                result = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_DepositInvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode the field appears only once a deposit transaction reference
                        ' exists on the linked record.
                        If Not EventDelegate_DepositInvoiceTransID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' First bursary amount. In design mode the placeholder is 1, so the value is non-zero and the
    ''' field shows in the designer.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary1Amt")>
    Public ReadOnly Property EventDelegate_Bursary1Amt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                ' As with the application timestamp, the record is captured once in a local so one
                ' instance serves both the Nothing check and the read.
                Dim lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                If lk Is Nothing Then
                    ' Decimal cannot be Nothing, so zero represents "no linked record". The
                    ' View-mode visibility check below cannot tell this apart from a real zero
                    ' amount.
                    result = 0D
                Else
                    result = lk.Bursary1Amt
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the first bursary amount. A user-supplied format wins; otherwise the
    ''' currency format specifier is applied.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Bursary1Amt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("EventDelegate_Bursary1Amt", result) Then
                ' String.Format without a provider uses CurrentCulture, not the CurrentUICulture
                ' used by the date formatting, so currency symbol and separators follow the
                ' regional setting. For example, 1250.5 under en-US gives $1,250.50, and with no
                ' linked record the zero fallback gives $0.00.
                result = String.Format("{0:c}", EventDelegate_Bursary1Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary amount.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Bursary1Amt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_Bursary1Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary1Amt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' A zero amount hides the field in View mode. Worked case: with no linked
                        ' record the getter returns 0D, so the field is hidden. A linked record
                        ' with 0.01 shows it.
                        If EventDelegate_Bursary1Amt = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Second bursary amount, with the same design-mode placeholder of 1 and the same zero fallback
    ''' as the first.
    ''' </summary>
    <VSEditor("tblEventDelegate", "Bursary2Amt")>
    Public ReadOnly Property EventDelegate_Bursary2Amt As Decimal
        Get
            Dim result As Decimal
            If Bootstrapper.IsDesignMode Then
                result = 1D
            Else
                ' A local copy of the linked record avoids reading EventDelegate_EventDelegateLK
                ' twice.
                Dim lk As LKEventDelegateViewModel = EventDelegate_EventDelegateLK
                If lk Is Nothing Then
                    result = 0D
                Else
                    result = lk.Bursary2Amt
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the second bursary amount.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Bursary2Amt_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("EventDelegate_Bursary2Amt", result) Then
                ' Uses the culture-dependent currency format with CurrentCulture, as the first
                ' bursary amount does.
                result = String.Format("{0:c}", EventDelegate_Bursary2Amt)
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary amount.
    ''' </summary>
    Public ReadOnly Property EventDelegate_Bursary2Amt_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_Bursary2Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary2Amt_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Zero counts as empty, so an explicit zero amount is hidden in View mode
                        ' unless a Show rule applies.
                        If EventDelegate_Bursary2Amt = 0D Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference to the invoice transaction on the linked record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "InvoiceTransID")>
    Public ReadOnly Property EventDelegate_InvoiceTransID As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = EventDelegate_EventDelegateLK?.InvoiceTransID
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the invoice transaction reference.
    ''' </summary>
    Public ReadOnly Property EventDelegate_InvoiceTransID_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_InvoiceTransID", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InvoiceTransID_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode until an invoice transaction reference is present.
                        If Not EventDelegate_InvoiceTransID.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference recording the interest source on the linked record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "InterestSource")>
    Public ReadOnly Property EventDelegate_InterestSource As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = EventDelegate_EventDelegateLK?.InterestSource
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the interest source reference.
    ''' </summary>
    Public ReadOnly Property EventDelegate_InterestSource_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_InterestSource", result) Then
                result = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InterestSource_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Visible in View mode only when an interest source is linked.
                        If Not EventDelegate_InterestSource.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid reference to an additional information form held on the linked record.
    ''' </summary>
    <VSEditor("tblEventDelegate", "AdditionalInformationForm")>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                result = EventDelegate_EventDelegateLK?.AdditionalInformationForm
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the additional information form reference.
    ''' </summary>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_AdditionalInformationForm", result) Then
                result = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Presence test only. The referenced form is not looked up or validated
                        ' here.
                        If Not EventDelegate_AdditionalInformationForm.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Offer date. Unlike ApplicationDateTime this date is nullable, so a missing record or an
    ''' unset date both give Nothing rather than a sentinel.
    ''' </summary>
    <VSEditor("tblEventDelegate", "OfferDate")>
    Public ReadOnly Property EventDelegate_OfferDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                result = EventDelegate_EventDelegateLK?.OfferDate
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for the offer date. It is empty when there is no date, and otherwise formatted
    ''' like the application timestamp.
    ''' </summary>
    Public ReadOnly Property EventDelegate_OfferDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("EventDelegate_OfferDate", result) Then
                ' The HasValue guard keeps result as "" when there is no offer date, so no
                ' MinValue-style text is produced. For example, when the linked record is Nothing
                ' the getter returns Nothing, this test fails, and an empty string is returned.
                If EventDelegate_OfferDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_OfferDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the offer date.
    ''' </summary>
    Public ReadOnly Property EventDelegate_OfferDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_OfferDate", result) Then
                result = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_OfferDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' Hidden in View mode when no offer date is set, whether because the
                        ' record is missing or because the field itself is empty.
                        If Not EventDelegate_OfferDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Invite date, nullable like the offer date and read the same way.
    ''' </summary>
    <VSEditor("tblEventDelegate", "InviteDate")>
    Public ReadOnly Property EventDelegate_InviteDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                result = EventDelegate_EventDelegateLK?.InviteDate
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InviteDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("EventDelegate_InviteDate", result) Then
                ' Only a present date is formatted with CurrentUICulture; otherwise the empty
                ' string initialised above is returned.
                If EventDelegate_InviteDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_InviteDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the invite date.
    ''' </summary>
    Public ReadOnly Property EventDelegate_InviteDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_InviteDate", result) Then
                result = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InviteDate_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("EventDelegate_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.View Then
                        ' In View mode the field is shown only once an invite date is recorded.
                        If Not EventDelegate_InviteDate.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Change request date, nullable, returning Nothing when either the linked record or the date
    ''' is absent.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ChangeRequestDate")>
    Public ReadOnly Property EventDelegate_ChangeRequestDate As Date?
        Get
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                result = CDate("01-Jan-2000")
            Else
                result = EventDelegate_EventDelegateLK?.ChangeRequestDate
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ChangeRequestDate_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied format takes priority. Otherwise a present date gets the abbreviated
            ' day-month-year form and an absent date gives an empty string.
            If Not UserGetFormattedValue("EventDelegate_ChangeRequestDate", result) Then
                If EventDelegate_ChangeRequestDate.HasValue Then
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EventDelegate_ChangeRequestDate)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Caption for the change request date, resolved through the same override-then-translation
    ''' pair of keys as every other label here.
    ''' </summary>
    Public ReadOnly Property EventDelegate_ChangeRequestDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("EventDelegate_ChangeRequestDate", result) Then
                result = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If
            Return result
        End Get
    End Property

End Class
