' Exposes read-only, display-ready fields taken from two lookup objects: debtor contact and venue
' details from ActivityPlan_ActivityPlanLK, and dates, identifiers, notes and XML from
' HireID_HireLK. Each field comes as a group of sibling properties: the raw value, a _Label text,
' a _Visible flag and, for dates and XML, a _Formatted string. The siblings depend on each other,
' because _Visible and _Formatted read the raw value property rather than the lookup directly. So
' a change to how a value is fetched, or to its design-mode placeholder, also changes whether the
' field is shown and how it is rendered. The per-user hooks UserGetLabelDsc,
' UserCodeCheckVisibility and UserGetFormattedValue are always consulted first, and built-in
' defaults apply only when a hook declines.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class SLAHistoryViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The attribute pairs this property with a table name, a column name and a MaxLength of 100.
    ''' The property itself has no setter, so the value can only be read through it.
    ''' </summary>
    <VSEditor("tblContact", "DebtorContactName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorContactName As String
        Get
            ' In the designer a fixed placeholder is returned, so the lookup is never touched
            ' there. The placeholder is non-empty, so the matching _Visible property evaluates to
            ' True in design mode whenever no override applies.
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' The null-conditional operator yields Nothing when no activity plan lookup is
                ' loaded, instead of throwing. Callers must therefore accept Nothing as a normal
                ' result.
                Return ActivityPlan_ActivityPlanLK?.DebtorContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves the caption for the contact name field, letting a user-level override take
    ''' precedence over the language table.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorContactName_Label As String
        Get
            Dim label As String = ""
            ' UserGetLabelDsc fills label through its second argument. Its Boolean result decides
            ' whether the fallback below runs, so label starts as "" to give a defined value if
            ' the hook returns False without assigning it.
            If Not UserGetLabelDsc("ActivityPlan_DebtorContactName", label) Then
                ' The language key drops the ActivityPlan_ prefix used by the override key. Any
                ' other property that asks for the same key therefore receives the same translated
                ' text.
                label = XperiosLanguage.GetLanguageString("DebtorContactName", "Debtor Contact Name")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the contact name field is shown by combining a per-user rule with the
    ''' current view mode and the field's content.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_DebtorContactName_Visible As Boolean
        Get
            ' The user-level rule is checked before anything else, so Hide or Show wins regardless
            ' of view mode or whether the value is empty.
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means no user rule exists, and the default behaviour below takes
                ' over.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in View mode does emptiness matter. In every other view mode the field
                    ' is shown even when blank, as the Else branch returns True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". A missing lookup,
                        ' which yields Nothing through the getter above, therefore hides the field
                        ' just as an empty name does.
                        If ActivityPlan_DebtorContactName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enumeration value other than the three handled ones falls through here and
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "DebtorAddressLine1", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine1 Value)"
            Else
                ' The same null-propagation rule applies: with no activity plan lookup this
                ' returns Nothing rather than failing.
                Return ActivityPlan_ActivityPlanLK?.DebtorAddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Label As String
        Get
            Dim label As String = ""
            ' If the override hook returns False, the caption falls back to the language string
            ' keyed "DebtorAddressLine1" with an English default.
            If Not UserGetLabelDsc("ActivityPlan_DebtorAddressLine1", label) Then
                label = XperiosLanguage.GetLanguageString("DebtorAddressLine1", "Debtor Address Line 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to "" here. An address line that is
                        ' missing or blank is hidden in View mode, and kept visible in other
                        ' modes.
                        If ActivityPlan_DebtorAddressLine1 = "" Then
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

    <VSEditor("tblContact", "DebtorAddressLin2", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorAddressLin2 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AddressLine2 Value)"
            Else
                ' The property name, the lookup member and the language key all use the spelling
                ' DebtorAddressLin2. Renaming any one of them breaks the match with the keys
                ' passed to the user hooks.
                Return ActivityPlan_ActivityPlanLK?.DebtorAddressLin2
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorAddressLin2", label) Then
                ' The fallback caption text also keeps the Lin spelling, so the displayed default
                ' reads "Debtor Address Lin 2" unless the language table or the user hook supplies
                ' different text.
                label = XperiosLanguage.GetLanguageString("DebtorAddressLin2", "Debtor Address Lin 2")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorAddressLin2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorAddressLin2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The emptiness test reads the public value property, so in design mode it
                        ' sees the placeholder and reports the field as visible.
                        If ActivityPlan_DebtorAddressLin2 = "" Then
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

    <VSEditor("tblContact", "DebtorTown", MaxLength:=50)>
    Public ReadOnly Property ActivityPlan_DebtorTown As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Town Value)"
            Else
                ' With no lookup loaded this yields Nothing, which the visibility check below
                ' treats as empty.
                Return ActivityPlan_ActivityPlanLK?.DebtorTown
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorTown", label) Then
                label = XperiosLanguage.GetLanguageString("DebtorTown", "Debtor Town")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorTown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorTown")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a town that is Nothing or "" makes this return False. Any
                        ' other text, including whitespace, makes it return True, because no
                        ' trimming happens before the comparison.
                        If ActivityPlan_DebtorTown = "" Then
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

    <VSEditor("tblContact", "DebtorPostCode", MaxLength:=10)>
    Public ReadOnly Property ActivityPlan_DebtorPostCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PostCode Value)"
            Else
                ' The post code is returned exactly as stored in the lookup, with no reformatting
                ' applied here.
                Return ActivityPlan_ActivityPlanLK?.DebtorPostCode
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorPostCode", label) Then
                label = XperiosLanguage.GetLanguageString("DebtorPostCode", "Debtor Post Code")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorPostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorPostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A blank post code hides the field only when ViewMode is View. Hide and
                        ' Show from the user rule take effect before this test is reached.
                        If ActivityPlan_DebtorPostCode = "" Then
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

    <VSEditor("tblContact", "DebtorLandLine1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorLandLine1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            Else
                ' Returns the lookup's first landline number, or Nothing when no activity plan
                ' lookup exists.
                Return ActivityPlan_ActivityPlanLK?.DebtorLandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorLandLine1", label) Then
                ' The override key passed to UserGetLabelDsc keeps the ActivityPlan_ prefix, while
                ' the language key does not. A user override and a translation are therefore
                ' looked up under different names.
                label = XperiosLanguage.GetLanguageString("DebtorLandLine1", "Debtor Land Line 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorLandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorLandLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A landline value of only spaces is not equal to "", so it keeps the
                        ' field visible in View mode.
                        If ActivityPlan_DebtorLandLine1 = "" Then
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

    <VSEditor("tblContact", "DebtorMobile1", MaxLength:=20)>
    Public ReadOnly Property ActivityPlan_DebtorMobile1 As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            Else
                ' Yields the mobile number from the lookup, with Nothing propagating when the
                ' lookup itself is absent.
                Return ActivityPlan_ActivityPlanLK?.DebtorMobile1
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorMobile1", label) Then
                label = XperiosLanguage.GetLanguageString("DebtorMobile1", "Debtor Mobile 1")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorMobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorMobile1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The emptiness rule is identical to the other contact fields: Nothing or
                        ' "" hides the field in View mode only.
                        If ActivityPlan_DebtorMobile1 = "" Then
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

    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_DebtorEmail As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            Else
                ' The email text is passed through unchanged, and no validation or formatting is
                ' applied in this getter.
                Return ActivityPlan_ActivityPlanLK?.DebtorEmail
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ActivityPlan_DebtorEmail", label) Then
                label = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, a missing lookup and an empty email address both give
                        ' False, since Nothing equals "" in VB string comparison.
                        If ActivityPlan_DebtorEmail = "" Then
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

    <VSEditor("tblContact", "VenueName", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_VenueName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                ' Returns the venue name carried on the same activity plan lookup as the debtor
                ' fields, so it is Nothing whenever those are.
                Return ActivityPlan_ActivityPlanLK?.VenueName
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueName_Label As String
        Get
            Dim label As String = ""
            ' The fallback key is "VenueName", which carries no prefix, unlike the override key
            ' "ActivityPlan_VenueName" used just above.
            If Not UserGetLabelDsc("ActivityPlan_VenueName", label) Then
                label = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityPlan_VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The design-mode value from the getter is non-empty, so this check keeps
                        ' the venue name visible in the designer when no user rule applies.
                        If ActivityPlan_VenueName = "" Then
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
    ''' The value type is a non-nullable Date, so a missing hire cannot be expressed as Nothing. The
    ''' getter returns Date.MinValue in that case instead.
    ''' </summary>
    <VSEditor("tblHire", "ApplicationDateTime")>
    Public ReadOnly Property HireID_ApplicationDateTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text using the current culture's rules, and the result is only
                ' a designer placeholder.
                Return CDate("01-Jan-2000")
            Else
                ' The lookup is read once into a local, so the null test and the member access
                ' below use the same object.
                Dim hire As LKHireViewModel = HireID_HireLK
                If hire Is Nothing Then
                    ' Date.MinValue is the marker for "no hire". The _Visible property compares
                    ' against this exact value, so both must change together.
                    Return Date.MinValue
                Else
                    Return hire.ApplicationDateTime
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces display text for the application date, honouring a user-supplied format before
    ''' applying the built-in pattern.
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDateTime_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("HireID_ApplicationDateTime", formatted) Then
                ' Unlike the nullable dates, this always formats. With no hire loaded it renders
                ' Date.MinValue, day 1 of month 1 of year 1, as "01", the culture's month
                ' abbreviation and "01". The pattern dd-MMM-yy gives a two-digit day, the
                ' abbreviated month name from CurrentUICulture, and the last two digits of the
                ' year.
                formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_ApplicationDateTime)
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' Supplies the caption, with a user label taking priority over the language entry keyed
    ''' "ApplicationDateTime".
    ''' </summary>
    Public ReadOnly Property HireID_ApplicationDateTime_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_ApplicationDateTime", label) Then
                label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Because the date cannot be Nothing, emptiness is tested against the
                        ' Date.MinValue sentinel set by the getter when no hire is loaded.
                        If HireID_ApplicationDateTime = Date.MinValue Then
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
    ''' The value is a nullable Date, so a missing hire or an unset offer date both come back as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblHire", "OfferDate")>
    Public ReadOnly Property HireID_OfferDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional access on a Date? member yields Nothing, instead of a
                ' default date, when HireID_HireLK is Nothing.
                Return HireID_HireLK?.OfferDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the offer date for display, leaving an empty string when there is no date to show.
    ''' </summary>
    Public ReadOnly Property HireID_OfferDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("HireID_OfferDate", formatted) Then
                ' The HasValue guard keeps formatted at "" for an absent date, so nothing is
                ' rendered instead of a formatted default value.
                If HireID_OfferDate.HasValue Then
                    ' String.Format receives the nullable value itself. A Date? that has a value
                    ' boxes as its underlying Date, so the dd-MMM-yy pattern applies as for a
                    ' plain Date.
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_OfferDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_OfferDate", label) Then
                label = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For nullable dates, emptiness means HasValue is False, which covers both
                        ' an unset date and a missing hire lookup.
                        If Not HireID_OfferDate.HasValue Then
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

    <VSEditor("tblHire", "AcceptedDate")>
    Public ReadOnly Property HireID_AcceptedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The null-conditional operator propagates a missing hire as Nothing for this
                ' Date? value.
                Return HireID_HireLK?.AcceptedDate
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("HireID_AcceptedDate", formatted) Then
                ' Without a value, the formatted text stays "", and the user hook is still given
                ' the first chance to supply its own text.
                If HireID_AcceptedDate.HasValue Then
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_AcceptedDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_AcceptedDate", label) Then
                label = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AcceptedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode, an accepted date without a value hides the field. In other
                        ' modes it stays visible for entry or editing views.
                        If Not HireID_AcceptedDate.HasValue Then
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

    <VSEditor("tblHire", "FinishDate")>
    Public ReadOnly Property HireID_FinishDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Returns the finish date or Nothing, matching the other nullable hire dates.
                Return HireID_HireLK?.FinishDate
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("HireID_FinishDate", formatted) Then
                ' Formatting runs only when both conditions hold: UserGetFormattedValue returned
                ' False and a finish date exists.
                If HireID_FinishDate.HasValue Then
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_FinishDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_FinishDate", label) Then
                label = XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_FinishDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_FinishDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as the other nullable dates: in View mode the field shows only
                        ' when HasValue is True.
                        If Not HireID_FinishDate.HasValue Then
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

    <VSEditor("tblHire", "StartDate")>
    Public ReadOnly Property HireID_StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The start date is read from the same hire lookup. A missing lookup and a missing
                ' value look the same to callers.
                Return HireID_HireLK?.StartDate
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("HireID_StartDate", formatted) Then
                ' With a value present, the culture from CurrentUICulture decides the month
                ' abbreviation, so the text changes with the UI language.
                If HireID_StartDate.HasValue Then
                    formatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", HireID_StartDate)
                End If
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_StartDate", label) Then
                label = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hides an absent start date in View mode. Show from the user rule
                        ' overrides this and displays it regardless.
                        If Not HireID_StartDate.HasValue Then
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
    ''' ServiceType is a non-nullable Guid, so the getter must return a Guid even when no hire is
    ''' loaded.
    ''' </summary>
    <VSEditor("tblHire", "ServiceType")>
    Public ReadOnly Property HireID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim hire As LKHireViewModel = HireID_HireLK
                If hire Is Nothing Then
                    ' Returning Nothing from a function typed as a value type yields that type's
                    ' default value, not a null reference.
                    Return Nothing
                Else
                    Return hire.ServiceType
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_ServiceType_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_ServiceType", label) Then
                label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility for the service type, with only the user rule able to hide it.
    ''' </summary>
    Public ReadOnly Property HireID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Both branches return True, so when no user rule exists the field is
                        ' shown in every view mode, whatever its value.
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblHire", "Notes", MaxLength:=1000)>
    Public ReadOnly Property HireID_Notes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Notes Value)"
            Else
                ' The notes text comes straight from the hire lookup, or is Nothing when there is
                ' none.
                Return HireID_HireLK?.Notes
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_Notes_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_Notes", label) Then
                label = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_Notes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both count as empty here, so notes are hidden in View
                        ' mode when absent or blank.
                        If HireID_Notes = "" Then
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
    ''' AdditionalInformationForm is a nullable Guid, so unlike ServiceType a missing hire surfaces
    ''' as Nothing.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationForm")>
    Public ReadOnly Property HireID_AdditionalInformationForm As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The null-conditional access returns Nothing when HireID_HireLK is Nothing, which
                ' the _Visible property reads as HasValue False.
                Return HireID_HireLK?.AdditionalInformationForm
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_AdditionalInformationForm", label) Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationForm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationForm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The field is hidden in View mode only when the nullable identifier has
                        ' no value. Any stored identifier keeps it visible.
                        If Not HireID_AdditionalInformationForm.HasValue Then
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
    ''' Holds raw XML text from the hire lookup. The _Formatted sibling is what is meant for
    ''' display.
    ''' </summary>
    <VSEditor("tblHire", "AdditionalInformationXML", MaxLength:=10000)>
    Public ReadOnly Property HireID_AdditionalInformationXML As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AdditionalInformationXML Value)"
            Else
                Return HireID_HireLK?.AdditionalInformationXML
            End If
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Formatted As String
        Get
            Dim formatted As String = ""
            If Not UserGetFormattedValue("HireID_AdditionalInformationXML", formatted) Then
                ' CoreFunctions.FormatXMLContent receives the raw text, which may be Nothing when
                ' no hire is loaded. Its output is used only when no user format is supplied.
                formatted = CoreFunctions.FormatXMLContent(HireID_AdditionalInformationXML)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Label As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("HireID_AdditionalInformationXML", label) Then
                label = XperiosLanguage.GetLanguageString("AdditionalInformationXML", "Additional Information XML")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property HireID_AdditionalInformationXML_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID_AdditionalInformationXML")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The emptiness test looks at the raw XML, not the formatted text, so
                        ' formatting never affects whether the field is shown.
                        If HireID_AdditionalInformationXML = "" Then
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
    ''' ResourceGroup follows the same pattern as ServiceType: a non-nullable Guid read from the
    ''' hire lookup.
    ''' </summary>
    <VSEditor("tblHire", "ResourceGroup")>
    Public ReadOnly Property HireID_ResourceGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim hire As LKHireViewModel = HireID_HireLK
                If hire Is Nothing Then
                    ' With no hire loaded, Nothing converts to the Guid's default value, because
                    ' the return type cannot hold a null.
                    Return Nothing
                Else
                    Return hire.ResourceGroup
                End If
            End If
        End Get
    End Property

End Class
