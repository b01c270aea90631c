' Exposes columns of the linked event delegate record, held in EventDelegate_EventDelegateLK, as
' read-only properties that a report view can bind to. Each column has a value getter and usually
' _Label and _Visible companions; money and date columns also get a _Formatted string. A value
' getter returns a fixed placeholder in design mode, an empty value (Nothing or 0) when no record
' is linked, and the record's field otherwise. Label, visibility and formatting each ask a user
' hook first (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) and fall back to
' built-in rules only when the hook gives no answer. Nothing is cached, so every read recomputes
' from the linked record, and the call order does not matter.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ReportPupilViewModel

    ''' <summary>
    ''' Visibility resolves in two stages. A user rule from UserCodeCheckVisibility wins outright.
    ''' Without one, an empty value is hidden only in Normal view mode, and every other view mode
    ''' shows the field regardless of its value.
    ''' </summary>
    Public ReadOnly Property EventDelegate_DiscountCodeID_Visible As Boolean
        Get
            ' The key string must match the property's name exactly, or any user visibility rule
            ' stored under that name is never found and the default rule applies.
            Select Case Me.UserCodeCheckVisibility("EventDelegate_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Normal view mode hides empty values. Any other ViewModeEnum value takes
                    ' the Else branch and shows the field even when nothing is stored.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' This tests the Nullable value for Nothing. A record that holds a value
                        ' is shown, and so is a missing linked record whose getter yields Nothing?
                        ' No: a missing record yields Nothing, so the field is hidden.
                        If Me.EventDelegate_DiscountCodeID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when UserCodeCheckVisibility returns something other than the three
            ' handled enum values. Such a field is hidden.
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary1")>
    Public ReadOnly Property EventDelegate_Bursary1 As Guid?
        Get
            ' In design mode a fixed Guid is returned instead of reading the record. Because it is
            ' not Nothing, the matching _Visible getter shows the field in a designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Without a linked record the getter returns Nothing rather than throwing. The
            ' _Visible getter then treats the field as empty.
            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.Bursary1
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary1_Label As String
        Get
            Dim lsReturnValue As String = ""

            ' When the hook returns True, the text it leaves in lsReturnValue is returned as is.
            ' When it returns False, the localized lookup below replaces it.
            If Not Me.UserGetLabelDsc("EventDelegate_Bursary1", lsReturnValue) Then
                ' The first argument is the lookup key, which is the bare column name without the
                ' EventDelegate_ prefix. The second is the English text used when no translation
                ' exists.
                lsReturnValue = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Bursary1 follows the same rule as every Guid column here. In Normal mode
                        ' it is hidden only when Nothing, so any stored Guid shows the field.
                        If Me.EventDelegate_Bursary1 Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary2")>
    Public ReadOnly Property EventDelegate_Bursary2 As Guid?
        Get
            ' This returns the same fixed design-mode Guid as Bursary1, so both bursary fields
            ' appear in a designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.Bursary2
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary2_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_Bursary2", lsReturnValue) Then
                ' A translation keyed "Bursary2" overrides the default text. Renaming that key
                ' without updating the language data falls back to "Bursary 2".
                lsReturnValue = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.EventDelegate_Bursary2 Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositBursary1Amt")>
    Public ReadOnly Property EventDelegate_DepositBursary1Amt As Decimal
        Get
            ' A design-mode value of 1 rather than 0 makes the _Visible getter show the field,
            ' because zero counts as empty in Normal mode.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                ' A missing record and a stored amount of zero both come back as 0, so callers
                ' cannot tell them apart through this property.
                Return 0
            End If
            Return Me.EventDelegate_EventDelegateLK.DepositBursary1Amt
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Formatted As String
        Get
            Dim lsReturnValue As String = ""
            ' The user formatting hook is tried first. Only when it returns False is the default
            ' currency format applied.
            If Not Me.UserGetFormattedValue("EventDelegate_DepositBursary1Amt", lsReturnValue) Then
                ' "{0:c}" without a provider uses the thread's CurrentCulture, not
                ' CurrentUICulture as the date fields do. For example, 1234.5 under en-GB renders
                ' as £1,234.50. An unlinked record still renders a formatted zero rather than an
                ' empty string.
                lsReturnValue = String.Format("{0:c}", Me.EventDelegate_DepositBursary1Amt)
            End If
            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_DepositBursary1Amt", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("DepositBursary1Amt", "Deposit Bursary 1 Amt")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositBursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositBursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Only an exact zero hides the amount. Negative amounts and fractions such
                        ' as 0.01 are not equal to 0, so they are shown.
                        If Me.EventDelegate_DepositBursary1Amt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositBursary2Amt")>
    Public ReadOnly Property EventDelegate_DepositBursary2Amt As Decimal
        Get
            ' The design-mode value is 1, mirroring DepositBursary1Amt, so the deposit amount is
            ' visible in a designer.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return 0
            End If
            Return Me.EventDelegate_EventDelegateLK.DepositBursary2Amt
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Formatted As String
        Get
            Dim lsReturnValue As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_DepositBursary2Amt", lsReturnValue) Then
                ' This uses the same CurrentCulture currency formatting as the other amount
                ' columns. It has no HasValue guard, because Decimal is never Nothing.
                lsReturnValue = String.Format("{0:c}", Me.EventDelegate_DepositBursary2Amt)
            End If
            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_DepositBursary2Amt", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("DepositBursary2Amt", "Deposit Bursary 2 Amt")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositBursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositBursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' An unlinked record yields 0 here, which hides the field in Normal mode
                        ' just as a stored zero does.
                        If Me.EventDelegate_DepositBursary2Amt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DepositInvoiceTransID")>
    Public ReadOnly Property EventDelegate_DepositInvoiceTransID As Guid?
        Get
            ' Guid? columns share one pattern: a fixed design-mode Guid, Nothing when unlinked,
            ' and the record's Guid otherwise.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            ' The record's DepositInvoiceTransID is passed through unchanged. A Nothing stored in
            ' the record and a missing record look the same to callers.
            Return Me.EventDelegate_EventDelegateLK.DepositInvoiceTransID
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_DepositInvoiceTransID", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("DepositInvoiceTransID", "Deposit Invoice Trans ID")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DepositInvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_DepositInvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The deposit invoice reference is shown in Normal mode only when the
                        ' record holds a Guid.
                        If Me.EventDelegate_DepositInvoiceTransID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary1Amt")>
    Public ReadOnly Property EventDelegate_Bursary1Amt As Decimal
        Get
            ' Amount getters return Decimal, not Decimal?, so an unlinked record reads as 0
            ' instead of Nothing.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return 0
            End If
            Return Me.EventDelegate_EventDelegateLK.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary1Amt_Formatted As String
        Get
            Dim lsReturnValue As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_Bursary1Amt", lsReturnValue) Then
                ' Formatting reads the getter again, so an override or design-mode value from that
                ' getter also flows into this text.
                lsReturnValue = String.Format("{0:c}", Me.EventDelegate_Bursary1Amt)
            End If
            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary1Amt_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_Bursary1Amt", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary1Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Bursary1Amt is hidden in Normal mode at exactly zero, independently of
                        ' whether Bursary1 holds a Guid.
                        If Me.EventDelegate_Bursary1Amt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "Bursary2Amt")>
    Public ReadOnly Property EventDelegate_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return 0
            End If
            Return Me.EventDelegate_EventDelegateLK.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary2Amt_Formatted As String
        Get
            Dim lsReturnValue As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_Bursary2Amt", lsReturnValue) Then
                ' The currency symbol and separators come from the current thread culture at the
                ' moment of the read, so the same value can render differently per thread.
                lsReturnValue = String.Format("{0:c}", Me.EventDelegate_Bursary2Amt)
            End If
            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary2Amt_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_Bursary2Amt", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_Bursary2Amt_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The zero test is independent of Bursary2, so an amount can show while
                        ' the Bursary2 Guid field is hidden, and the other way round.
                        If Me.EventDelegate_Bursary2Amt = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "InvoiceTransID")>
    Public ReadOnly Property EventDelegate_InvoiceTransID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            ' This passes through the record's InvoiceTransID, which is a separate field from
            ' DepositInvoiceTransID.
            Return Me.EventDelegate_EventDelegateLK.InvoiceTransID
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InvoiceTransID_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_InvoiceTransID", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("InvoiceTransID", "Invoice Trans ID")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InvoiceTransID_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_InvoiceTransID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Like the other Guid columns, this is hidden in Normal mode only when
                        ' Nothing.
                        If Me.EventDelegate_InvoiceTransID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "InterestSource")>
    Public ReadOnly Property EventDelegate_InterestSource As Guid?
        Get
            ' InterestSource returns the same fixed design-mode Guid as the other Guid columns.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.InterestSource
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InterestSource_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_InterestSource", lsReturnValue) Then
                ' The lookup key "InterestSource" is shared with any other view that uses that
                ' key, so a translation change affects all of them.
                lsReturnValue = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InterestSource_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_InterestSource")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.EventDelegate_InterestSource Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "AdditionalInformationForm")>
    Public ReadOnly Property EventDelegate_AdditionalInformationForm As Guid?
        Get
            ' AdditionalInformationForm returns the same fixed design-mode Guid as the other Guid
            ' columns.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.AdditionalInformationForm
        End Get
    End Property

    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_AdditionalInformationForm", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The form reference is shown in Normal mode only when the record holds a
                        ' Guid.
                        If Me.EventDelegate_AdditionalInformationForm Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "OfferDate")>
    Public ReadOnly Property EventDelegate_OfferDate As Date?
        Get
            ' CDate parses this literal with the current culture's date settings, giving a fixed
            ' non-Nothing placeholder so date fields render in a designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                ' Returning Nothing lets the _Formatted getter yield an empty string and the
                ' _Visible getter hide the field in Normal mode.
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.OfferDate
        End Get
    End Property

    Public ReadOnly Property EventDelegate_OfferDate_Formatted As String
        Get
            Dim lsReturnValue As String = ""
            ' The hook may supply the whole text. Otherwise the default below applies, and the
            ' result stays "" when no date exists.
            If Not Me.UserGetFormattedValue("EventDelegate_OfferDate", lsReturnValue) Then
                ' The HasValue guard keeps an absent date as "" instead of passing Nothing to
                ' String.Format.
                If Me.EventDelegate_OfferDate.HasValue Then
                    ' The format gives a two-digit day, the month abbreviation from
                    ' CurrentUICulture, and a two-digit year. The day is zero-padded, so the 5th
                    ' renders as 05.
                    lsReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventDelegate_OfferDate)
                End If
            End If
            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_OfferDate_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_OfferDate", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_OfferDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Only Nothing counts as empty for dates. Any stored date, however early,
                        ' keeps the field visible.
                        If Me.EventDelegate_OfferDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "InviteDate")>
    Public ReadOnly Property EventDelegate_InviteDate As Date?
        Get
            ' This uses the same fixed design-mode date as OfferDate.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.InviteDate
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InviteDate_Formatted As String
        Get
            Dim lsReturnValue As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_InviteDate", lsReturnValue) Then
                If Me.EventDelegate_InviteDate.HasValue Then
                    ' Like OfferDate, this uses CurrentUICulture for the month name, unlike the
                    ' amount fields, which use CurrentCulture.
                    lsReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventDelegate_InviteDate)
                End If
            End If
            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InviteDate_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_InviteDate", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("InviteDate", "Invite Date")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_InviteDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_InviteDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        If Me.EventDelegate_InviteDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "ChangeRequestDate")>
    Public ReadOnly Property EventDelegate_ChangeRequestDate As Date?
        Get
            ' This uses the same fixed design-mode date as the other date columns.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.ChangeRequestDate
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ChangeRequestDate_Formatted As String
        Get
            Dim lsReturnValue As String = ""
            If Not Me.UserGetFormattedValue("EventDelegate_ChangeRequestDate", lsReturnValue) Then
                If Me.EventDelegate_ChangeRequestDate.HasValue Then
                    ' When no date is stored the result stays "", so a bound label shows blank
                    ' text rather than a default date.
                    lsReturnValue = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.EventDelegate_ChangeRequestDate)
                End If
            End If
            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ChangeRequestDate_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_ChangeRequestDate", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ChangeRequestDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' The change request date is hidden in Normal mode only when absent.
                        If Me.EventDelegate_ChangeRequestDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a 1000-character limit for the column. This read-only getter passes
    ''' the stored text through without checking its length.
    ''' </summary>
    <VSEditor("tblEventDelegate", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property EventDelegate_ChangeRequestInfo As String
        Get
            ' The placeholder text is non-empty, so the field is visible in a designer.
            If Bootstrapper.IsDesignMode Then Return "(ChangeRequestInfo Value)"

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                ' An unlinked record yields Nothing, not "". The _Visible getter treats both
                ' alike.
                Return Nothing
            End If
            Return Me.EventDelegate_EventDelegateLK.ChangeRequestInfo
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_ChangeRequestInfo", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ChangeRequestInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' VB's string = operator treats Nothing as equal to "", so this hides both
                        ' a missing record and empty text. Whitespace-only text is not equal to
                        ' "", so it stays visible.
                        If Me.EventDelegate_ChangeRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "LeadDelegateQty")>
    Public ReadOnly Property EventDelegate_LeadDelegateQty As Integer
        Get
            ' Integer quantities return 1 in design mode so they pass the non-zero visibility
            ' test.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                ' A missing record reads as a quantity of 0, the same as a stored zero.
                Return 0
            End If
            Return Me.EventDelegate_EventDelegateLK.LeadDelegateQty
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LeadDelegateQty_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_LeadDelegateQty", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("LeadDelegateQty", "Lead Delegate Qty")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_LeadDelegateQty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_LeadDelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Only exactly 0 hides the quantity in Normal mode. A negative count is
                        ' shown.
                        If Me.EventDelegate_LeadDelegateQty = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DelegateQty")>
    Public ReadOnly Property EventDelegate_DelegateQty As Integer
        Get
            ' This uses the same design-mode value of 1 as LeadDelegateQty.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return 0
            End If
            Return Me.EventDelegate_EventDelegateLK.DelegateQty
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DelegateQty_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_DelegateQty", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("DelegateQty", "Delegate Qty")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DelegateQty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_DelegateQty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' DelegateQty is checked on its own. It is not compared against
                        ' LeadDelegateQty or the per-type quantities.
                        If Me.EventDelegate_DelegateQty = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DelegateType1Qty")>
    Public ReadOnly Property EventDelegate_DelegateType1Qty As Integer
        Get
            ' DelegateType1Qty uses the same design-mode value of 1.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return 0
            End If
            Return Me.EventDelegate_EventDelegateLK.DelegateType1Qty
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DelegateType1Qty_Label As String
        Get
            Dim lsReturnValue As String = ""

            If Not Me.UserGetLabelDsc("EventDelegate_DelegateType1Qty", lsReturnValue) Then
                lsReturnValue = XperiosLanguage.GetLanguageString("DelegateType1Qty", "Delegate Type 1 Qty")
            End If

            Return lsReturnValue
        End Get
    End Property

    Public ReadOnly Property EventDelegate_DelegateType1Qty_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("EventDelegate_DelegateType1Qty")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Zero hides this per-type count in Normal mode, even when DelegateQty is
                        ' non-zero.
                        If Me.EventDelegate_DelegateType1Qty = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblEventDelegate", "DelegateType2Qty")>
    Public ReadOnly Property EventDelegate_DelegateType2Qty As Integer
        Get
            ' DelegateType2Qty uses the same design-mode value of 1 as the other quantity columns.
            If Bootstrapper.IsDesignMode Then Return 1

            If Me.EventDelegate_EventDelegateLK Is Nothing Then
                Return 0
            End If
            ' An unlinked record yields 0 above. Otherwise the record's DelegateType2Qty is
            ' returned as is.
            Return Me.EventDelegate_EventDelegateLK.DelegateType2Qty
        End Get
    End Property

End Class
