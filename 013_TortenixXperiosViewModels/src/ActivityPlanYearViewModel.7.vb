' Exposes the activity-rate fields of an activity plan year to the view, along with diary load
' flags, session and attendance counters, chart data and a total cost. Each rate field is read
' through the ActivityRate_ActivityRateLK lookup and has up to four properties: a raw value, a
' _Formatted display string, a _Label caption and a _Visible flag. Captions and formatted text
' first ask the UserGetLabelDsc and UserGetFormattedValue hooks, and fall back to built-in text
' when those return False. Visibility first asks UserCodeCheckVisibility and applies its own
' default only when that returns Notspecified. The notifying properties store into m_ fields and
' raise PropertyChanged only when ChangePropertyValue returns True, while the navigation
' properties climb from this year through its parent collection to the owning plan and then to the
' plan collection.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.Helpers
Imports Tortenix.Xperios.ViewModels.Models.Bank


Partial Public Class ActivityPlanYearViewModel

#Region "Properties"

    ''' <summary>
    ''' Hide and Show from UserCodeCheckVisibility win outright, and any enum value other than the
    ''' three listed hides the field. With no user decision, Create mode hides the field while its
    ''' value equals 0.0 as a Single. Every other view mode shows it whatever its value.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_ContactTimeBand2Duration_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    If (_ViewMode = ViewModeEnum.Create) Then
                        If ([ActivityRate_ContactTimeBand2Duration] = 0.0!) Then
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
    ''' Design mode returns False so a designer renders an unchecked box without needing a lookup. A
    ''' missing ActivityRate_ActivityRateLK also gives False, so bindings never receive a null.
    ''' Otherwise the lookup's own OfferInstallments flag is passed through.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property [ActivityRate_OfferInstallments] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup is read once into a local, so the ActivityRate_ActivityRateLK property is
            ' evaluated a single time per get and the null test and the read see the same object.
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return False
            Else
                Return _Result.[OfferInstallments]
            End If

        End Get
    End Property

    ''' <summary>
    ''' UserGetLabelDsc fills sReturn ByRef and returns True when it supplies a caption. Only when
    ''' it returns False is the language string for key OfferInstallments fetched, with the English
    ''' text given to GetLanguageString as its fallback.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_OfferInstallments_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_OfferInstallments", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state to hide on, so with no user decision the checkbox is shown in
    ''' every view mode, Create included. Only Hide or an unlisted enum value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Holds a one-letter free-period code, which the MaxLength:=1 argument of VSEditor matches.
    ''' Design mode returns A as a sample. A missing lookup yields Nothing rather than an empty
    ''' string, and both the Formatted and Visible properties handle that case.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property [ActivityRate_FreePeriods] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[FreePeriods]
            End If

        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue supplies no text, the code is mapped to fixed English text: A
    ''' becomes Academic Year, N None, T Term and Y Year. Nothing and any unlisted code give an
    ''' empty string, so the raw letter is never displayed.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_FreePeriods_Formatted] As String
        Get
            Dim _Result As String = ""
            If Not UserGetFormattedValue("ActivityRate_FreePeriods", _Result) Then
                ' Nothing is tested before the Select so that an absent lookup goes straight to an
                ' empty display string.
                If ActivityRate_FreePeriods Is Nothing Then
                    _Result = ""
                Else
                    Select Case ActivityRate_FreePeriods
                        Case "A"
                            _Result = "Academic Year"
                        Case "N"
                            _Result = "None"
                        Case "T"
                            _Result = "Term"
                        Case "Y"
                            _Result = "Year"
                        Case Else
                            _Result = ""
                    End Select
                End If
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' Uses the same lookup order as the other captions: a user-supplied caption first, then the
    ''' FreePeriods language string with its English default.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_FreePeriods_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_FreePeriods", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' In Create mode the field is hidden while empty. VB's = operator treats Nothing as equal to
    ''' an empty string, so a missing lookup hides it here too. In every other mode it is shown even
    ''' when empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    If (_ViewMode = ViewModeEnum.Create) Then
                        If ([ActivityRate_FreePeriods] = "") Then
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
    ''' The individual free-period options (Academic Year here, then None, Term and Year) have no
    ''' view-mode or value default. Each option is shown unless user code returns Hide or an
    ''' unlisted enum value.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_FreePeriods_AcademicYear_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Academic Year option, keyed on ActivityRate_FreePeriods_None.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_FreePeriods_None_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Academic Year option, keyed on ActivityRate_FreePeriods_Term.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_FreePeriods_Term_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Academic Year option, keyed on ActivityRate_FreePeriods_Year.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_FreePeriods_Year_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Return Nothing in a Boolean property yields False, so a missing lookup reads as an unset
    ''' flag. This matches the explicit False that OfferInstallments returns.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property [ActivityRate_OfferTermBreakStart] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[OfferTermBreakStart]
            End If

        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the user hook when that returns True, and otherwise from the
    ''' OfferTermBreakStart language string.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_OfferTermBreakStart_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_OfferTermBreakStart", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' With no user decision, the flag is shown in every view mode, as with the other Boolean rate
    ''' fields.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same pattern as OfferTermBreakStart: design mode and a missing lookup both give False, and
    ''' otherwise the lookup's OfferDelivery flag is returned.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property [ActivityRate_OfferDelivery] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[OfferDelivery]
            End If

        End Get
    End Property

    ''' <summary>
    ''' User caption first, then the OfferDelivery language string.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_OfferDelivery_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_OfferDelivery", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Shown in all view modes unless user code returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Design mode and a missing lookup both give False, because Return Nothing in a Boolean is
    ''' False. Otherwise the lookup's RequestDeposit flag is returned.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property [ActivityRate_RequestDeposit] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[RequestDeposit]
            End If

        End Get
    End Property

    ''' <summary>
    ''' User caption first, then the RequestDeposit language string.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_RequestDeposit_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_RequestDeposit", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Shown in all view modes unless user code returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Design mode returns 1.0, which the P2 format shows as one hundred percent, giving a visible
    ''' sample. With no lookup, Return Nothing in a Single gives 0, so in Create mode the matching
    ''' Visible property hides the field.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInCentreTuition] As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0!
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[DiscountIfPupilInCentreTuition]
            End If

        End Get
    End Property
    ''' <summary>
    ''' Format P2 multiplies the value by 100 and keeps two decimals in the current culture's
    ''' percent pattern, so under en-US a stored 0.125 shows as 12.50% and 0 shows as 0.00%. The
    ''' value is therefore a fraction: a stored 12.5 would display as 1,250.00%.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInCentreTuition_Formatted] As String
        Get
            Dim _Result As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", _Result) Then
                _Result = $"{ActivityRate_DiscountIfPupilInCentreTuition:P2}"
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' User caption first, then the DiscountIfPupilInCentreTuition language string.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInCentreTuition_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Hidden in Create mode while the discount is exactly 0, which includes the case of a missing
    ''' lookup. In all other modes it is shown even at 0, so existing records expose the field
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInCentreTuition_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    If (_ViewMode = ViewModeEnum.Create) Then
                        If ([ActivityRate_DiscountIfPupilInCentreTuition] = 0.0!) Then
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
    ''' Same as the centre-tuition discount: 1.0 in design mode, 0 when the lookup is missing, and
    ''' otherwise the lookup's DiscountIfPupilInDirectSchoolTuition value.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInDirectSchoolTuition] As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0!
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[DiscountIfPupilInDirectSchoolTuition]
            End If

        End Get
    End Property
    ''' <summary>
    ''' P2 percent text, so a stored 0.05 reads as 5.00% under en-US, unless the user hook supplies
    ''' its own text.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted] As String
        Get
            Dim _Result As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", _Result) Then
                _Result = $"{ActivityRate_DiscountIfPupilInDirectSchoolTuition:P2}"
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property [ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Create mode hides a zero discount, and other modes always show it, as for the centre-tuition
    ''' discount.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    If (_ViewMode = ViewModeEnum.Create) Then
                        If ([ActivityRate_DiscountIfPupilInDirectSchoolTuition] = 0.0!) Then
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
    ''' Same read pattern as the other discounts, taking the lookup's
    ''' DiscountIfPupilInIndirectSchoolTuition value.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInIndirectSchoolTuition] As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0!
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[DiscountIfPupilInIndirectSchoolTuition]
            End If

        End Get
    End Property
    ''' <summary>
    ''' P2 percent text unless UserGetFormattedValue returns True with its own text.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted] As String
        Get
            Dim _Result As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", _Result) Then
                _Result = $"{ActivityRate_DiscountIfPupilInIndirectSchoolTuition:P2}"
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property [ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Hidden only in Create mode while the value is 0, or when user code hides it.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    If (_ViewMode = ViewModeEnum.Create) Then
                        If ([ActivityRate_DiscountIfPupilInIndirectSchoolTuition] = 0.0!) Then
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
    ''' Same read pattern as the other discounts, taking the lookup's DiscountIfPupilInGroup value,
    ''' with 0 when no lookup is present.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInGroup] As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0!
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[DiscountIfPupilInGroup]
            End If

        End Get
    End Property
    ''' <summary>
    ''' P2 percent text, so a stored 0.1 reads as 10.00% under en-US.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInGroup_Formatted] As String
        Get
            Dim _Result As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", _Result) Then
                _Result = $"{ActivityRate_DiscountIfPupilInGroup:P2}"
            End If
            Return _Result
        End Get
    End Property

    Public ReadOnly Property [ActivityRate_DiscountIfPupilInGroup_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Create mode hides a zero group discount, and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_DiscountIfPupilInGroup_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    If (_ViewMode = ViewModeEnum.Create) Then
                        If ([ActivityRate_DiscountIfPupilInGroup] = 0.0!) Then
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
    ''' A one-letter billing code, for which design mode shows D. A missing lookup gives Nothing,
    ''' which the Formatted and Visible properties treat as empty.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property [ActivityRate_BillingMethod] As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            End If
            Dim _Result = [ActivityRate_ActivityRateLK]
            If (_Result Is Nothing) Then
                Return Nothing
            Else
                Return _Result.[BillingMethod]
            End If

        End Get
    End Property
    ''' <summary>
    ''' Maps D to Diary and S to Schedule. Nothing or any other code gives an empty string rather
    ''' than the raw letter.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_BillingMethod_Formatted] As String
        Get
            Dim _Result As String = ""
            If Not UserGetFormattedValue("ActivityRate_BillingMethod", _Result) Then
                If ActivityRate_BillingMethod Is Nothing Then
                    _Result = ""
                Else
                    Select Case ActivityRate_BillingMethod
                        Case "D"
                            _Result = "Diary"
                        Case "S"
                            _Result = "Schedule"
                        Case Else
                            _Result = ""
                    End Select
                End If
            End If
            Return _Result
        End Get
    End Property

    ''' <summary>
    ''' User caption first, then the BillingMethod language string.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_BillingMethod_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_BillingMethod", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' As with FreePeriods, Create mode hides an empty or Nothing code through VB's string
    ''' equality, and other modes always show the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    If (_ViewMode = ViewModeEnum.Create) Then
                        If ([ActivityRate_BillingMethod] = "") Then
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
    ''' Per-option visibility that is shown unless user code hides it. Unlike the field itself, it
    ''' does not depend on Create mode or on the current code.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_BillingMethod_Diary_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Same rule as the Diary option, keyed on ActivityRate_BillingMethod_Schedule.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_BillingMethod_Schedule_Visible] As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Archive has only a caption and a visibility flag. The caption follows the usual order of
    ''' user hook first, then language string.
    ''' </summary>
    Public ReadOnly Property [ActivityRate_Archive_Label] As String
        Get
            Dim sReturn As String = ""
            If (Not Me.UserGetLabelDsc("ActivityRate_Archive", sReturn)) Then
                sReturn = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return sReturn
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless user code returns Hide or an unlisted value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim _ViewMode = ViewMode
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' An auto-property, so setting it raises no PropertyChanged and bound controls do not refresh
    ''' on the change.
    ''' </summary>
    Public Property PupilActivitiesLoaded As Boolean

    ''' <summary>
    ''' Resolved on every read by climbing through ActivityPlanViewModelCollection, which itself
    ''' climbs through ActivityPlanViewModel. A Nothing at any step throws NullReferenceException
    ''' rather than returning Nothing.
    ''' </summary>
    Public ReadOnly Property [EditDiaryInfoViewModel] As EditDiaryInfoViewModel
        Get
            Return Me.ActivityPlanViewModelCollection.[EditDiaryInfoViewModel]
        End Get
    End Property


    ''' <summary>
    ''' Reads the owning plan from this year's ParentCollection fresh on each access, with no
    ''' caching.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModel As ActivityPlanViewModel
        Get
            Return Me.ParentCollection.[ActivityPlanViewModel]
        End Get
    End Property


    ''' <summary>
    ''' Two levels up: the plan's ParentCollection is the plan collection, which holds the diary
    ''' collection that SelectedDiaryTermSummaryViewModel updates.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            Return Me.ActivityPlanViewModel.[ParentCollection]
        End Get
    End Property

    ''' <summary>
    ''' Backed by m_DiaryItemsLoaded. PropertyChanged is raised with the explicit name only when
    ''' ChangePropertyValue returns True.
    ''' </summary>
    Public Property DiaryItemsLoaded As Boolean
        Get
            Return m_DiaryItemsLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_DiaryItemsLoaded, value, "") Then
                Me.RaisePropertyChanged("DiaryItemsLoaded")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Identifies that the diary data is currently being loaded.
    ''' </summary>
    ''' <remarks>This is so we don;t try to load the data it wasn't loaded and we don;t repeatedly attempt to load in the middle of a load.</remarks>
    Public Property DiaryItemsLoading As Boolean

    ''' <summary>
    ''' A separate flag from DiaryItemsLoaded and DiaryItemsLoading, set independently, using the
    ''' same notify-on-change setter.
    ''' </summary>
    Public Property DiaryModelsLoaded As Boolean
        Get
            Return m_DiaryModelsLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_DiaryModelsLoaded, value, "") Then
                Me.RaisePropertyChanged("DiaryModelsLoaded")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing rather than an empty sequence when no list is held, so callers must test for
    ''' it. Otherwise each read builds a new deferred OrderBy query, ascending by FromDate and
    ''' stable for equal dates, which runs against the list's contents at enumeration time.
    ''' </summary>
    Public ReadOnly Property DiaryTermSummaryViewModelList As IEnumerable(Of DiaryTermSummaryViewModel)
        Get
            If Me.m_DiaryTermSummaryViewModelList Is Nothing Then
                Return Nothing
            Else
                Return Me.m_DiaryTermSummaryViewModelList.OrderBy(Function(x) x.FromDate)
            End If
        End Get
    End Property

    Public Property SelectedDiaryTermSummaryViewModel As DiaryTermSummaryViewModel
        Get
            Return m_SelectedDiaryTermSummaryViewModel
        End Get
        Set(value As DiaryTermSummaryViewModel)
            ' After notifying, the setter pushes the chosen term's AcademicYearTerm into the diary
            ' collection's CurrentAcademicTerm. The comparison is lifted over nullables: when no
            ' term is current, the assignment always runs. When a term is current and value is
            ' Nothing, <> yields Nothing, which If reads as False, so the current term is kept.
            If Me.ChangePropertyValue(Of DiaryTermSummaryViewModel)(m_SelectedDiaryTermSummaryViewModel, value, "") Then
                Me.RaisePropertyChanged("SelectedDiaryTermSummaryViewModel")

                'Set the current diary term in the diaryy collection so the diary moves to the selected term
                If Not Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.CurrentAcademicTerm.HasValue OrElse Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.CurrentAcademicTerm <> value?.AcademicYearTerm Then Me.ActivityPlanViewModelCollection.DiaryViewModelCollection.CurrentAcademicTerm = value?.AcademicYearTerm
            End If
        End Set
    End Property

    ''' <summary>
    ''' The session counts are plain integers with the notify-on-change setter. These setters
    ''' enforce no relation among the scheduled, delivered, undelivered and remaining counts.
    ''' </summary>
    Public Property ScheduledSessionCount As Integer
        Get
            Return m_ScheduledSessionCount
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_ScheduledSessionCount, value, "") Then
                Me.RaisePropertyChanged("ScheduledSessionCount")
            End If
        End Set
    End Property

    Public Property DeliveredSessionCount As Integer
        Get
            Return m_DeliveredSessionCount
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_DeliveredSessionCount, value, "") Then
                Me.RaisePropertyChanged("DeliveredSessionCount")
            End If
        End Set
    End Property

    Public Property UndeliveredSessionCount As Integer
        Get
            Return m_UndeliveredSessionCount
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_UndeliveredSessionCount, value, "") Then
                Me.RaisePropertyChanged("UndeliveredSessionCount")
            End If
        End Set
    End Property

    Public Property RemainingSessionCount As Integer
        Get
            Return m_RemainingSessionCount
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_RemainingSessionCount, value, "") Then
                Me.RaisePropertyChanged("RemainingSessionCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The attendance counts follow the same pattern. The setters do no range checks, so negative
    ''' numbers are stored as given.
    ''' </summary>
    Public Property ExpectedAttendance As Integer
        Get
            Return m_ExpectedAttendance
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_ExpectedAttendance, value, "") Then
                Me.RaisePropertyChanged("ExpectedAttendance")
            End If
        End Set
    End Property

    Public Property ActualAttendance As Integer
        Get
            Return m_ActualAttendance
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_ActualAttendance, value, "") Then
                Me.RaisePropertyChanged("ActualAttendance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Chart data is replaced as a whole object, and PropertyChanged fires only when
    ''' ChangePropertyValue accepts the new reference. Edits inside an existing ChartDataViewModel
    ''' are therefore not signalled by this property.
    ''' </summary>
    Public Property DeliveryChart As ChartDataViewModel
        Get
            Return m_DeliveryChart
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(Of ChartDataViewModel)(m_DeliveryChart, value, "") Then
                Me.RaisePropertyChanged("DeliveryChart")
            End If
        End Set
    End Property

    Public Property AttendanceChart As ChartDataViewModel
        Get
            Return m_AttendanceChart
        End Get
        Set(value As ChartDataViewModel)
            If Me.ChangePropertyValue(Of ChartDataViewModel)(m_AttendanceChart, value, "") Then
                Me.RaisePropertyChanged("AttendanceChart")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored with the same notify pattern. This property only holds the flag and starts no
    ''' calculation itself.
    ''' </summary>
    Public Property CalculationRequired As Boolean
        Get
            Return m_CalculationRequired
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_CalculationRequired, value, "") Then
                Me.RaisePropertyChanged("CalculationRequired")
            End If
        End Set
    End Property


    ''' <summary>
    ''' VenueDiaryLoaded, TeacherDiaryLoaded and PupilDiaryLoaded are auto-properties, so unlike
    ''' DiaryItemsLoaded their changes raise no PropertyChanged.
    ''' </summary>
    Public Property VenueDiaryLoaded As Boolean

    Public Property TeacherDiaryLoaded As Boolean

    Public Property PupilDiaryLoaded As Boolean
#End Region

#Region "Calculated Properties"

    ''' <summary>
    ''' Sums the six term costs as Decimal on each read; for example, 120.50 + 80 + 0 + 0 + 0 + 0
    ''' gives 200.50. It has no backing field, so it raises no PropertyChanged of its own when a
    ''' term cost changes.
    ''' </summary>
    Public ReadOnly Property TotalCost As Decimal
        Get
            Return Me.Term1Cost + Me.Term2Cost + Me.Term3Cost + Me.Term4Cost + Me.Term5Cost + Me.Term6Cost
        End Get

    End Property

    ''' <summary>
    ''' True only when the owning plan's ServiceType_ServiceTypeCategory equals 10 or 15, and every
    ''' other value hides the total. Unlike the rate fields, UserCodeCheckVisibility is not
    ''' consulted.
    ''' </summary>
    Public ReadOnly Property TotalCost_Visible As Boolean
        Get
            Return Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 10 OrElse Me.ActivityPlanViewModel.ServiceType_ServiceTypeCategory = 15
        End Get
    End Property

    ''' <summary>
    ''' Fixed English text that does not go through UserGetLabelDsc or XperiosLanguage as the other
    ''' captions do.
    ''' </summary>
    Public ReadOnly Property TotalCost_Label() As String
        Get
            Return "Total Cost"
        End Get
    End Property
#End Region


End Class
