' Exposes fields of an activity-rate record to the view as read-only properties, each paired with
' companions that give a caption, a visibility flag and, for some fields, display text. The
' TuitionActivityRate_ properties read from the LKActivityRateViewModel held in
' TuitionActivityRate_ActivityRateLK, and the HireActivityRate_ properties read from
' HireActivityRate_ActivityRateLK. Both lookups are read through those properties on every get,
' and this class keeps no copy of their values. Label, Formatted and Visible getters first ask a
' user-customisation hook (UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility) and
' use built-in text or rules only when the hook gives no answer. In AddNew mode several Visible
' getters call their own value getter, so their result follows whichever lookup is current at that
' moment.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel
#Region "[ PROPERTY ]"

#Region "[ FREE PERIODS ]"

    ''' <summary>
    ''' Visibility of the free-periods year field, decided only by the user override for key
    ''' "TuitionActivityRate_FreePeriods_Year"; it has no per-mode rule, so with no override it
    ''' shows.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_FreePeriods_Year_Visible() As Boolean
        Get
            ' The override key is the property name without the _Visible suffix. The Visible
            ' getters in this file all follow the same pattern: Hide gives False, Show gives True,
            ' Notspecified applies the default rule, and any other enum value gives False.
            Select Case UserCodeCheckVisibility("TuitionActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means no user rule exists for this key, so the built-in default
                ' applies, and here that default is visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any value outside the three handled members hides the field, so a new enum
                ' member would hide it until it is handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Boolean flag read from the tuition lookup; the attribute ties it to column
    ''' OfferTermBreakStart of tblActivityRate.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property TuitionActivityRate_OfferTermBreakStart() As Boolean
        Get
            ' In the designer no lookup exists, so each value getter returns a sample value first
            ' and never touches TuitionActivityRate_ActivityRateLK or
            ' HireActivityRate_ActivityRateLK there.
            If Bootstrapper.IsDesignMode Then
                ' Nothing in a Boolean getter converts to False, so the designer shows this flag
                ' unticked.
                Return Nothing
            End If


            ' The lookup is read once into a local so the null check and the field read use the
            ' same instance.
            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' With no lookup selected the flag reads as False, because Nothing converts to the
            ' Boolean default.
            If vo Is Nothing Then Return Nothing

            Return vo.OfferTermBreakStart
        End Get
    End Property

    ''' <summary>
    ''' Caption for the field. A user-defined caption returned through the ByRef result wins;
    ''' otherwise the language table is asked with the bare column name as key and the English text
    ''' as fallback.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_OfferTermBreakStart_Label() As String
        Get
            Dim result = ""
            ' result is filled by the hook only when it returns True; on False the initial "" is
            ' discarded and the language lookup runs.
            If UserGetLabelDsc("TuitionActivityRate_OfferTermBreakStart", result) Then
                Return result
            End If
            ' The key "OfferTermBreakStart" carries no TuitionActivityRate_ prefix, so any other
            ' field sharing that column name would share its translation.
            Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the term-break flag; the user override decides first, and with none the field
    ''' shows in every mode.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_OfferTermBreakStart_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Each mode branch here is empty, so every ViewMode falls through to Return
                    ' True; a mode-specific rule for this field would go inside its Case.
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    ' Reached from Notspecified whatever the ViewMode, including modes not listed
                    ' above.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the tuition lookup for column OfferDelivery; design mode and a missing
    ''' lookup both yield False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property TuitionActivityRate_OfferDelivery() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If


            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' A missing lookup gives False, which the view cannot tell apart from a stored False.
            If vo Is Nothing Then Return Nothing

            Return vo.OfferDelivery
        End Get
    End Property

    ''' <summary>
    ''' Caption with the user override first and the language string keyed "OfferDelivery" as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_OfferDelivery_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_OfferDelivery", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the delivery flag; with no user rule it shows in all modes, because the mode
    ''' branches are empty.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_OfferDelivery_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag from the tuition lookup for column RequestDeposit, read the same way as the two
    ''' flags above it.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property TuitionActivityRate_RequestDeposit() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return Nothing
            End If


            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' A missing lookup reads as False rather than raising an error.
            If vo Is Nothing Then Return Nothing

            Return vo.RequestDeposit
        End Get
    End Property

    ''' <summary>
    ''' Caption resolved through the user override, then the language string "RequestDeposit".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_RequestDeposit_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_RequestDeposit", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the deposit flag; a user Hide or Show decides it, and otherwise it is shown.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_RequestDeposit_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount rate as a Single taken from the tuition lookup. The _Formatted companion treats it
    ''' as a fraction, so 0.1 means ten percent.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInCentreTuition() As Single
        Get
            ' The design-time sample 1 is non-zero, so the AddNew zero check below does not hide
            ' the field in the designer, and the formatter shows it as 100.00%.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If


            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' Nothing in a Single getter yields 0, so a missing lookup looks exactly like a zero
            ' discount to the Visible and Formatted getters.
            If vo Is Nothing Then Return Nothing

            Return vo.DiscountIfPupilInCentreTuition
        End Get
    End Property

    ''' <summary>
    ''' Display text for the discount. A user-supplied formatted value wins; otherwise the value is
    ''' shown as a percentage.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInCentreTuition_Formatted() As String
        Get
            Dim result = ""
            ' The hook receives the value property's name, not the _Formatted name, so one
            ' override key covers the field.
            If UserGetFormattedValue("TuitionActivityRate_DiscountIfPupilInCentreTuition", result) Then
                Return result
            End If
            ' {0:P2} multiplies by 100 and keeps two decimals, so a stored 0.125 becomes 12.50%
            ' (symbol and spacing follow the current culture), and a missing lookup shows 0.00%.
            Return String.Format("{0:P2}", TuitionActivityRate_DiscountIfPupilInCentreTuition)
        End Get
    End Property

    ''' <summary>
    ''' Caption with the user override first, then the language key
    ''' "DiscountIfPupilInCentreTuition".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInCentreTuition_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_DiscountIfPupilInCentreTuition", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the centre-tuition discount. With no user rule, the AddNew form hides it while
    ''' the discount is zero; Edit and View still show a zero discount.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInCentreTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_DiscountIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' Worked case: ViewMode is AddNew and no lookup is set, so the getter
                            ' returns 0 and the field is hidden; once a lookup with 0.05 is
                            ' chosen, the same check falls through to True.
                            If TuitionActivityRate_DiscountIfPupilInCentreTuition = 0 Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount for direct school tuition from the tuition lookup; it uses the same design sample,
    ''' null handling and fraction convention as the centre-tuition discount.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-zero sample keeps the field visible under the AddNew rule while designing.
                Return 1
            End If


            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' A missing lookup gives 0, which both hides the field in AddNew and formats as 0.00%.
            If vo Is Nothing Then Return Nothing

            Return vo.DiscountIfPupilInDirectSchoolTuition
        End Get
    End Property

    ''' <summary>
    ''' User formatting first; otherwise a P2 percentage of the stored fraction.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted() As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition", result) Then
                Return result
            End If
            ' For example, 0.2 is shown as 20.00%, with the exact symbol placement set by the
            ' current culture.
            Return String.Format("{0:P2}", TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition)
        End Get
    End Property

    ''' <summary>
    ''' Caption resolved through the user override, then the language key
    ''' "DiscountIfPupilInDirectSchoolTuition".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the direct-school discount: a user rule wins; otherwise it is hidden only
    ''' when adding with a zero value.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' The comparison is an exact Single equality with 0, so a tiny
                            ' non-zero rate such as 0.001 keeps the field visible.
                            If TuitionActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Discount for indirect school tuition from the tuition lookup, following the same pattern as
    ''' the other discount fields.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If


            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' With no lookup the getter yields 0.
            If vo Is Nothing Then Return Nothing

            Return vo.DiscountIfPupilInIndirectSchoolTuition
        End Get
    End Property

    ''' <summary>
    ''' User-formatted text if the hook supplies it; otherwise the P2 percentage.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted() As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition", result) Then
                Return result
            End If
            Return String.Format("{0:P2}", TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition)
        End Get
    End Property

    ''' <summary>
    ''' Caption with the user override, then the language key
    ''' "DiscountIfPupilInIndirectSchoolTuition".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the indirect-school discount; the user rule decides first, and otherwise a
    ''' zero value hides it in AddNew only.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' A zero value, or no lookup at all, hides this discount on a new
                            ' record.
                            If TuitionActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Group discount from the tuition lookup, read with the same null and design-mode handling as
    ''' the other discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInGroup() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If


            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' A missing lookup reads as 0.
            If vo Is Nothing Then Return Nothing

            Return vo.DiscountIfPupilInGroup
        End Get
    End Property

    ''' <summary>
    ''' Percentage text for the group discount unless the user hook formats it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInGroup_Formatted() As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TuitionActivityRate_DiscountIfPupilInGroup", result) Then
                Return result
            End If
            Return String.Format("{0:P2}", TuitionActivityRate_DiscountIfPupilInGroup)
        End Get
    End Property

    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInGroup_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_DiscountIfPupilInGroup", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the group discount; with no user rule it is hidden in AddNew while the value
    ''' is zero.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_DiscountIfPupilInGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_DiscountIfPupilInGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' In Edit and View this check is skipped, so an existing record still
                            ' shows a zero group discount.
                            If TuitionActivityRate_DiscountIfPupilInGroup = 0 Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character billing-method code from the tuition lookup, limited by the attribute to
    ''' length 1; the _Formatted companion gives its name.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property TuitionActivityRate_BillingMethod() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample "D" maps to "Diary" in the formatter and is non-empty, so the
                ' field stays visible under the AddNew rule.
                Return "D"
            End If


            Dim vo As LKActivityRateViewModel = Me.TuitionActivityRate_ActivityRateLK

            ' Unlike the Single getters, this returns a null reference when no lookup is set, and
            ' the callers below guard against that.
            If vo Is Nothing Then Return Nothing

            Return vo.BillingMethod
        End Get
    End Property

    ''' <summary>
    ''' Turns the billing-method code into a readable name, unless the user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_BillingMethod_Formatted() As String
        Get
            Dim result = ""
            If UserGetFormattedValue("TuitionActivityRate_BillingMethod", result) Then
                Return result
            End If
            ' A null code gives empty text straight away. The getter is evaluated again in the
            ' Select Case below, so it runs twice per call.
            If TuitionActivityRate_BillingMethod Is Nothing Then Return ""
            ' Codes map to fixed English names that are not passed through XperiosLanguage, unlike
            ' the captions: "D" gives "Diary" and "S" gives "Schedule".
            Select Case TuitionActivityRate_BillingMethod
                Case "D"
                    Return "Diary"
                Case "S"
                    Return "Schedule"
                ' Unrecognised codes and "" give empty text rather than the raw code.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption with the user override first, then the language key "BillingMethod".
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_BillingMethod_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_BillingMethod", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the billing-method field: the user rule wins; otherwise it is hidden in AddNew
    ''' while the code is empty or null.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_BillingMethod_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' In VB string comparison, Nothing equals "", so both a missing lookup
                            ' and an empty code hide the field on a new record.
                            If TuitionActivityRate_BillingMethod = "" Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Diary option of the billing method, controlled only by the user rule for
    ''' this option key; it shows by default and ignores ViewMode and the current code.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_BillingMethod_Diary_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_BillingMethod_Diary")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Schedule option, with the same rules as the Diary option: the user rule
    ''' decides, and otherwise it shows.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_BillingMethod_Schedule_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_BillingMethod_Schedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Caption for the Archive field, keyed "TuitionActivityRate_Archive" for user overrides and
    ''' "Archive" for the language lookup.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_Archive_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("TuitionActivityRate_Archive", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the Archive field; the mode branches are empty, so with no user rule it shows
    ''' in every mode.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Description text from the hire lookup (HireActivityRate_ActivityRateLK), not the tuition
    ''' one, limited by the attribute to 500 characters.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property HireActivityRate_ActivityRateDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' A recognisable placeholder string lets the designer show where the description
                ' will appear.
                Return "(ActivityRateDsc Value)"
            End If


            ' This is a separate lookup property from the tuition lookup, so the Hire and Tuition
            ' fields can come from two different rate records.
            Dim vo As LKActivityRateViewModel = Me.HireActivityRate_ActivityRateLK

            ' Returns a null reference when no hire rate is selected.
            If vo Is Nothing Then Return Nothing

            Return vo.ActivityRateDsc
        End Get
    End Property

    ''' <summary>
    ''' Caption for the hire-rate description, with the user override first.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateDsc_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireActivityRate_ActivityRateDsc", result) Then
                Return result
            End If
            ' The language key is the column name, but its English fallback is "Activity Rate"
            ' rather than the spaced column name.
            Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the hire-rate description; with no user rule it is hidden in AddNew while the
    ''' description is empty or null.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' Nothing compares equal to "", so no selected hire rate also hides
                            ' the field when adding.
                            If HireActivityRate_ActivityRateDsc = "" Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character rate-type code from the hire lookup; the _Formatted companion names it.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property HireActivityRate_ActivityRateType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            End If


            ' Read from the hire lookup, so a tuition lookup change does not affect this value.
            Dim vo As LKActivityRateViewModel = Me.HireActivityRate_ActivityRateLK

            If vo Is Nothing Then Return Nothing

            Return vo.ActivityRateType
        End Get
    End Property

    ''' <summary>
    ''' Turns the rate-type code into a fixed English name unless the user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_Formatted() As String
        Get
            Dim result = ""
            If UserGetFormattedValue("HireActivityRate_ActivityRateType", result) Then
                Return result
            End If
            ' A null code, including one from a missing hire lookup, gives empty text.
            If HireActivityRate_ActivityRateType Is Nothing Then Return ""
            ' The code table here is "D" pupil-billed tuition, "G" group membership, "H" hire, "S"
            ' school-billed tuition and "W" school-billed workshop; the design sample "D" shows as
            ' "Pupil Billed Tuition Charge".
            Select Case HireActivityRate_ActivityRateType
                Case "D"
                    Return "Pupil Billed Tuition Charge"
                Case "G"
                    Return "Group Membership Charge"
                Case "H"
                    Return "Hire Charge"
                Case "S"
                    Return "School Billed Tuition Charge"
                Case "W"
                    Return "School Billed Workshop Charge"
                ' Unknown codes give empty text, so an unmapped code shows as blank rather than as
                ' its letter.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption resolved through the user override, then the language key "ActivityRateType".
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireActivityRate_ActivityRateType", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the rate-type field: the user rule wins; otherwise it is hidden in AddNew
    ''' while no type code is present.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' Design mode returns "D", so this check does not hide the field in
                            ' the designer.
                            If HireActivityRate_ActivityRateType = "" Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the rate-type choices. The option key names used by this and the
    ''' following four getters are separate from the single-letter codes; each is controlled only by
    ''' its user rule and shows by default.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_DirectTuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Group-membership option: hidden or shown only by its user rule, and visible when none
    ''' exists.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_GroupMembershipCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Hire-charge option, controlled only by its own user rule key.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Indirect-tuition option; ViewMode and the current code play no part in it.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_IndirectTuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Workshop option, shown unless a user rule hides it.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateType_Workshop_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Single-character charge-basis code from the hire lookup, limited by the attribute to length
    ''' 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample "H" formats as "Charge per Hour" and is non-empty, so it stays
                ' visible under the AddNew rule.
                Return "H"
            End If


            Dim vo As LKActivityRateViewModel = Me.HireActivityRate_ActivityRateLK

            If vo Is Nothing Then Return Nothing

            Return vo.ActivityRateChargeBasis
        End Get
    End Property

    ''' <summary>
    ''' Turns the charge-basis code into a readable name unless the user hook supplies the text.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_Formatted() As String
        Get
            Dim result = ""
            If UserGetFormattedValue("HireActivityRate_ActivityRateChargeBasis", result) Then
                Return result
            End If
            ' A null code from a missing hire lookup gives empty text before the code table is
            ' consulted.
            If HireActivityRate_ActivityRateChargeBasis Is Nothing Then Return ""
            Select Case HireActivityRate_ActivityRateChargeBasis
                Case "H"
                    Return "Charge per Hour"
                Case "M"
                    Return "Monthly"
                Case "P"
                    Return "Provision"
                Case "S"
                    Return "Charge per Session"
                Case "T"
                    Return "Charge per Term"
                Case "Y"
                    Return "Charge per Year/Provision"
                ' The table covers "H", "M", "P", "S", "T" and "Y"; any other code, or "", gives
                ' empty text.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Caption resolved through the user override, then the language key "ActivityRateChargeBasis".
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_Label() As String
        Get
            Dim result = ""
            If UserGetLabelDsc("HireActivityRate_ActivityRateChargeBasis", result) Then
                Return result
            End If
            Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
        End Get
    End Property


    ''' <summary>
    ''' Visibility of the charge-basis field; with no user rule it is hidden only when adding a
    ''' record that has no charge-basis code.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.WindowAction.AddNew
                            ' Nothing equals "" in this comparison, so a missing hire lookup hides
                            ' the field in AddNew as well.
                            If HireActivityRate_ActivityRateChargeBasis = "" Then
                                Return False
                            End If
                        Case TortenixCoreEnums.WindowAction.Edit
                        Case TortenixCoreEnums.WindowAction.View
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Per-option visibility for the hourly choice of the charge basis, controlled only by its user
    ''' rule and visible by default.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_HourlyRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateChargeBasis_HourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Monthly option visibility: the user rule decides, and otherwise it shows.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_Monthly_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateChargeBasis_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Provision option visibility, following the same rule as the other option flags.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_Provision_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateChargeBasis_Provision")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Session-rate option visibility, shown unless a user rule hides it; it does not check
    ''' ViewMode or the current code.
    ''' </summary>
    Public ReadOnly Property HireActivityRate_ActivityRateChargeBasis_SessionRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireActivityRate_ActivityRateChargeBasis_SessionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
