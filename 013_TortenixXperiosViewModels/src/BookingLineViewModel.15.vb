' Presents fields from a booking line's linked activity rate, audition time slot and two bursary
' records as read-only properties ready for display. Each field follows the same chain. A value
' property reads from the matching lookup view model, or returns a placeholder in design mode. A
' _Label property asks UserGetLabelDsc for an override before falling back to XperiosLanguage. An
' optional _Formatted property asks UserGetFormattedValue before applying a built-in format, and a
' _Visible property asks UserCodeCheckVisibility before applying a default rule. The hook keys are
' string literals that mirror the property names, and nothing is cached, so every read re-runs the
' hook and re-reads the lookup.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Render = Tortenix.Xperios.Client

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' A Hide or Show answer from user code wins outright. Only Notspecified falls through to the
    ''' default rule, and any other enum value hides the field. By default, table view hides the
    ''' column when ActivityRate_FreePeriods is empty. VB's = "" comparison treats Nothing as empty
    ''' too, so a missing value also hides it. Other view modes always show the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.ActivityRate_FreePeriods = "" Then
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
    ''' Neither this key nor the other three FreePeriods_* keys below has a value property or a
    ''' view-mode rule. They are visible unless user code returns Hide or an unexpected enum value,
    ''' so each can be switched off on its own.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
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
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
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
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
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
    ''' Same default as the AcademicYear, None and Term keys above. Only user code can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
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
    ''' The VSEditor attribute ties this property to the OfferTermBreakStart column of
    ''' tblActivityRate. Design mode returns False so a designer can render without a lookup. At run
    ''' time the flag comes from ActivityRate_ActivityRateLK.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    ' Return Nothing in a Boolean property yields False. A booking line with no
                    ' rate lookup therefore reads the same as one whose flag is unticked.
                    Return Nothing
                Else
                    Return ActivityRateLKItem.OfferTermBreakStart
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' UserGetLabelDsc gets the key and tmpResult. When it returns True, the getter returns
    ''' tmpResult exactly as it stands after the call. Otherwise the language lookup supplies the
    ''' text for key "OfferTermBreakStart", with the English default as fallback.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_OfferTermBreakStart", tmpResult)
                ' The empty branch is what keeps the hook's text; putting an assignment here would
                ' overwrite the override.
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' The inner Select on ViewMode has only a Case Else. When user code is silent, the field shows
    ''' in every view mode, including table view. A False flag never hides it the way an empty or
    ''' zero value hides some other columns.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read here, but no branch depends on its value.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the OfferDelivery flag from the same rate lookup as OfferTermBreakStart. A missing
    ''' lookup again gives False, and design mode gives False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityRateLKItem.OfferDelivery
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Override first, then the language key "OfferDelivery" with its English default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_OfferDelivery", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Shown in all view modes unless user code hides it, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same pattern for the RequestDeposit flag: False in design mode and False when the rate
    ''' lookup is Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityRateLKItem.RequestDeposit
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The hook's text wins when UserGetLabelDsc returns True. Otherwise the "RequestDeposit"
    ''' language string is used.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_RequestDeposit", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Like the other flags, a false RequestDeposit does not hide the column in table view.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The discount is a Single fraction. Design mode returns 1, which the P2 format shows as
    ''' 100.00%. When the rate lookup is Nothing, Return Nothing becomes 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityRateLKItem.DiscountIfPupilInCentreTuition
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue returns False, the value goes through the standard "P2" format.
    ''' That format multiplies by 100 and keeps two decimals, so 0.125 becomes "12.50%" under en-US.
    ''' Some cultures add a space before the sign or use a decimal comma.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", tmpResult)
                Case = True

                Case Else
                    ' String.Format without a provider uses the current thread culture for the
                    ' percent sign and separators. The SlotTime format below passes
                    ' CurrentUICulture explicitly instead.
                    tmpResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInCentreTuition)
            End Select
            Return tmpResult

        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' By default, table view hides the column when the discount is exactly 0. That also covers a
    ''' missing rate lookup, which returns 0. In design mode the value property returns 1, so the
    ''' column stays visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        ' The comparison is exact on a Single. Any non-zero discount shows, even a
                        ' tiny one such as 0.0001, which formats as 0.01%.
                        If Me.ActivityRate_DiscountIfPupilInCentreTuition = 0 Then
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
    ''' The direct-school discount follows the same rules as the in-centre one: 1 in design mode and
    ''' 0 with no rate lookup.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityRateLKItem.DiscountIfPupilInDirectSchoolTuition
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The fallback is P2 on the current culture, for example 0.05 shown as "5.00%" under en-US.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", tmpResult)
                Case = True

                Case Else
                    tmpResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End Select
            Return tmpResult

        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Table view hides a zero or missing direct-school discount. Other views always show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then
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
    ''' The indirect-school discount is read from the same ActivityRate_ActivityRateLK item. A
    ''' missing item gives 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityRateLKItem.DiscountIfPupilInIndirectSchoolTuition
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' A UserGetFormattedValue override is kept as returned. Otherwise the fraction is shown with
    ''' P2, so 0.2 reads "20.00%" under en-US.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", tmpResult)
                Case = True

                Case Else
                    tmpResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End Select
            Return tmpResult

        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Hidden in table view only when the value is exactly 0, which includes the case with no rate
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then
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
    ''' The group discount also comes from the rate lookup, with the same design-mode value of 1 and
    ''' a 0 default.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityRateLKItem.DiscountIfPupilInGroup
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formatted with P2 unless the hook supplies text. For example, 0.075 gives "7.50%" under
    ''' en-US.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", tmpResult)
                Case = True

                Case Else
                    tmpResult = String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInGroup)
            End Select
            Return tmpResult

        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Zero hides the column in table view. This also happens when the booking line has no linked
    ''' rate.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.ActivityRate_DiscountIfPupilInGroup = 0 Then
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
    ''' A single-character code (MaxLength 1) read from the rate lookup, with "D" returned in design
    ''' mode. Because the type is String, a missing lookup yields a real Nothing rather than a
    ''' default value.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                Dim ActivityRateLKItem As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
                If ActivityRateLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return ActivityRateLKItem.BillingMethod
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' After the hook, the fallback maps the code to display text: "D" gives "Diary", "S" gives
    ''' "Schedule", and any other code or Nothing gives "". These texts are string literals and do
    ''' not pass through XperiosLanguage the way labels do.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetFormattedValue("ActivityRate_BillingMethod", tmpResult)
                Case = True

                Case Else
                    ' A missing rate lookup yields an empty string here, not an exception.
                    If Me.ActivityRate_BillingMethod Is Nothing Then
                        tmpResult = ""
                    Else
                        Select Case Me.ActivityRate_BillingMethod
                            Case "D"
                                tmpResult = "Diary"
                            Case "S"
                                tmpResult = "Schedule"
                            Case Else
                                tmpResult = ""
                        End Select
                    End If
            End Select

            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Override first, then the "BillingMethod" language key with its English default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_BillingMethod", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' In table view the column is hidden when the code is empty or Nothing. An unrecognised code
    ''' such as "X" still shows the column, but its _Formatted text is "".
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.ActivityRate_BillingMethod = "" Then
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
    ''' The Diary and Schedule keys match the two codes that _Formatted recognises. Both are visible
    ''' unless user code hides them, and neither checks the current code.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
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
    ''' Same rule as the Diary key: only a Hide answer or an unexpected enum value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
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
    ''' The rate's archive field has a label and visibility here but no value property. Its language
    ''' key "Archive" is the same one used for Bursary1_Archive, so both show the same default text
    ''' unless the hook overrides a key.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("ActivityRate_Archive", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ActivityRate_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the audition reference from AuditionTimeSlot_AuditionTimeSlotLK. Design mode parses a
    ''' fixed Guid string. A missing lookup returns Nothing, which becomes the Guid type's default
    ''' value.
    ''' </summary>
    <VSEditor("tblAuditionTimeSlot", "Audition")>
    Public ReadOnly Property AuditionTimeSlot_Audition As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim AuditionTimeSlotLKItem As LKAuditionTimeSlotViewModel = Me.AuditionTimeSlot_AuditionTimeSlotLK
                If AuditionTimeSlotLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return AuditionTimeSlotLKItem.Audition
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The label comes from the hook or from the "Audition" language key.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Audition_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("AuditionTimeSlot_Audition", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Unlike the fields below, the default rule never checks the Guid's value. The column shows in
    ''' all view modes unless user code hides it.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Audition_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns a string literal, which VB converts implicitly to Date. A missing slot
    ''' lookup returns Nothing, which becomes Date.MinValue.
    ''' </summary>
    <VSEditor("tblAuditionTimeSlot", "SlotTime")>
    Public ReadOnly Property AuditionTimeSlot_SlotTime As Date
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Dim AuditionTimeSlotLKItem As LKAuditionTimeSlotViewModel = Me.AuditionTimeSlot_AuditionTimeSlotLK
                If AuditionTimeSlotLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return AuditionTimeSlotLKItem.SlotTime
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The fallback format dd-MMM-yy takes CurrentUICulture explicitly, so the month abbreviation
    ''' follows the UI language, not the formatting culture. Only the day part is shown, and any
    ''' time of day in SlotTime is dropped. With no slot lookup, this renders Date.MinValue rather
    ''' than an empty string.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Formatted As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetFormattedValue("AuditionTimeSlot_SlotTime", tmpResult)
                Case = True

                Case Else
                    tmpResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AuditionTimeSlot_SlotTime)
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' The hook's text is used when it returns True. Otherwise the "SlotTime" language string is
    ''' used.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("AuditionTimeSlot_SlotTime", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' "= Nothing" on a Date compares against Date.MinValue. Table view therefore hides the column
    ''' when the slot lookup is missing or holds that value.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_SlotTime_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_SlotTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        ' This compares the whole Date value, so a slot at midnight on any real
                        ' day is not treated as empty.
                        If Me.AuditionTimeSlot_SlotTime = Nothing Then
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
    ''' A Byte count, so the range is 0 to 255. Design mode returns 1, and a missing slot lookup
    ''' returns 0. There is no _Formatted property, so views bind the raw number.
    ''' </summary>
    <VSEditor("tblAuditionTimeSlot", "AvailableSpaces")>
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim AuditionTimeSlotLKItem As LKAuditionTimeSlotViewModel = Me.AuditionTimeSlot_AuditionTimeSlotLK
                If AuditionTimeSlotLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return AuditionTimeSlotLKItem.AvailableSpaces
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The label comes from the hook or from the "AvailableSpaces" language string.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("AuditionTimeSlot_AvailableSpaces", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Visible in every view mode when user code is silent, even when the count is 0 in table view.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_AvailableSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_AvailableSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Also a Byte from the slot lookup: 0 to 255, 1 in design mode and 0 when the lookup is
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblAuditionTimeSlot", "AllocatedSpaces")>
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim AuditionTimeSlotLKItem As LKAuditionTimeSlotViewModel = Me.AuditionTimeSlot_AuditionTimeSlotLK
                If AuditionTimeSlotLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return AuditionTimeSlotLKItem.AllocatedSpaces
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Override first, then the "AllocatedSpaces" language key.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("AuditionTimeSlot_AllocatedSpaces", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Shown whatever the allocated count is, unless user code hides it.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_AllocatedSpaces_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_AllocatedSpaces")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An Integer read from the slot lookup, with 1 in design mode and 0 when the lookup is
    ''' Nothing. The number is passed through as stored, with no unit conversion.
    ''' </summary>
    <VSEditor("tblAuditionTimeSlot", "Duration")>
    Public ReadOnly Property AuditionTimeSlot_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim AuditionTimeSlotLKItem As LKAuditionTimeSlotViewModel = Me.AuditionTimeSlot_AuditionTimeSlotLK
                If AuditionTimeSlotLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return AuditionTimeSlotLKItem.Duration
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The label comes from the hook or from the "Duration" language key.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Duration_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("AuditionTimeSlot_Duration", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' "= Nothing" on an Integer means 0. Table view hides both a zero duration and a booking line
    ''' with no slot lookup. Other view modes always show it.
    ''' </summary>
    Public ReadOnly Property AuditionTimeSlot_Duration_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AuditionTimeSlot_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.AuditionTimeSlot_Duration = Nothing Then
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
    ''' The first of two bursary links, read through Bursary1_BursaryLK from the BursaryDsc column
    ''' (MaxLength 50). Design mode shows placeholder text, and a missing lookup returns Nothing.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary1_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Dim BursaryLKItem As LKBursaryViewModel = Me.Bursary1_BursaryLK
                If BursaryLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return BursaryLKItem.BursaryDsc
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' Bursary1 and Bursary2 share the language key "BursaryDsc" and the default "Bursary". Without
    ''' a UserGetLabelDsc override for "Bursary1_BursaryDsc" or "Bursary2_BursaryDsc", both labels
    ''' read the same.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("Bursary1_BursaryDsc", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' In table view the column is hidden when the description is empty. Because VB's = "" is true
    ''' for Nothing, that includes an unlinked bursary.
    ''' </summary>
    Public ReadOnly Property Bursary1_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.Bursary1_BursaryDsc = "" Then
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
    ''' Uses the same "Archive" language key as ActivityRate_Archive. Only its own hook key,
    ''' "Bursary1_Archive", can give it different text.
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("Bursary1_Archive", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Always shown unless user code returns Hide for "Bursary1_Archive".
    ''' </summary>
    Public ReadOnly Property Bursary1_Archive_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary1_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same column and attribute as Bursary1_BursaryDsc, but read through Bursary2_BursaryLK, so
    ''' the two bursary links are resolved independently.
    ''' </summary>
    <VSEditor("tblBursary", "BursaryDsc", MaxLength:=50)>
    Public ReadOnly Property Bursary2_BursaryDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(BursaryDsc Value)"
            Else
                Dim BursaryLKItem As LKBursaryViewModel = Me.Bursary2_BursaryLK
                If BursaryLKItem Is Nothing Then
                    Return Nothing
                Else
                    Return BursaryLKItem.BursaryDsc
                End If
            End If

        End Get
    End Property
    ''' <summary>
    ''' The default text matches Bursary1's label. Telling them apart relies on the per-key hook.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Label As String
        Get
            Dim tmpResult = ""
            Select Case Me.UserGetLabelDsc("Bursary2_BursaryDsc", tmpResult)
                Case = True

                Case Else
                    tmpResult = XperiosLanguage.GetLanguageString("BursaryDsc", "Bursary")
            End Select
            Return tmpResult

        End Get
    End Property
    ''' <summary>
    ''' Table view hides this column when the second bursary is unlinked or its description is
    ''' empty, whatever the first bursary holds.
    ''' </summary>
    Public ReadOnly Property Bursary2_BursaryDsc_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Bursary2_BursaryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.ViewModeTable Then
                        If Me.Bursary2_BursaryDsc = "" Then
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

End Class
