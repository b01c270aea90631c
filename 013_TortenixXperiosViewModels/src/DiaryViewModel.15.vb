' Exposes the columns of the diary record reached through OriginalDiaryID_DiaryLK as read-only
' bindable properties. Each column gets a value property plus Label and Visible companions, and
' date and Single columns also get a Formatted one. Value getters return fixed placeholders when
' Bootstrapper.IsDesignMode is set; otherwise they read the lookup with null propagation, so a
' missing lookup yields Nothing. Label, Formatted and Visible getters first pass the property name
' to a user hook and use the built-in rule only when the hook returns False. Nothing is cached:
' every getter recomputes from the lookup, ViewMode and the hooks on each read.
Imports System
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DiaryViewModel

#Region "Database Fields"

#End Region
#Region "Dekta Fields"

#Region "Editor Only"
#End Region

#Region "Dynamic Table (LK)"

    ''' <summary>
    ''' The lookup's MakeUp goes through ?. so it would be Nothing when OriginalDiaryID_DiaryLK is
    ''' missing, and If(…, False) collapses that to False. This is why the property can be a plain
    ''' Boolean, while BandTimeEquivType further down stays Boolean?.
    ''' </summary>
    <VSEditor("tblDiary", "MakeUp")>
    Public ReadOnly Property OriginalDiaryID_MakeUp As Boolean
        Get
            ' In design mode the lookup is never read, so a designer surface can bind without a
            ' loaded record. Every value property in this class follows the same split, and each
            ' returns a placeholder typed to match its column.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return If(OriginalDiaryID_DiaryLK?.MakeUp, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The label resolves in two steps. UserGetLabelDsc is offered the prefixed property name and
    ''' fills dsc when it returns True. Otherwise the language lookup is keyed by the bare column
    ''' name, with the English text as its default.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_MakeUp_Label As String
        Get
            Dim dsc As String = ""
            ' dsc starts as "" so that, if the hook returns True without assigning, the label is
            ' an empty string rather than Nothing.
            If Not UserGetLabelDsc("OriginalDiaryID_MakeUp", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("MakeUp", "Make Up")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' The hook result is checked first: Hide and Show are final whatever the data or mode. Only
    ''' Notspecified falls through to the built-in rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_MakeUp_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_MakeUp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Both branches return True, so under Notspecified MakeUp is shown in every mode.
                ' A Boolean has no empty state to hide on, unlike the date and text columns below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        Return True
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field. Every Visible property in this class ends with this same fallback.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The nullable date comes straight from the lookup. It is Nothing either when the column is
    ''' empty or when OriginalDiaryID_DiaryLK itself is Nothing, and callers cannot tell the two
    ''' apart.
    ''' </summary>
    <VSEditor("tblDiary", "CustomerConfirmed")>
    Public ReadOnly Property OriginalDiaryID_CustomerConfirmed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder date used only while the designer is running; it is parsed from text
                ' by CDate.
                Return CDate("01-Jan-2000")
            Else
                Return OriginalDiaryID_DiaryLK?.CustomerConfirmed
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the date. A True return from UserGetFormattedValue means the hook has
    ''' already filled value, and that text is used as is.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_CustomerConfirmed_Formatted As String
        Get
            Dim value As String = ""
            ' value starts as "", so a missing date, or a True hook that leaves it unset, renders
            ' as an empty string.
            If Not UserGetFormattedValue("OriginalDiaryID_CustomerConfirmed", value) Then
                If OriginalDiaryID_CustomerConfirmed.HasValue Then
                    ' The pattern gives a two-digit day, the month name abbreviated in the current
                    ' UI culture, and a two-digit year, all joined by hyphens. Passing
                    ' CurrentUICulture makes the month abbreviation follow the user's interface
                    ' language.
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OriginalDiaryID_CustomerConfirmed)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_CustomerConfirmed_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_CustomerConfirmed", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CustomerConfirmed", "Customer Confirmed")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this field hides in View mode only when the date is absent. In any other
    ''' ViewMode it stays visible even when empty, presumably so the user can see it while editing.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_CustomerConfirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_CustomerConfirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' HasValue is False both for an empty column and for a missing lookup, so
                        ' either case hides the field in View mode.
                        If Not OriginalDiaryID_CustomerConfirmed.HasValue Then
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
    ''' Same lookup pattern as CustomerConfirmed: Nothing when the column is empty or the lookup is
    ''' missing, and a placeholder date in design mode.
    ''' </summary>
    <VSEditor("tblDiary", "CustomerDisputed")>
    Public ReadOnly Property OriginalDiaryID_CustomerDisputed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return OriginalDiaryID_DiaryLK?.CustomerDisputed
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_CustomerDisputed_Formatted As String
        Get
            Dim value As String = ""
            ' The hook gets the first chance to format. Otherwise a present date uses the same
            ' culture-aware dd-MMM-yy pattern, and an absent one stays "".
            If Not UserGetFormattedValue("OriginalDiaryID_CustomerDisputed", value) Then
                If OriginalDiaryID_CustomerDisputed.HasValue Then
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OriginalDiaryID_CustomerDisputed)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_CustomerDisputed_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_CustomerDisputed", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In View mode, hidden exactly when CustomerDisputed has no value; shown whenever the mode is
    ''' not View.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_CustomerDisputed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_CustomerDisputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not OriginalDiaryID_CustomerDisputed.HasValue Then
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
    ''' MaxLength 1000 is metadata on the attribute. The getter itself passes the lookup text
    ''' through without trimming or length checks.
    ''' </summary>
    <VSEditor("tblDiary", "CustomerDisputedReason", MaxLength:=1000)>
    Public ReadOnly Property OriginalDiaryID_CustomerDisputedReason As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CustomerDisputedReason Value)"
            Else
                ' Yields Nothing when OriginalDiaryID_DiaryLK is Nothing, because ?.
                ' short-circuits before the member is read.
                Return OriginalDiaryID_DiaryLK?.CustomerDisputedReason
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_CustomerDisputedReason_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_CustomerDisputedReason", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_CustomerDisputedReason_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_CustomerDisputedReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string = treats Nothing as equal to "", so in View mode both a
                        ' missing lookup and a blank reason hide the field. For example, a reason
                        ' of "x" makes the test False and the field is shown.
                        If OriginalDiaryID_CustomerDisputedReason = "" Then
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
    ''' Nullable date from the lookup; same Nothing-on-missing-lookup rule as the other date columns
    ''' here.
    ''' </summary>
    <VSEditor("tblDiary", "PayClaimProcessed")>
    Public ReadOnly Property OriginalDiaryID_PayClaimProcessed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return OriginalDiaryID_DiaryLK?.PayClaimProcessed
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_PayClaimProcessed_Formatted As String
        Get
            Dim value As String = ""
            ' Hook first, then dd-MMM-yy in the current UI culture; if PayClaimProcessed has no
            ' value, the empty string from the initialiser is returned.
            If Not UserGetFormattedValue("OriginalDiaryID_PayClaimProcessed", value) Then
                If OriginalDiaryID_PayClaimProcessed.HasValue Then
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OriginalDiaryID_PayClaimProcessed)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_PayClaimProcessed_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_PayClaimProcessed", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("PayClaimProcessed", "Pay Claim Processed")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Standard date visibility: in View mode shown only when PayClaimProcessed.HasValue, and in
    ''' any other mode always shown.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_PayClaimProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_PayClaimProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not OriginalDiaryID_PayClaimProcessed.HasValue Then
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
    ''' Read from the lookup like the other dates. The design-mode branch returns the same
    ''' placeholder date used by every date column in this class.
    ''' </summary>
    <VSEditor("tblDiary", "CreditProcessed")>
    Public ReadOnly Property OriginalDiaryID_CreditProcessed As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return OriginalDiaryID_DiaryLK?.CreditProcessed
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_CreditProcessed_Formatted As String
        Get
            Dim value As String = ""
            ' When the hook declines, only a present date is formatted. An absent date skips the
            ' format call entirely rather than formatting a null.
            If Not UserGetFormattedValue("OriginalDiaryID_CreditProcessed", value) Then
                If OriginalDiaryID_CreditProcessed.HasValue Then
                    value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OriginalDiaryID_CreditProcessed)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_CreditProcessed_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_CreditProcessed", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("CreditProcessed", "Credit Processed")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' In View mode, a missing CreditProcessed date hides the field; in other modes the field is
    ''' visible regardless of value.
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_CreditProcessed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_CreditProcessed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not OriginalDiaryID_CreditProcessed.HasValue Then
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
    ''' The attribute names tblActivityPlanYear while the value is still read through the same diary
    ''' lookup as the tblDiary columns.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "ActivityPlan")>
    Public ReadOnly Property OriginalDiaryID_ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return OriginalDiaryID_DiaryLK?.ActivityPlan
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ActivityPlan_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_ActivityPlan", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Visibility tests only HasValue, so any Guid the lookup supplies counts
                        ' as present and shows the field in View mode.
                        If Not OriginalDiaryID_ActivityPlan.HasValue Then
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
    ''' The attribute's table argument is empty here, but the value is still read from
    ''' OriginalDiaryID_DiaryLK like every other column.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property OriginalDiaryID_FirstName As String
        Get
            ' Placeholder text in design mode follows the "(Column Value)" shape shared by all
            ' string columns in this class.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Return OriginalDiaryID_DiaryLK?.FirstName
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_FirstName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_FirstName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because VB string = equates Nothing with "", a missing lookup or blank
                        ' first name hides the field in View mode, and any non-empty name shows
                        ' it.
                        If OriginalDiaryID_FirstName = "" Then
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
    ''' String column capped at 30 characters by attribute metadata only; the getter returns the
    ''' lookup text unchanged.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property OriginalDiaryID_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                Return OriginalDiaryID_DiaryLK?.LastName
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_LastName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_LastName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same empty-string test as FirstName: Nothing and "" both hide in View
                        ' mode, and other modes always show.
                        If OriginalDiaryID_LastName = "" Then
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
    ''' Contact name is read through the diary lookup even though the attribute names tblContact.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property OriginalDiaryID_ContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return OriginalDiaryID_DiaryLK?.ContactName
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactName_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_ContactName", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Blank or missing contact names are hidden only in View mode; edit-style
                        ' modes keep the field visible.
                        If OriginalDiaryID_ContactName = "" Then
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
    ''' Read through the diary lookup although the attribute names tblActivityRate; MaxLength 500 is
    ''' metadata only.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property OriginalDiaryID_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                Return OriginalDiaryID_DiaryLK?.ActivityRateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ActivityRateDsc_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_ActivityRateDsc", dsc) Then
                ' The default English text is "Activity Rate", not a spaced form of the key
                ' "ActivityRateDsc", so the language key and displayed default differ here.
                dsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If OriginalDiaryID_ActivityRateDsc = "" Then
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
    ''' MaxLength 1 marks this as a single-character code. The design-mode placeholder is longer
    ''' than that, because the getter applies no length rule.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property OriginalDiaryID_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanType Value)"
            Else
                Return OriginalDiaryID_DiaryLK?.ActivityPlanType
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ActivityPlanType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_ActivityPlanType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to "" in VB, so an unset plan type
                        ' hides in View mode.
                        If OriginalDiaryID_ActivityPlanType = "" Then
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
    ''' Integer? from the lookup, with 1 as the design-mode placeholder.
    ''' </summary>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property OriginalDiaryID_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return OriginalDiaryID_DiaryLK?.PupilDuration
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_PupilDuration_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_PupilDuration", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_PupilDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Comparing an Integer? with 0 gives a Boolean? that is Nothing when the
                        ' duration is missing, and If treats Nothing as False. So in View mode
                        ' only an actual 0 hides the field, while a missing duration falls to the
                        ' Else branch and is shown.
                        If OriginalDiaryID_PupilDuration = 0 Then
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
    ''' Single? from the lookup, with 1.0 as the design-mode placeholder.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property OriginalDiaryID_ContactTimeEquiv As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return OriginalDiaryID_DiaryLK?.ContactTimeEquiv
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the date formatters, there is no HasValue guard here. String.Format renders a null
    ''' argument as an empty string, so a missing value still yields "".
    ''' </summary>
    Public ReadOnly Property OriginalDiaryID_ContactTimeEquiv_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("OriginalDiaryID_ContactTimeEquiv", value) Then
                ' Without a provider, String.Format uses the current culture, not the UI culture
                ' used for dates. For example, 1.5 becomes "1.5" under an English culture but
                ' "1,5" where the decimal separator is a comma.
                value = String.Format("{0}", OriginalDiaryID_ContactTimeEquiv)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeEquiv_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_ContactTimeEquiv", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with PupilDuration, comparing a null Single? with 0 yields Nothing,
                        ' which If treats as False. In View mode a value of 0 hides the field,
                        ' while a missing value is shown.
                        If OriginalDiaryID_ContactTimeEquiv = 0 Then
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
    ''' Kept as Boolean?, so a missing lookup surfaces as Nothing rather than being collapsed to
    ''' False as MakeUp is.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property OriginalDiaryID_BandTimeEquivType As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return OriginalDiaryID_DiaryLK?.BandTimeEquivType
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_BandTimeEquivType_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_BandTimeEquivType", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both branches return True, so under Notspecified this flag is visible in
                        ' every mode whether it holds True, False or Nothing.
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
    ''' Integer? band pupil count read from the lookup; 1 in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property OriginalDiaryID_ContactTimeBand1Pupils As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return OriginalDiaryID_DiaryLK?.ContactTimeBand1Pupils
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeBand1Pupils_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_ContactTimeBand1Pupils", dsc) Then
                dsc = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OriginalDiaryID_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The nullable comparison yields Nothing for a missing count, which takes
                        ' the Else branch. So in View mode only an explicit 0 hides the field.
                        If OriginalDiaryID_ContactTimeBand1Pupils = 0 Then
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
    ''' Single? band duration from the lookup; design mode returns 1.0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property OriginalDiaryID_ContactTimeBand1Duration As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return OriginalDiaryID_DiaryLK?.ContactTimeBand1Duration
            End If
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeBand1Duration_Formatted As String
        Get
            Dim value As String = ""
            If Not UserGetFormattedValue("OriginalDiaryID_ContactTimeBand1Duration", value) Then
                ' Same culture-dependent "{0}" formatting as ContactTimeEquiv, with a null
                ' duration rendering as "" and, for example, 0.25 rendering as "0.25" under an
                ' English culture.
                value = String.Format("{0}", OriginalDiaryID_ContactTimeBand1Duration)
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property OriginalDiaryID_ContactTimeBand1Duration_Label As String
        Get
            Dim dsc As String = ""
            If Not UserGetLabelDsc("OriginalDiaryID_ContactTimeBand1Duration", dsc) Then
                ' Falls back to the language string keyed "ContactTimeBand1Duration" only when the
                ' user label hook returns False.
                dsc = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return dsc
        End Get
    End Property

#End Region
#End Region

End Class
