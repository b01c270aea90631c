' Supplies read-only display data for a tuition applicant view, all taken from the linked activity
' rate record held in ActivityRate_ActivityRateLK: one value property per rate column, each with
' _Label and _Visible companions and, for numeric and coded columns, a _Formatted one. Every value
' getter returns a fixed sample in design mode and otherwise reads the matching field of the rate
' through a null-conditional access. Labels, formatted text and visibility each give a user-code
' hook (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) the first say and fall
' back to built-in behaviour only when the hook does not decide. Nothing is cached, so every
' binding read recomputes from the current rate record and ViewMode. Many _Visible getters also
' call their own value getter to hide zero or empty values in display mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports System.Xml.Serialization
Partial Public Class TuitionApplicantViewModel
#Region "Derived Methods & Properties"
#Region "Parent Methods & Properties"
#End Region

#Region "LK ActivityRate"
#Region "ActivityRate_ActivityPlanType_Undefined"
    ''' <summary>
    ''' Covers visibility only, for the Undefined choice of the activity plan type, keyed by the
    ''' string passed to the hook. Hide and Show from UserCodeCheckVisibility are final, and
    ''' Notspecified shows the item in every view mode without looking at any data.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Return True
                ' Any CheckVisibilityEnum value other than Hide, Show or Notspecified lands here
                ' and hides the item. Every _Visible getter in this class ends the same way, so an
                ' unhandled enum value hides each field.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_Duration"
    ''' <summary>
    ''' The attribute ties this property to the Duration column of tblActivityRate. The getter below
    ''' reads the value from the loaded rate object, not from the table.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' Design mode has no loaded rate, so a fixed sample is returned. Because it is
            ' non-zero, the DisplayMode zero check in ActivityRate_Duration_Visible does not hide
            ' the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Reads the linked rate on every call. Replacing ActivityRate_ActivityRateLK is
                ' therefore seen on the next read, though this getter raises no change notice of
                ' its own.
                Return ActivityRate_ActivityRateLK?.Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            ' Starts as the empty string, which is what comes back if the hook returns True
            ' without writing anything into returnValue.
            Dim returnValue As String = ""

            ' The user hook is asked first. When it returns True its text is used as is, even if
            ' empty. Only on False is the text looked up through XperiosLanguage under the key
            ' Duration, with the English wording passed alongside.
            If Not UserGetLabelDsc("ActivityRate_Duration", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            ' The order of checks matters: the hook overrides everything, and only on Notspecified
            ' does the built-in rule apply. For example, Hide hides a Duration of 5, and Show
            ' shows a Duration of 0 even in DisplayMode.
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The built-in rule hides an empty value only in DisplayMode. In any other
                    ' view mode the field stays visible, so a 0 can still be seen and edited
                    ' there.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            ' This is an exact comparison with zero. In DisplayMode, Duration 0
                            ' hides the field and Duration 1 shows it. This calls the value
                            ' getter, so it reads the linked rate again.
                            If ActivityRate_Duration = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_BandTimeEquivType"
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The value is read straight from the rate's BandTimeEquivType with no conversion.
                ' The design-time sample is False.
                Return ActivityRate_ActivityRateLK?.BandTimeEquivType
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_BandTimeEquivType", returnValue) Then
                ' The English text passed with the key differs from the column name only by
                ' spacing.
                returnValue = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This switch holds only Case Else, so Notspecified always shows this Boolean
                    ' field. A False value is not treated as empty the way zero is for the numeric
                    ' fields.
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_ContactTimeEquiv"
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            ' This is a Single sample of 1, chosen non-zero for the same designer reason as the
            ' Duration sample.
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return ActivityRate_ActivityRateLK?.ContactTimeEquiv
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim returnValue As String = ""
            ' If the hook does not supply text, the value is written with general "{0}" formatting
            ' in the current culture. For example, 1.5 becomes "1.5", or "1,5" under a culture
            ' that uses a comma for decimals. No rounding or fixed decimal count is applied.
            If Not UserGetFormattedValue("ActivityRate_ContactTimeEquiv", returnValue) Then
                returnValue = String.Format("{0}", ActivityRate_ContactTimeEquiv)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim returnValue As String = ""
            ' The hook key is the full property-style name, while the language lookup key is only
            ' the bare column name.
            If Not UserGetLabelDsc("ActivityRate_ContactTimeEquiv", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In DisplayMode a contact time of exactly 0 hides the field. Because the
                    ' comparison on the Single is exact, a small non-zero value such as 0.01 stays
                    ' visible.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            If ActivityRate_ContactTimeEquiv = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_ContactTimeBand1Pupils"
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' This count is an Integer, unlike the band durations that follow, which are
                ' Single.
                Return ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", returnValue) Then
                ' The English text passed here does not repeat the column name, unlike its
                ' neighbours. Searching the language data by the column wording will not find it,
                ' but the key ContactTimeBand1Pupils will.
                returnValue = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In DisplayMode a pupil count of 0 hides the field. Any positive or negative
                    ' count shows it.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            If ActivityRate_ContactTimeBand1Pupils = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_ContactTimeBand1Duration"
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            ' This Single sample of 1 keeps the band's formatted text and visibility non-empty in
            ' the designer.
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return ActivityRate_ActivityRateLK?.ContactTimeBand1Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim returnValue As String = ""
            ' The fallback uses the same unformatted "{0}" pattern as ContactTimeEquiv. For
            ' example, a Band 1 duration of 0.75 shows as "0.75" under a culture that uses a point
            ' for decimals.
            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", returnValue) Then
                returnValue = String.Format("{0}", ActivityRate_ContactTimeBand1Duration)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim returnValue As String = ""
            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            ' Band 1 hides in DisplayMode only when its duration is exactly 0.
                            ' Each band is judged on its own, so Band 1 can be hidden while Band 2
                            ' shows.
                            If ActivityRate_ContactTimeBand1Duration = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_ContactTimeBand2Duration"
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' Band 2 is read from its own field on the rate. Nothing here ties its value to
                ' Band 1's.
                Return ActivityRate_ActivityRateLK?.ContactTimeBand2Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim returnValue As String = ""
            ' The fallback formatting is the same as Band 1's. Only the hook key differs, which
            ' lets user code format the two bands differently.
            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", returnValue) Then
                returnValue = String.Format("{0}", ActivityRate_ContactTimeBand2Duration)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim returnValue As String = ""
            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            ' Same DisplayMode zero rule as Band 1, applied to the Band 2 value
                            ' only.
                            If ActivityRate_ContactTimeBand2Duration = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_OfferInstallments"
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' This is a Boolean flag from the rate. Its visibility below ignores the value, so
                ' a False flag is still shown.
                Return ActivityRate_ActivityRateLK?.OfferInstallments
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferInstallments", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' There is only Case Else, so view mode has no effect here: Notspecified
                    ' always shows the flag.
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_FreePeriods"
    ''' <summary>
    ''' MaxLength of 1 matches the single-letter codes decoded in
    ''' ActivityRate_FreePeriods_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The sample "A" is one of the decoded codes, so in the designer the formatted
                ' text reads "Academic Year" rather than an empty string.
                Return "A"
            Else
                ' This is a string, so no value-type conversion is involved. With no rate linked,
                ' the null-conditional yields Nothing.
                Return ActivityRate_ActivityRateLK?.FreePeriods
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim returnValue As String = ""
            If Not UserGetFormattedValue("ActivityRate_FreePeriods", returnValue) Then
                ' When there is no rate the code is Nothing, and the formatted text becomes the
                ' empty string before any code matching is tried.
                If ActivityRate_FreePeriods Is Nothing Then
                    returnValue = ""
                Else
                    ' Each letter code maps to fixed English text that is not passed through
                    ' XperiosLanguage, unlike the label. For example, "T" gives "Term" and "N"
                    ' gives "None", while any letter outside A, N, T and Y gives the empty string.
                    Select Case ActivityRate_FreePeriods
                        Case "A"
                            returnValue = "Academic Year"
                        Case "N"
                            returnValue = "None"
                        Case "T"
                            returnValue = "Term"
                        Case "Y"
                            returnValue = "Year"
                        Case Else
                            returnValue = ""
                    End Select
                End If
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreePeriods", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            ' The hook key is the bare column property name. The four option getters below use
            ' separate keys with the option name appended.
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            ' VB string equality treats Nothing as equal to "", so both a missing
                            ' rate and an empty code hide the field in DisplayMode. An unknown
                            ' code such as "X" still passes this check and shows, even though its
                            ' formatted text is empty.
                            If ActivityRate_FreePeriods = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Academic Year choice, which matches code "A". Only the hook decides here:
    ''' Notspecified shows it in every view mode, whatever the current FreePeriods value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")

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
    ''' Visibility of the None choice, which matches code "N". It follows the same hook-only rule as
    ''' the other choices.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")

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
    ''' Visibility of the Term choice, which matches code "T". Notspecified shows it whatever the
    ''' current value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")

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
    ''' Visibility of the Year choice, which matches code "Y". This is the last of the four per-code
    ''' switches and follows the same rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")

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

#Region "ActivityRate_OfferTermBreakStart"
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' This is a Boolean flag. Its value is not used by its own visibility rule below.
                Return ActivityRate_ActivityRateLK?.OfferTermBreakStart
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferTermBreakStart", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, the flag is shown in every view mode unless the hook
                    ' says Hide.
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_OfferDelivery"
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' This is a Boolean flag read from the rate. The design sample is False, which
                ' still shows in the designer because visibility ignores the value.
                Return ActivityRate_ActivityRateLK?.OfferDelivery
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferDelivery", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' View mode makes no difference here: Notspecified always returns True.
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_RequestDeposit"
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' This is a Boolean flag from the rate, with the same pattern as OfferDelivery.
                Return ActivityRate_ActivityRateLK?.RequestDeposit
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_RequestDeposit", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, visibility for this flag depends on the hook alone.
                    Select Case ViewMode
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_DiscountIfPupilInCentreTuition"
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The sample of 1 is read as a fraction by the percent format below, so the
                ' designer shows 100.00 percent.
                Return 1.0F
            Else
                Return ActivityRate_ActivityRateLK?.DiscountIfPupilInCentreTuition
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim returnValue As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", returnValue) Then
                ' The P2 format multiplies by 100 and keeps two decimals, using the current
                ' culture's percent symbol and placement. For example, 0.125 shows as 12.50
                ' percent and 0.1 as 10.00 percent, so the stored value is treated as a fraction
                ' of one.
                returnValue = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInCentreTuition)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim returnValue As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In DisplayMode a discount of exactly 0 hides the field. Any non-zero
                    ' fraction, however small, keeps it visible.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            If ActivityRate_DiscountIfPupilInCentreTuition = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_DiscountIfPupilInDirectSchoolTuition"
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' This is read from a separate discount field on the rate. The three tuition
                ' discounts and the group discount do not depend on one another here.
                Return ActivityRate_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim returnValue As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", returnValue) Then
                ' This uses the same P2 percent formatting as the centre tuition discount. For
                ' example, 0.05 shows as 5.00 percent.
                returnValue = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim returnValue As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            ' A zero direct-school discount hides only in DisplayMode. In other
                            ' modes a zero shows as 0.00 percent through the formatted property.
                            If ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_DiscountIfPupilInIndirectSchoolTuition"
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' This is the discount for pupils in indirect school tuition, read as a Single
                ' fraction.
                Return ActivityRate_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim returnValue As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", returnValue) Then
                ' This uses P2 percent formatting. For example, 0.2 shows as 20.00 percent, and a
                ' value over 1 such as 1.5 shows as 150.00 percent without being clamped.
                returnValue = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim returnValue As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            ' This applies the same exact-zero DisplayMode rule as the other
                            ' discounts.
                            If ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_DiscountIfPupilInGroup"
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' This is the group discount, read as a fraction from the rate.
                Return ActivityRate_ActivityRateLK?.DiscountIfPupilInGroup
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim returnValue As String = ""
            If Not UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", returnValue) Then
                ' This uses P2 percent formatting. For example, 0.075 shows as 7.50 percent.
                returnValue = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInGroup)
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim returnValue As String = ""
            If Not UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In DisplayMode a group discount of 0 hides the field. Otherwise it shows
                    ' unless the hook decides.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            If ActivityRate_DiscountIfPupilInGroup = 0 Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_BillingMethod"
    ''' <summary>
    ''' MaxLength of 1 matches the single-letter codes D and S decoded below.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The sample "D" decodes to "Diary", so the formatted text is not empty in the
                ' designer.
                Return "D"
            Else
                Return ActivityRate_ActivityRateLK?.BillingMethod
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim returnValue As String = ""
            If Not UserGetFormattedValue("ActivityRate_BillingMethod", returnValue) Then
                ' With no linked rate the code is Nothing, which gives an empty formatted text.
                If ActivityRate_BillingMethod Is Nothing Then
                    returnValue = ""
                Else
                    ' Only "D" (Diary) and "S" (Schedule) are recognised. Any other letter gives
                    ' the empty string, and the display text is fixed English rather than a
                    ' language lookup.
                    Select Case ActivityRate_BillingMethod
                        Case "D"
                            returnValue = "Diary"
                        Case "S"
                            returnValue = "Schedule"
                        Case Else
                            returnValue = ""
                    End Select
                End If
            End If
            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim returnValue As String = ""

            If Not UserGetLabelDsc("ActivityRate_BillingMethod", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If

            Return returnValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BillingMethod")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode_Enum.DisplayMode
                            ' Nothing and "" compare equal here, so a missing rate or an empty
                            ' code hides the field in DisplayMode. An unrecognised letter still
                            ' shows, with an empty formatted value.
                            If ActivityRate_BillingMethod = "" Then Return False
                        Case Else
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region
#End Region

#Region "Other Methods"
#End Region

#End Region

End Class
