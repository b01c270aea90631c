' Surfaces fields of the activity rate linked to an invoice line as read-only properties, each
' paired with label and visibility properties and, for some, a formatted-text property that a view
' can bind to. Every value getter reads the object returned by ActivityRate_ActivityRateLK. It
' falls back to a type default when no rate is linked, and to a fixed sample value in design mode.
' Label, formatted and visibility getters first let the user-code hooks UserGetLabelDsc,
' UserGetFormattedValue and UserCodeCheckVisibility decide, and only then apply built-in text,
' formatting or rules. Visibility and formatted getters call the value getters, so each call
' re-reads the linked rate; nothing is cached.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Xperios.ApiClientTmp
Imports Tortenix.Xperios.Core


Partial Public Class DLInvoiceLineViewModel

#Region "VS_IGNORE"
#Region "Linked Data - ActivityRate"
    ''' <summary>
    ''' Duration of the linked rate, as an Integer. Design mode returns 1 so a designer sees a
    ''' non-zero sample. At run time an unlinked rate yields 0, which the View-mode rule in
    ''' ActivityRate_Duration_Visible treats as a reason to hide the field.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")> Public ReadOnly Property ActivityRate_Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The lookup is read once into a local, so the null test and the member read use
                ' the same object rather than calling ActivityRate_ActivityRateLK twice.
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.Duration
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text is decided in two steps. When UserGetLabelDsc returns True, ret is returned as it
    ''' stands after that call. Otherwise the text comes from XperiosLanguage under the key
    ''' "Duration", with "Duration" as the fallback text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_Duration), ret) Then ret = XperiosLanguage.GetLanguageString("Duration","Duration")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two stages: first the verdict from user code, then the built-in
    ''' rule for the current ViewMode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Visible() As Boolean
        Get
            ' Hide and Show settle the result at once. Notspecified has an empty branch, and
            ' Visual Basic's Select Case does not fall through to the next Case, so that value
            ' leaves the Select and goes on to the ViewMode rule. Any other enum value hides the
            ' field.
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' Only in View mode does a value of 0 hide the field. An unlinked rate also
                    ' reads as 0, so it hides the field too. In any other mode the field stays
                    ' visible.
                    If ActivityRate_Duration = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Boolean fields give False both in design mode and when no rate is linked, so an unlinked
    ''' line looks the same as a rate whose flag is off.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")> Public ReadOnly Property ActivityRate_BandTimeEquivType() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return False
                Return l.BandTimeEquivType
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label() As String
        Get
            Dim ret As String = ""
            ' When no user text is given, the label falls back to XperiosLanguage with the column
            ' name as key and a spaced-out form of it as the default text.
            If Not UserGetLabelDsc(NameOf(ActivityRate_BandTimeEquivType), ret) Then ret = XperiosLanguage.GetLanguageString("BandTimeEquivType","Band Time Equiv Type")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Unlike the numeric fields, both ViewMode branches here are empty. Once user code answers
    ''' Notspecified, the result is True in every mode, including for a False flag in View mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_BandTimeEquivType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                Case Else

            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Contact time equivalent of the linked rate, as a Single. The design sample is 1 and an
    ''' unlinked rate gives 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")> Public ReadOnly Property ActivityRate_ContactTimeEquiv() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.ContactTimeEquiv
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for display. If UserGetFormattedValue returns False, the Single is
    ''' interpolated with no format string, which gives its general text under the current culture.
    ''' For example, 1.5 shows as "1.5", or "1,5" under a culture that uses a decimal comma.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted() As String
        Get
            Dim ret As String = ""
            ' The hook's result is used only when it returns True. Otherwise ret is overwritten,
            ' so any text the hook left in it is discarded.
            If Not UserGetFormattedValue(NameOf(ActivityRate_ContactTimeEquiv), ret) Then ret = $"{ActivityRate_ContactTimeEquiv}"
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_ContactTimeEquiv), ret) Then ret = XperiosLanguage.GetLanguageString("ContactTimeEquiv","Contact Time Equiv")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeEquiv))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' The comparison with 0 is exact on the Single, so only a true zero hides the
                    ' field in View mode. A small value such as 0.0001 stays visible.
                    If ActivityRate_ContactTimeEquiv = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Pupil count for the first contact-time band, as an Integer. It has no formatted property, so
    ''' a view shows the raw number.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")> Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.ContactTimeBand1Pupils
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label() As String
        Get
            Dim ret As String = ""
            ' Here the fallback text does not match the key. With no translation and no user text,
            ' the label reads "Pupil Number Band" rather than a spaced-out form of
            ' "ContactTimeBand1Pupils".
            If Not UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand1Pupils), ret) Then ret = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils","Pupil Number Band")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand1Pupils))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' A band with 0 pupils, or an unlinked rate, hides this field in View mode. In
                    ' Edit or any other mode it is shown even at 0.
                    If ActivityRate_ContactTimeBand1Pupils = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Duration for the first contact-time band, as a Single. It follows the same sample (1),
    ''' unlinked (0) and lookup pattern as the other numeric fields.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")> Public ReadOnly Property ActivityRate_ContactTimeBand1Duration() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.ContactTimeBand1Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted() As String
        Get
            Dim ret As String = ""
            ' Default formatting is the Single's general text, so a whole number such as 45 shows
            ' as "45" with no decimals.
            If Not UserGetFormattedValue(NameOf(ActivityRate_ContactTimeBand1Duration), ret) Then ret = $"{ActivityRate_ContactTimeBand1Duration}"
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label() As String
        Get
            Dim ret As String = ""
            ' The fallback label is "Band 1 Duration", which a translation stored under the key
            ' ContactTimeBand1Duration replaces.
            If Not UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand1Duration), ret) Then ret = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration","Band 1 Duration")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand1Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' A zero band-1 duration hides the field in View mode. This check is separate
                    ' from the band-1 pupils rule, so either field can be hidden without the
                    ' other.
                    If ActivityRate_ContactTimeBand1Duration = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Duration for the second contact-time band. It is independent of band 1: a rate can have a
    ''' band-2 value while band 1 is 0, and each field's visibility follows its own value.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")> Public ReadOnly Property ActivityRate_ContactTimeBand2Duration() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.ContactTimeBand2Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted() As String
        Get
            Dim ret As String = ""
            ' As for band 1, the general Single text is used when user code supplies nothing.
            If Not UserGetFormattedValue(NameOf(ActivityRate_ContactTimeBand2Duration), ret) Then ret = $"{ActivityRate_ContactTimeBand2Duration}"
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand2Duration), ret) Then ret = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration","Band 2 Duration")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand2Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' In View mode a zero band-2 duration hides only this field.
                    If ActivityRate_ContactTimeBand2Duration = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Whether the linked rate offers installments. It is False when unlinked or in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")> Public ReadOnly Property ActivityRate_OfferInstallments() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return False
                Return l.OfferInstallments
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_OfferInstallments), ret) Then ret = XperiosLanguage.GetLanguageString("OfferInstallments","Offer Installments")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' After a Notspecified answer from user code, this flag is shown in every mode, because both
    ''' ViewMode branches below are empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferInstallments))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                Case Else

            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' A one-character code, limited by MaxLength:=1 in the VSEditor attribute. The design sample
    ''' "A" maps to "Academic Year" in the formatted text. An unlinked rate gives Nothing rather
    ''' than an empty string.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)> Public ReadOnly Property ActivityRate_FreePeriods() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return Nothing
                Return l.FreePeriods
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the code into display text. This getter follows a different pattern from the numeric
    ''' ones: a True answer from UserGetFormattedValue returns its text at once, and only a False
    ''' answer reaches the fixed code table.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_FreePeriods), ret) Then Return ret
            ' A Nothing code, which is what an unlinked rate gives, produces an empty string, the
            ' same result as an unrecognised code.
            If ActivityRate_FreePeriods Is Nothing Then Return ""
            ' The display texts are fixed literals and are not passed through XperiosLanguage,
            ' unlike the labels. For example, "T" gives "Term", and a code outside A, N, T and Y
            ' gives "".
            Select Case ActivityRate_FreePeriods
                Case "A"
                    Return "Academic Year"
                Case "N"
                    Return "None"
                Case "T"
                    Return "Term"
                Case "Y"
                    Return "Year"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Label() As String
        Get
            Dim ret As String = ""
            ' The fallback label is "Free Periods". It covers the field as a whole; the separate
            ' _Visible properties below cover the individual choices.
            If Not UserGetLabelDsc(NameOf(ActivityRate_FreePeriods), ret) Then ret = XperiosLanguage.GetLanguageString("FreePeriods","Free Periods")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreePeriods))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' Visual Basic's = on strings treats Nothing as equal to "". So in View mode,
                    ' both an unlinked rate (Nothing) and an empty code hide the field.
                    If ActivityRate_FreePeriods = "" Then Return False
                Case Else

            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Academic Year" choice of the FreePeriods code. The key passed to the hook
    ''' is the literal string "ActivityRate_FreePeriods_AcademicYear", so user code must match it
    ''' exactly. With no verdict from user code, the choice is shown in every mode, whatever the
    ''' current code is.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Same two-step pattern for the "None" choice, under the key "ActivityRate_FreePeriods_None".
    ''' There is no ViewMode rule, so only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Term" choice, under the key "ActivityRate_FreePeriods_Term". A
    ''' Notspecified verdict shows it; a Hide or unexpected verdict hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Year" choice, under the key "ActivityRate_FreePeriods_Year". It does not
    ''' depend on which code the linked rate holds.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok

            Return True
        End Get
    End Property
    ''' <summary>
    ''' Whether the linked rate offers a start at a term break. Unlinked and design-mode values are
    ''' both False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")> Public ReadOnly Property ActivityRate_OfferTermBreakStart() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return False
                Return l.OfferTermBreakStart
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_OfferTermBreakStart), ret) Then ret = XperiosLanguage.GetLanguageString("OfferTermBreakStart","Offer Term Break Start")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' As with the other flags, the ViewMode stage cannot hide this field; only a Hide or
    ''' unexpected verdict from user code can.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferTermBreakStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                Case Else

            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Whether the linked rate offers delivery. It is read straight from the lookup with no
    ''' conversion.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")> Public ReadOnly Property ActivityRate_OfferDelivery() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return False
                Return l.OfferDelivery
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_OfferDelivery), ret) Then ret = XperiosLanguage.GetLanguageString("OfferDelivery","Offer Delivery")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' Shown in all modes unless user code hides it, because the ViewMode branches are empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferDelivery))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                Case Else

            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Whether the linked rate requests a deposit. An unlinked line reports False, which a view
    ''' cannot tell apart from a rate that does not request one.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")> Public ReadOnly Property ActivityRate_RequestDeposit() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return False
                Return l.RequestDeposit
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_RequestDeposit), ret) Then ret = XperiosLanguage.GetLanguageString("RequestDeposit","Request Deposit")
            Return ret
        End Get
    End Property
    ''' <summary>
    ''' As for the other flags, visibility does not depend on the flag's value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_RequestDeposit))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                Case Else

            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Discount applied when the pupil is in centre tuition, held as a Single. The P2 format used
    ''' below treats it as a fraction, so the design sample 1 shows as 100.00%.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.DiscountIfPupilInCentreTuition
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted() As String
        Get
            Dim ret As String = ""
            ' The P2 format multiplies by 100 and shows two decimals with the culture's percent
            ' symbol. For example, 0.125 becomes 12.50% under an English culture, and an unlinked
            ' rate's 0 becomes 0.00%.
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), ret) Then ret = $"{ActivityRate_DiscountIfPupilInCentreTuition:P2}"
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), ret) Then ret = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition","Discount If Pupil In Centre Tuition")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInCentreTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' A zero discount hides the field in View mode. An unlinked rate also reads as
                    ' 0, so it is hidden too.
                    If ActivityRate_DiscountIfPupilInCentreTuition = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Discount for a pupil in direct school tuition. It follows the same fraction-and-P2
    ''' convention as the centre tuition discount.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.DiscountIfPupilInDirectSchoolTuition
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted() As String
        Get
            Dim ret As String = ""
            ' With no user formatting, 0.05 shows as 5.00% under an English culture.
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), ret) Then ret = $"{ActivityRate_DiscountIfPupilInDirectSchoolTuition:P2}"
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), ret) Then ret = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition","Discount If Pupil In Direct School Tuition")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' Only an exact zero hides this discount in View mode. Each discount field is
                    ' checked on its own value.
                    If ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Discount for a pupil in indirect school tuition, again a Single shown through P2.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")> Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.DiscountIfPupilInIndirectSchoolTuition
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted() As String
        Get
            Dim ret As String = ""
            ' P2 rounds to two decimal places for display only, so a stored 0.33333 shows as
            ' 33.33% while the value itself is unchanged.
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), ret) Then ret = $"{ActivityRate_DiscountIfPupilInIndirectSchoolTuition:P2}"
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), ret) Then ret = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition","Discount If Pupil In Indirect School Tuition")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' Hidden in View mode when zero, and independent of the other discount fields.
                    If ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Discount for a pupil in a group, with the same design sample 1 (100.00%) and unlinked value
    ''' 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")> Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return 0
                Return l.DiscountIfPupilInGroup
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted() As String
        Get
            Dim ret As String = ""
            ' Default display is P2, for example 0.2 shows as 20.00% under an English culture.
            If Not UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInGroup), ret) Then ret = $"{ActivityRate_DiscountIfPupilInGroup:P2}"
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInGroup), ret) Then ret = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup","Discount If Pupil In Group")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' In View mode a zero group discount hides the field; in other modes it is
                    ' shown so it can still be seen at 0.
                    If ActivityRate_DiscountIfPupilInGroup = 0 Then Return False
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' One-character billing method code, limited by MaxLength:=1. The design sample "D" maps to
    ''' "Diary", and an unlinked rate gives Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)> Public ReadOnly Property ActivityRate_BillingMethod() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                Dim l As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If l Is Nothing Then Return Nothing
                Return l.BillingMethod
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps the billing code to fixed display text after giving UserGetFormattedValue the first
    ''' say. A True answer returns the hook's text unchanged.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted() As String
        Get
            Dim ret As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_BillingMethod), ret) Then Return ret
            ' Nothing produces an empty string, matching the result for an unknown code.
            If ActivityRate_BillingMethod Is Nothing Then Return ""
            ' For example, "S" gives "Schedule". Any code other than "D" or "S", including an
            ' empty string, gives "".
            Select Case ActivityRate_BillingMethod
                Case "D"
                    Return "Diary"
                Case "S"
                    Return "Schedule"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Label() As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(ActivityRate_BillingMethod), ret) Then ret = XperiosLanguage.GetLanguageString("BillingMethod","Billing Method")
            Return ret
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_BillingMethod))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok
            Select Case Me.ViewMode
                Case TortenixCoreEnums.ViewModeEnum.View
                    ' Because = treats Nothing as "", an unlinked rate and an empty code both hide
                    ' the field in View mode. An unknown code such as "X" stays visible even
                    ' though its formatted text is empty.
                    If ActivityRate_BillingMethod = "" Then Return False
                Case Else

            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Diary" choice of the billing method, under the literal key
    ''' "ActivityRate_BillingMethod_Diary". Only user code can hide it, and there is no ViewMode
    ''' rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            'Put custom code here. Return False if fails, True if ok

            Return True
        End Get
    End Property
#End Region
#End Region

End Class
