' Exposes the audition-applicant record behind a group member's invite as read-only properties,
' compiled only when the __MOBILE__ symbol is not defined. Each value getter returns a fixed value
' in design mode and otherwise reads InviteAuditionApplicant_AuditionApplicantLK through
' null-conditional access. The _Formatted, _Label and _Visible companions first call a user-code
' hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) keyed by the property
' name. Each companion falls back to its built-in default only when the hook declines. Nothing
' here stores state: each read recomputes from the lookup, the thread cultures and ViewMode, so
' results track whichever record and culture are current.
#If Not __MOBILE__ Then
Imports System.Data.SqlTypes
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

#Region "Properties : Status Wizards"
    ''' <summary>
    ''' Every column here follows the same pattern: a value, and where present _Formatted,
    ''' _Label and _Visible companions. Each companion asks user code for an override before
    ''' applying its default.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Formatted As String
        Get
            ' The key passed to the hook is the property name without its _Formatted suffix. The
            ' same key is used by the label and visibility hooks, so one handler can recognise the
            ' field under one name across all three.
            Dim Result As String = ""

            ' A user-code override is tried first. The default text below is built only when
            ' no override is supplied, which the call signals by returning False.
            If UserGetFormattedValue("InviteAuditionApplicant_Status", Result) = False Then
                ' A missing status gives an empty string without entering the Select.
                If InviteAuditionApplicant_Status Is Nothing Then
                    ' Nothing is handled before the Select so that a missing status does not reach
                    ' the case comparisons.
                    Result = ""
                Else
                    ' Each letter maps to fixed English text that is not passed through
                    ' XperiosLanguage, unlike the labels. An unrecognised letter yields an
                    ' empty string rather than the raw code.
                    Select Case InviteAuditionApplicant_Status
                        ' Each Case compares the whole status string. A value carrying padding,
                        ' such as "A " with a trailing space, matches no case and falls to the
                        ' empty result.
                        Case "A"
                            ' Letter "A" pairs with the option flag
                            ' InviteAuditionApplicant_Status_Active further down; each letter here
                            ' has one matching _Visible flag below.
                            Result = "Active"
                        Case "C"
                            Result = "Cancelled"
                        Case "E"
                            ' "E", "G" and "S" are the three transfer states. Their option flags
                            ' are named TransferEvent, TransferGroup and TransferStudy rather than
                            ' by letter.
                            Result = "Transferred to Event"
                        Case "G"
                            Result = "Transferred to Group"
                        Case "I"
                            Result = "Invited"
                        Case "M"
                            ' "M" and "R" pair with the ModificationRequested and
                            ' RequestedCancellation flags. The option names reverse the word order
                            ' of the display text for "R".
                            Result = "Modification Requested"
                        Case "R"
                            Result = "Requested Cancellation"
                        Case "S"
                            Result = "Transferred to Study"
                        ' This branch also catches an empty string, so "" and Nothing both format
                        ' as "".
                        Case Else
                            Result = ""
                    End Select
                End If
            End If

            ' The formatted text does not depend on ViewMode or on the visibility flags, so a
            ' hidden field still reports its text when read.
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The label does not depend on the current status value; every record gets the same caption.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Label As String
        Get
            Dim Result As String = ""

            ' The language key is the bare word "Status" rather than the column-prefixed hook key,
            ' so the translation is looked up independently of this view's naming.
            If UserGetLabelDsc("InviteAuditionApplicant_Status", Result) = False Then
                ' When user code gives no label, the text comes from XperiosLanguage under the
                ' key "Status", with "Status" as the fallback.
                Result = XperiosLanguage.GetLanguageString("Status", "Status")
            End If

            ' When the hook returns True, Result is whatever the hook left in it, even an empty
            ' string.
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the status field itself, as distinct from the per-option flags that
    ''' follow.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Visible As Boolean
        Get
            ' The hook is consulted on every read; no answer is cached, so an override can change
            ' between reads.
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' This is the default rule for every field in this class. In any mode
                    ' other than InViewMode the field always shows, even when empty. In
                    ' InViewMode it shows only when it holds a value.
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_Status <> "")) Then
                        ' This branch is reached outside view mode, or in view mode when the
                        ' status is non-empty. VB string comparison treats Nothing as equal to "",
                        ' so a Nothing status also hides the field in view mode.
                        Return True
                    Else
                        Return False
                    End If
                ' Any other result from the visibility check hides the field. An enum member
                ' not handled here therefore defaults to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An option flag's key is the status key with the option name appended, so user code can
    ''' target a single option such as "InviteAuditionApplicant_Status_Active".
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Active_Visible As Boolean
        Get
            ' Each status option shows under UseDefault in every view mode, whatever the
            ' current status or its value. Only a user-code override can hide a single option.
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_Active")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' User code hides only the Cancelled option by answering NotVisible for its key. An answer
    ''' other than Visible or UseDefault also hides it.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_Cancelled")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The TransferEvent flag pairs with letter "E" in the formatted status above.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_TransferEvent_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_TransferEvent")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The TransferGroup flag pairs with letter "G" in the formatted status above.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_TransferGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_TransferGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Invited flag pairs with letter "I" in the formatted status above.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_Invited_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_Invited")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The ModificationRequested flag pairs with letter "M" in the formatted status above.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_ModificationRequested")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The RequestedCancellation flag pairs with letter "R" in the formatted status above.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_RequestedCancellation")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' TransferStudy pairs with letter "S" and is the last of the eight option flags, one for each
    ''' letter the formatted status recognises.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Status_TransferStudy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Status_TransferStudy")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Properties : Column : ApplicationDateTime"
    ''' <summary>
    ''' The attribute carries the table and column names as string arguments. Renaming this property
    ''' leaves them unchanged, and the reverse also holds.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime As DateTime
        Get
            ' In design mode a fixed value is returned and the lookup is never read, so the
            ' designer does not need a loaded record.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' The date is read through the lookup on every access, so the property reflects
            ' whatever record the lookup currently holds.
            Return InviteAuditionApplicant_AuditionApplicantLK?.ApplicationDateTime
        End Get
    End Property

    ''' <summary>
    ''' An override from user code replaces the whole formatted string, including the culture
    ''' handling below.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime_Formatted As String
        Get
            ' Result stays "" only if a hook returns True without setting it; otherwise one of the
            ' two paths fills it.
            Dim Result As String = ""

            ' Only day, month and year are in the pattern, so the time of day is dropped. Two
            ' applications made on the same day format identically.
            If UserGetFormattedValue("InviteAuditionApplicant_ApplicationDateTime", Result) = False Then
                ' The format provider is CurrentUICulture, so the abbreviated month name
                ' follows the interface language. The pattern gives a two-digit day,
                ' abbreviated month and two-digit year, separated by hyphens.
                Result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", InviteAuditionApplicant_ApplicationDateTime)
            End If

            ' The formatted text is produced regardless of visibility; a MinValue date still
            ' formats, as the first day of year 1.
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Like every column label here, the language key is the bare column name without the
    ''' InviteAuditionApplicant_ prefix that the hooks use.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_ApplicationDateTime", Result) = False Then
                ' The language key is the column name, and the spaced English text is the
                ' fallback.
                Result = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' DateTime.MinValue is the empty marker for this column. The design-mode date differs from it,
    ''' so the field shows in the designer.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_ApplicationDateTime <> DateTime.MinValue)) Then
                        ' Reached outside view mode, or in view mode with any date later or
                        ' earlier than MinValue.
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    ' An unrecognised answer from the hook hides the date, matching the rule used
                    ' for the status field.
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties : Column : ApplicationRef"
    ''' <summary>
    ''' MaxLength is passed only to the attribute; the getter neither truncates nor checks the
    ''' length of the stored reference.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationRef As String
        Get
            ' The placeholder text is non-empty, so under the default rule the reference shows in
            ' the designer in every mode.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            ' When the lookup is Nothing this returns Nothing. The visibility rule below
            ' treats that the same as an empty reference.
            Return InviteAuditionApplicant_AuditionApplicantLK?.ApplicationRef
        End Get
    End Property

    ''' <summary>
    ''' There is no _Formatted companion for the reference; the raw string is shown as stored.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationRef_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_ApplicationRef", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the reference uses the same string test as the status, so Nothing and "" are
    ''' treated alike.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_ApplicationRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_ApplicationRef <> "")) Then
                        ' Outside view mode the field shows even when the lookup is missing and
                        ' the reference is Nothing.
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties : Column : Fee"
    ''' <summary>
    ''' Money columns are Decimal, so amounts keep exact decimal fractions through formatting.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Fee")>
    Public ReadOnly Property InviteAuditionApplicant_Fee As Decimal
        Get
            ' In design mode the amount is 1, which is nonzero, so the field shows under the
            ' default visibility rule.
            If Bootstrapper.IsDesignMode Then Return 1
            Return InviteAuditionApplicant_AuditionApplicantLK?.Fee
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Fee_Formatted As String
        Get
            Dim Result As String = ""

            ' An override from user code bypasses the currency formatting entirely, including the
            ' culture choice.
            If UserGetFormattedValue("InviteAuditionApplicant_Fee", Result) = False Then
                ' With no provider given, {0:c} uses the thread's CurrentCulture, not the
                ' CurrentUICulture the date uses, so the two can follow different cultures.
                ' For example, 12.5 gives "£12.50" under en-GB and "12,50 €" under de-DE.
                Result = String.Format("{0:c}", InviteAuditionApplicant_Fee)
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The fallback caption equals the key, so an untranslated label reads "Fee".
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Fee_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_Fee", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Fee", "Fee")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Zero is the empty marker for the fee. A fee of exactly 0 hides in view mode, while any
    ''' negative or positive amount shows.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Fee_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Fee")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_Fee <> 0)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties : Column : DiscountCodeID"
    ''' <summary>
    ''' The discount code is a nullable Guid, so emptiness is tested with HasValue rather than by
    ''' comparing values.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeID")>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID As Guid?
        Get
            ' In design mode a fixed Guid is returned and the lookup is never read.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' ?. returns Nothing here when the lookup object is Nothing, instead of raising an
            ' exception.
            Return InviteAuditionApplicant_AuditionApplicantLK?.DiscountCodeID
        End Get
    End Property

    ''' <summary>
    ''' There is no _Formatted companion for the discount code; the Guid itself is not turned into
    ''' display text here.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_DiscountCodeID", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The test is for presence only; any Guid value, whatever its digits, counts as present.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_DiscountCodeID.HasValue)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Properties : Column : DiscountCodeAmt"
    ''' <summary>
    ''' The discount amount is read from the same lookup as the discount code, but the two are
    ''' stored and checked separately.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "DiscountCodeAmt")>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt As Decimal
        Get
            ' In design mode the value 1 shows as one currency unit, for example "£1.00" under
            ' en-GB.
            If Bootstrapper.IsDesignMode Then Return 1
            Return InviteAuditionApplicant_AuditionApplicantLK?.DiscountCodeAmt
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt_Formatted As String
        Get
            Dim Result As String = ""

            ' No sign is added: a stored 5 shows as a plain positive currency amount, not as a
            ' deduction.
            If UserGetFormattedValue("InviteAuditionApplicant_DiscountCodeAmt", Result) = False Then
                ' Formatted with the same CurrentCulture currency rules as the fee.
                Result = String.Format("{0:c}", InviteAuditionApplicant_DiscountCodeAmt)
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_DiscountCodeAmt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' A zero discount hides in view mode even when a discount code is present, because this rule
    ''' looks only at the amount.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                       (InviteAuditionApplicant_DiscountCodeAmt <> 0)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Properties : Column : Bursary1"
    ''' <summary>
    ''' Each bursary has a nullable Guid reference and a separate Decimal amount column.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary1
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary1_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_Bursary1", Result) = False Then
                ' The fallback caption inserts a space before the digit of the column name.
                Result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A bursary reference of Nothing hides the field in view mode. Its amount
                    ' is judged separately.
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_Bursary1.HasValue)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties : Column : Bursary2"
    <VSEditor("tblAuditionApplicant", "Bursary2")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2 As Guid?
        Get
            ' In design mode the bursary reference has a value, so its HasValue test passes and
            ' the field shows in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary2
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_Bursary2", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A bursary reference of Nothing hides the field in view mode. Its amount
                    ' is judged separately.
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_Bursary2.HasValue)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Properties : Column : Bursary1Amt"
    ''' <summary>
    ''' This amount can be nonzero while Bursary1 is Nothing, or the reverse. In view mode each
    ''' field shows by its own test.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary1Amt")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary1Amt
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Formatted As String
        Get
            Dim Result As String = ""

            ' Formatting ignores whether a bursary reference exists, so a zero amount still
            ' formats as a currency zero.
            If UserGetFormattedValue("InviteAuditionApplicant_Bursary1Amt", Result) = False Then
                ' Formatted with the same CurrentCulture currency rules as the fee.
                Result = String.Format("{0:c}", InviteAuditionApplicant_Bursary1Amt)
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_Bursary1Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1Amt")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' A zero amount hides this field in view mode while the Bursary1 reference may still show.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Bursary1Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                       (InviteAuditionApplicant_Bursary1Amt <> 0)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties : Column : Bursary2Amt"
    ''' <summary>
    ''' In design mode this amount returns 1, the same as the other money columns.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "Bursary2Amt")>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return InviteAuditionApplicant_AuditionApplicantLK?.Bursary2Amt
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Formatted As String
        Get
            Dim Result As String = ""

            ' An override from user code replaces the whole currency string for this amount.
            If UserGetFormattedValue("InviteAuditionApplicant_Bursary2Amt", Result) = False Then
                ' Formatted with the same CurrentCulture currency rules as the fee.
                Result = String.Format("{0:c}", InviteAuditionApplicant_Bursary2Amt)
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_Bursary2Amt", Result) = False Then
                Result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2Amt")
            End If

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The rule matches Bursary1Amt: zero hides in view mode, and any other value shows.
    ''' </summary>
    Public ReadOnly Property InviteAuditionApplicant_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                       (InviteAuditionApplicant_Bursary2Amt <> 0)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties : Column : VATCode"
    ''' <summary>
    ''' The VAT code is a nullable Guid, tested by presence in the rule below.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATCode")>
    Public ReadOnly Property InviteAuditionApplicant_VATCode As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return InviteAuditionApplicant_AuditionApplicantLK?.VATCode
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_VATCode_Label As String
        Get
            Dim Result As String = ""

            If UserGetLabelDsc("InviteAuditionApplicant_VATCode", Result) = False Then
                ' When no hook supplies a label, the language key and the fallback text are the
                ' same string.
                Result = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If

            Return Result
        End Get
    End Property

    Public ReadOnly Property InviteAuditionApplicant_VATCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InviteAuditionApplicant_VATCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    ' A VAT code of Nothing hides the field in view mode.
                    If (Me.ViewMode <> TortenixCoreEnums.ViewModeEnum.InViewMode) OrElse
                       ((Me.ViewMode = TortenixCoreEnums.ViewModeEnum.InViewMode) AndAlso
                        (InviteAuditionApplicant_VATCode.HasValue)) Then
                        Return True
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "Properties : Column : VATRate"
    ''' <summary>
    ''' Only the raw rate is exposed for this column; no user-code hook is called when it is read.
    ''' </summary>
    <VSEditor("tblAuditionApplicant", "VATRate")>
    Public ReadOnly Property InviteAuditionApplicant_VATRate As Single
        Get
            ' In design mode the rate is 1 and the lookup is never read.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The rate is held as Single, a binary floating-point type, unlike the Decimal
            ' money amounts.
            Return InviteAuditionApplicant_AuditionApplicantLK?.VATRate
        End Get
    End Property

#End Region

End Class
#End If
