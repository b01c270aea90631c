' Exposes read-only fields of an activity-rate lookup record and two bursary lookup records on the
' view model. Each field comes as a group of sibling properties: the raw value, sometimes a
' _Formatted string, a _Label and a _Visible flag. Raw values are read from
' ActivityRate_ActivityRateLK, Bursary1_BursaryLK or Bursary2_BursaryLK through null-conditional
' access, so a missing record yields zero, False or Nothing. Bootstrapper.IsDesignMode swaps in
' fixed sample values instead. Formatting, labels and visibility each ask a user hook first
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility), keyed by the property name.
' Built-in text, XperiosLanguage strings or ViewMode rules are used only when the hook returns
' False or Notspecified.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

    ''' <summary>
    ''' The attribute tags the property with the table and column strings it mirrors; the same
    ''' tagging pattern repeats for every raw-value property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            ' The design-time sample is 1 rather than 0, so the Browse-mode visibility rule below
            ' still shows the field in a designer. At run time, a missing lookup record makes ?.
            ' produce Nothing, which the inner If turns into 0.
            Return If(Bootstrapper.IsDesignMode, 1, If(ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils, 0))
        End Get
    End Property
    ''' <summary>
    ''' The label is resolved on every read, so a change in the user hook or in the language strings
    ''' shows up the next time the binding re-reads it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim lLabel As String = ""
            ' NameOf keeps the hook key in step with the property name if the property is renamed.
            ' When the hook returns True, whatever it left in lLabel is returned unchanged,
            ' including an empty string.
            If UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand1Pupils), lLabel) = False Then
                ' This line is reached only when the hook declines. It looks up the
                ' "ContactTimeBand1Pupils" language key and passes "Pupil Number Band" as the
                ' fallback text.
                lLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If
            Return lLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in layers: an explicit Hide or Show from the user hook wins, and only
    ''' Notspecified falls through to the ViewMode rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand1Pupils))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                ' Only Browse mode depends on the value; every other ViewMode shows the field
                ' whatever it holds.
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' In Browse, a zero count hides the field. That includes the case
                            ' where the lookup record is missing, because the getter then returns
                            ' 0.
                            If ActivityRate_ContactTimeBand1Pupils = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' This line is reached only when the hook returns a value other than the three handled
            ' cases, and it defaults to hidden.
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            ' The design-time literal 1 is widened to Single. A missing record gives 0.0F through
            ' the coalesce.
            Return If(Bootstrapper.IsDesignMode, 1, If(ActivityRate_ActivityRateLK?.ContactTimeBand1Duration, 0.0F))
        End Get
    End Property
    ''' <summary>
    ''' The built-in formatting is used only when UserGetFormattedValue returns False; otherwise the
    ''' hook's text in lFormatted is returned as is.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_ContactTimeBand1Duration), lFormatted) = False Then
                ' The "{0}" format uses the current culture's default Single text with no fixed
                ' decimals. For example, 1.5 gives "1.5" under an English culture and "1,5" under
                ' one that uses a decimal comma.
                lFormatted = String.Format("{0}", ActivityRate_ContactTimeBand1Duration)
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand1Duration), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand1Duration))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' The test compares a Single with the integer literal 0, so only an
                            ' exact 0.0 hides the field in Browse. A tiny value such as 0.01 still
                            ' shows.
                            If ActivityRate_ContactTimeBand1Duration = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            ' Band 2 reads its own column but otherwise follows Band 1 exactly, including the 1
            ' design-time sample and the 0.0F fallback.
            Return If(Bootstrapper.IsDesignMode, 1, If(ActivityRate_ActivityRateLK?.ContactTimeBand2Duration, 0.0F))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_ContactTimeBand2Duration), lFormatted) = False Then
                lFormatted = String.Format("{0}", ActivityRate_ContactTimeBand2Duration)
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand2Duration), lLabel) = False Then
                ' The "ContactTimeBand2Duration" language key has its own fallback text, "Band 2
                ' Duration", so its label stays distinct from Band 1's.
                lLabel = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand2Duration))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            If ActivityRate_ContactTimeBand2Duration = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' For Boolean fields there is no _Formatted property; the raw True or False is bound directly.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            ' Both design mode and a missing lookup record give False, so a designer shows this
            ' flag unset.
            Return If(Bootstrapper.IsDesignMode, False, If(ActivityRate_ActivityRateLK?.OfferInstallments, False))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_OfferInstallments), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferInstallments))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so under Notspecified the flag is shown
                    ' in every ViewMode, Browse included. A False value therefore does not hide it
                    ' the way zero hides numeric fields.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes decoded in the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' There is no coalesce here, so a missing lookup record returns Nothing rather than an
            ' empty string. The design-time sample "A" decodes to "Academic Year".
            Return If(Bootstrapper.IsDesignMode, "A", ActivityRate_ActivityRateLK?.FreePeriods)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_FreePeriods), lFormatted) = False Then
                ' Each known one-letter code maps to fixed English text; these strings are not
                ' passed through XperiosLanguage the way labels are.
                Select Case ActivityRate_FreePeriods
                    ' VB string comparison treats Nothing and "" as equal, so this case catches
                    ' both a missing record and an empty code.
                    Case Nothing
                        lFormatted = ""
                    Case "A"
                        lFormatted = "Academic Year"
                    Case "N"
                        lFormatted = "None"
                    Case "T"
                        lFormatted = "Term"
                    Case "Y"
                        lFormatted = "Year"
                    ' Any unrecognised code, including a lowercase letter such as "a", formats to
                    ' an empty string rather than echoing the raw value.
                    Case Else
                        lFormatted = ""
                End Select
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_FreePeriods), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreePeriods))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' The = comparison with "" is also True when the value is Nothing, so
                            ' Browse hides the field both for an empty code and for a missing
                            ' lookup record.
                            If ActivityRate_FreePeriods = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' There is one visibility flag per FreePeriods code (A, N, T, Y), so the user hook can hide
    ''' individual choices. No matching raw-value property exists, so the key is a string literal.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            ' The literal must match the key the user hook expects. NameOf cannot be used because
            ' no property carries this name.
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Unlike field visibility, an option's visibility ignores ViewMode and the
                    ' current value; it is shown unless the hook says Hide.
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            ' A missing record and design mode both give False, the same as OfferInstallments.
            Return If(Bootstrapper.IsDesignMode, False, If(ActivityRate_ActivityRateLK?.OfferTermBreakStart, False))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_OfferTermBreakStart), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferTermBreakStart))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' As with the other Boolean flags, ViewMode has no effect under Notspecified,
                    ' and the flag shows in Browse even when False.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            ' The null-conditional read returns a nullable Boolean, which the inner If collapses
            ' to False when the record is absent.
            Return If(Bootstrapper.IsDesignMode, False, If(ActivityRate_ActivityRateLK?.OfferDelivery, False))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_OfferDelivery), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferDelivery))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' OfferDelivery follows the same always-shown rule under Notspecified.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            ' RequestDeposit reads straight from the lookup record with the same False fallbacks.
            Return If(Bootstrapper.IsDesignMode, False, If(ActivityRate_ActivityRateLK?.RequestDeposit, False))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_RequestDeposit), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_RequestDeposit))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' With only Case Else, the ViewMode value is never consulted for this flag.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The discount is held as a Single and shown as a percentage by the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            ' The design-time sample 1 formats as 100.00%. A missing record gives 0.0F, which
            ' Browse mode hides.
            Return If(Bootstrapper.IsDesignMode, 1, If(ActivityRate_ActivityRateLK?.DiscountIfPupilInCentreTuition, 0.0F))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), lFormatted) = False Then
                ' "P2" multiplies by 100 and shows two decimals in the current culture's percent
                ' pattern. For example, 0.15 becomes "15.00%" under en-US, so the stored value is
                ' a fraction, not a whole-number percent.
                lFormatted = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInCentreTuition)
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInCentreTuition), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInCentreTuition))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' An exactly zero discount is hidden in Browse, so a record with no
                            ' discount shows nothing rather than "0.00%".
                            If ActivityRate_DiscountIfPupilInCentreTuition = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            ' This getter has the same fallbacks as the in-centre discount: 1 in design mode and
            ' 0.0F when the record is missing.
            Return If(Bootstrapper.IsDesignMode, 1, If(ActivityRate_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition, 0.0F))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), lFormatted) = False Then
                ' This uses the same fraction-to-percent formatting, so 0.05 shows as "5.00%"
                ' under en-US.
                lFormatted = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInDirectSchoolTuition))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            If ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            ' The indirect-school discount repeats the same pattern against its own column.
            Return If(Bootstrapper.IsDesignMode, 1, If(ActivityRate_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition, 0.0F))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), lFormatted) = False Then
                lFormatted = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInIndirectSchoolTuition))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            If ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            ' The group discount repeats the same pattern; its _Formatted, _Label and _Visible
            ' siblings key on this property's name.
            Return If(Bootstrapper.IsDesignMode, 1, If(ActivityRate_ActivityRateLK?.DiscountIfPupilInGroup, 0.0F))
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_DiscountIfPupilInGroup), lFormatted) = False Then
                ' A value of 0.125 rounds to "12.50%" under en-US, since P2 keeps two decimal
                ' places.
                lFormatted = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInGroup)
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_DiscountIfPupilInGroup), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_DiscountIfPupilInGroup))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            If ActivityRate_DiscountIfPupilInGroup = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The single-letter BillingMethod code is decoded to text by the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            ' The design-time sample "D" decodes to "Diary". At run time a missing record returns
            ' Nothing, not "".
            Return If(Bootstrapper.IsDesignMode, "D", ActivityRate_ActivityRateLK?.BillingMethod)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim lFormatted As String = ""
            If UserGetFormattedValue(NameOf(ActivityRate_BillingMethod), lFormatted) = False Then
                ' Only "D" and "S" map to text; Nothing, "" and any other code all format as an
                ' empty string.
                Select Case ActivityRate_BillingMethod
                    Case Nothing
                        lFormatted = ""
                    Case "D"
                        lFormatted = "Diary"
                    Case "S"
                        lFormatted = "Schedule"
                    Case Else
                        lFormatted = ""
                End Select
            End If
            Return lFormatted
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc(NameOf(ActivityRate_BillingMethod), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_BillingMethod))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' Nothing also compares equal to "" here, so a missing lookup record
                            ' is hidden in Browse just like an empty code.
                            If ActivityRate_BillingMethod = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' These per-option flags (Diary, Schedule) let the user hook hide a single billing choice.
    ''' Under Notspecified they are always shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            ' The string key must match the name the user hook uses for the Schedule option.
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive has a label and visibility but no raw-value property here, so both use the literal
    ''' key "ActivityRate_Archive" instead of NameOf.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim lLabel As String = ""
            If UserGetLabelDsc("ActivityRate_Archive", lLabel) = False Then
                ' The language key "Archive" is shared with Bursary1_Archive_Label, so both
                ' default to the same text unless the hook supplies a per-property label.
                lLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Archive is always shown under Notspecified, whatever the ViewMode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bursary1 and Bursary2 both tag the same table and column. They differ only in which lookup
    ''' record they read and in the property names used as hook keys.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            ' The non-empty design-time placeholder keeps the field visible in Browse within a
            ' designer. At run time, a missing Bursary1_BursaryLK record returns Nothing.
            Return If(Bootstrapper.IsDesignMode, "(BursaryDsc Value)", Bursary1_BursaryLK?.BursaryDsc)
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim lLabel As String = ""
            ' The language key "BursaryDsc" is shared by both bursary labels, so they show the
            ' same default "Bursary" text. Only the hook, keyed by the distinct property names,
            ' can tell them apart.
            If UserGetLabelDsc(NameOf(Bursary1_BursaryDsc), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Bursary1_BursaryDsc))
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Browse
                            ' The comparison with "" is True for both an empty description and
                            ' Nothing, so Browse hides the field when Bursary1 has no record.
                            If Bursary1_BursaryDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim lLabel As String = ""
            ' This uses a literal key, as with ActivityRate_Archive, because no Bursary1_Archive
            ' value property exists.
            If UserGetLabelDsc("Bursary1_Archive", lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return lLabel
        End Get
    End Property
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            ' Under Notspecified, Bursary1's archive control is shown in every ViewMode.
            Select Case UserCodeCheckVisibility("Bursary1_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            ' The getter reads from Bursary2_BursaryLK and is otherwise identical to
            ' Bursary1_BursaryDsc, including the design-time placeholder and the Nothing result
            ' when the record is missing.
            Return If(Bootstrapper.IsDesignMode, "(BursaryDsc Value)", Bursary2_BursaryLK?.BursaryDsc)
        End Get
    End Property
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim lLabel As String = ""
            ' Bursary2 shares the "BursaryDsc" language key, so its default label matches
            ' Bursary1's unless the hook overrides it for this property name.
            If UserGetLabelDsc(NameOf(Bursary2_BursaryDsc), lLabel) = False Then
                lLabel = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End If
            Return lLabel
        End Get
    End Property

End Class
