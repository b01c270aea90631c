' Exposes fields of the activity rate linked to a purchase as read-only bindable properties, each
' with companion properties for its caption, its visibility and, for some, its display text. Each
' value getter reads ActivityRate_ActivityRateLK afresh, returns a fixed sample in design mode,
' and returns the type's default value when no rate is linked. The caption, display-text and
' visibility companions first ask a user hook (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility) and use built-in behaviour only when the hook declines. For most
' numeric and code fields, visibility also depends on ViewMode: in EditValue mode a field whose
' value equals its default is hidden. These properties keep no state of their own, so each read
' goes back through the lookup.
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports BootstrapComponents
Imports HtmlAgilityPack
Imports Microsoft.SqlServer.Management.SqlParser.Parser
Imports Microsoft.Win32
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.XpWebServer
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports VelneNor

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' Visibility switch for the SharedLesson option of the activity plan type. Only the user hook
    ''' can hide it, because the Notspecified case returns True and no view-mode test applies. An
    ''' enum value outside Hide, Show and Notspecified falls to Case Else and hides the option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            ' The hook key is the property name without its _Visible suffix, so a hook rule must
            ' use exactly "ActivityRate_ActivityPlanType_SharedLesson" to reach this switch.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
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
    ''' Follows the same three-way rule as the SharedLesson switch but under its own key, so the
    ''' Undefined option can be hidden independently of its sibling.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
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
    ''' The attribute ties this property to the Duration column of tblActivityRate. The value is not
    ''' held here; it is read from the linked rate on each access.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' In the designer a fixed 1 is returned as a non-zero sample. The EditValue test in
            ' ActivityRate_Duration_Visible therefore sees a non-zero value and keeps the field
            ' shown.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup is read once into a local, so the null test and the field read work on
            ' the same object.
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                ' Returning Nothing from an Integer property yields 0. Callers therefore cannot
                ' tell "no linked rate" from "rate with Duration 0".
                Return Nothing
            Else
                Return VALUE.Duration
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption comes from UserGetLabelDsc when that hook returns True; NewLabel is then
    ''' returned as the hook left it. Otherwise the language table is asked for key "Duration", with
    ''' "Duration" as the second argument.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            ' Starts as an empty string, so a hook that returns True without assigning a label
            ' yields an empty caption rather than Nothing.
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_Duration", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return NewLabel
        End Get
    End Property
    ''' <summary>
    ''' Order of resolution: an explicit Hide or Show from the hook wins outright. The view mode
    ''' matters only when the hook answers Notspecified.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In EditValue mode a zero duration hides the field. For example, no linked
                    ' rate gives 0 and the field disappears, while Duration 45 shows it. In every
                    ' other view mode the field is shown regardless of its value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        ' Comparing an Integer with Nothing compares it with 0, so this is a zero
                        ' test, not a null test.
                        If ActivityRate_Duration = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag BandTimeEquivType from tblActivityRate, read from the linked rate like the
    ''' numeric fields above.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            ' The design-time sample is False, the same value a missing rate produces.
            If Bootstrapper.IsDesignMode Then Return False
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                ' Nothing converts to False for a Boolean, so a missing rate reads as the flag
                ' being off.
                Return Nothing
            Else
                Return VALUE.BandTimeEquivType
            End If
        End Get
    End Property
    ''' <summary>
    ''' The built-in caption looks up key "BandTimeEquivType" and passes "Band Time Equiv Type" as
    ''' the second argument to the language lookup.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return NewLabel
        End Get
    End Property
    ''' <summary>
    ''' Boolean flags have no EditValue test, unlike the numeric fields. When the hook answers
    ''' Notspecified, the flag is shown in every view mode, whether it is True or False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim QueryMode = ViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single column ContactTimeEquiv, which can hold fractional values such as 1.5.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                ' A missing rate gives 0.0 here, which the visibility rule below treats the same
                ' as a stored zero.
                Return Nothing
            Else
                Return VALUE.ContactTimeEquiv
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user formatter reached through UserGetFormattedValue takes precedence. Otherwise the
    ''' Single is interpolated with default formatting, so 1.5 shows as "1.5" under a culture with a
    ''' dot separator and as "1,5" under one with a comma.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim NewValue = ""
            ' When the hook returns True, NewValue is returned exactly as the hook left it, so the
            ' hook is expected to fill it.
            If UserGetFormattedValue("ActivityRate_ContactTimeEquiv", NewValue) = False Then
                ' No unit or rounding is applied; the interpolated value is the Single's default
                ' string form.
                NewValue = $"{ActivityRate_ContactTimeEquiv}"
            End If
            Return NewValue
        End Get
    End Property

    ''' <summary>
    ''' Caption key "ContactTimeEquiv", with "Contact Time Equiv" as the built-in text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-view-mode rule as ActivityRate_Duration_Visible, applied to a Single. For
    ''' example, 0.25 is shown in EditValue mode and 0.0 is hidden.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        ' The Single is compared with Nothing, that is with 0.0, using exact
                        ' equality. Only an exact zero hides the field; 0.0001 stays visible.
                        If ActivityRate_ContactTimeEquiv = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column ContactTimeBand1Pupils. A missing rate gives 0, and the designer sample is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.ContactTimeBand1Pupils
            End If
        End Get
    End Property
    ''' <summary>
    ''' The built-in caption text "Pupil Number Band" differs from the column name. Searching the UI
    ''' text for the column name will not find this field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode a pupil count of 0 hides the field; a count of 12, for example, shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        ' This is a zero test again, so a stored count of 0 and a missing rate
                        ' hide the field alike.
                        If ActivityRate_ContactTimeBand1Pupils = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single column ContactTimeBand1Duration, with the same default of 0.0 when no rate is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.ContactTimeBand1Duration
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for band 1 duration; without a hook, 2.5 renders as "2.5", with no unit
    ''' appended.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", NewValue) = False Then
                NewValue = $"{ActivityRate_ContactTimeBand1Duration}"
            End If
            Return NewValue
        End Get
    End Property

    ''' <summary>
    ''' Built-in caption "Band 1 Duration" under key "ContactTimeBand1Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode a band 1 duration of exactly 0.0 hides the field; other values and other
    ''' modes show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        If ActivityRate_ContactTimeBand1Duration = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single column ContactTimeBand2Duration, read from the linked rate in the same way as band 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.ContactTimeBand2Duration
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same default formatting as band 1, so both bands render identically unless their
    ''' hooks differ.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", NewValue) = False Then
                NewValue = $"{ActivityRate_ContactTimeBand2Duration}"
            End If
            Return NewValue
        End Get
    End Property

    ''' <summary>
    ''' Built-in caption "Band 2 Duration" under key "ContactTimeBand2Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode a zero band 2 duration hides the field, independently of band 1's value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        If ActivityRate_ContactTimeBand2Duration = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag OfferInstallments; a missing rate reads as False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.OfferInstallments
            End If
        End Get
    End Property
    ''' <summary>
    ''' Built-in caption "Offer Installments" under key "OfferInstallments".
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_OfferInstallments", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' Like the other Boolean flags, this is shown whenever the hook does not decide, whatever the
    ''' flag's value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim QueryMode = ViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1 limits the column to a one-character code. The letters are decoded in
    ''' ActivityRate_FreePeriods_Formatted below.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' The design-time sample "A" shows as "Academic Year" in the formatted text.
            If Bootstrapper.IsDesignMode Then Return "A"
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                ' For a String, Nothing stays Nothing, unlike the numeric fields, which turn it
                ' into zero.
                Return Nothing
            Else
                Return VALUE.FreePeriods
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter code into display text unless UserGetFormattedValue supplies its own.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_FreePeriods", NewValue) = False Then
                ' In a Visual Basic Select Case on strings, Nothing and "" compare equal, so an
                ' empty code also lands in Case Nothing.
                Select Case ActivityRate_FreePeriods
                    Case Nothing
                        NewValue = ""
                    ' Matched codes return at once with fixed English text. This text is not
                    ' passed through XperiosLanguage, unlike the captions.
                    Case "A"
                        Return "Academic Year"
                    Case "N"
                        Return "None"
                    Case "T"
                        Return "Term"
                    Case "Y"
                        Return "Year"
                    ' An unrecognised code such as "X" gives an empty string, not the raw letter.
                    Case Else
                        NewValue = ""
                End Select
            End If
            ' Reached when the hook supplied text, or when the code was empty or unrecognised;
            ' matched codes have already returned.
            Return NewValue
        End Get
    End Property

    ''' <summary>
    ''' Built-in caption "Free Periods" under key "FreePeriods".
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_FreePeriods", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode the field is hidden when the code is Nothing or "". Visual Basic string =
    ''' treats the two as equal, so both count as unset.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        If ActivityRate_FreePeriods = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Visibility for the AcademicYear choice, matching code "A" in the formatted text. Only the
    ''' hook can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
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
    ''' Visibility for the None choice, matching code "N"; shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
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
    ''' Visibility for the Term choice, matching code "T"; shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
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
    ''' Visibility for the Year choice, matching code "Y"; shown unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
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
    ''' Boolean flag OfferTermBreakStart from tblActivityRate; False both in design mode and when no
    ''' rate is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.OfferTermBreakStart
            End If
        End Get
    End Property
    ''' <summary>
    ''' Built-in caption "Offer Term Break Start" under key "OfferTermBreakStart".
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_OfferTermBreakStart", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook returns Hide or a value outside the three handled
    ''' cases.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim QueryMode = ViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag OfferDelivery; a missing rate reads as False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.OfferDelivery
            End If
        End Get
    End Property
    ''' <summary>
    ''' Built-in caption "Offer Delivery" under key "OfferDelivery".
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_OfferDelivery", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends on the hook alone, with no value or view-mode test.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim QueryMode = ViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag RequestDeposit; a missing rate reads as False, the same as a stored False.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.RequestDeposit
            End If
        End Get
    End Property
    ''' <summary>
    ''' Built-in caption "Request Deposit" under key "RequestDeposit".
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_RequestDeposit", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends on the hook alone; a False deposit flag is still shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Dim QueryMode = ViewMode
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single discount for centre tuition. The P2 format in its _Formatted companion treats it as a
    ''' fraction, so 0.1 displays as ten percent.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            ' The design-time sample 1 renders as 100.00 % through the P2 format.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.DiscountIfPupilInCentreTuition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the centre-tuition discount, unless UserGetFormattedValue supplies its own.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", NewValue) = False Then
                ' P2 multiplies by 100 and keeps two decimals with the current culture's percent
                ' pattern. For example, 0.125 gives "12.50%" under en-US, and a missing rate gives
                ' "0.00%".
                NewValue = $"{ActivityRate_DiscountIfPupilInCentreTuition:P2}"
            End If
            Return NewValue
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode a zero discount hides the field; 0.05 shows it. A missing rate also hides
    ''' it, because it reads as 0.0.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        If ActivityRate_DiscountIfPupilInCentreTuition = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single discount for direct school tuition, held as a fraction like the centre-tuition
    ''' discount.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.DiscountIfPupilInDirectSchoolTuition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the direct-school discount; the hook takes precedence over the built-in
    ''' format.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", NewValue) = False Then
                ' Same P2 rendering, so 0.2 becomes "20.00%" under en-US.
                NewValue = $"{ActivityRate_DiscountIfPupilInDirectSchoolTuition:P2}"
            End If
            Return NewValue
        End Get
    End Property
    ''' <summary>
    ''' Built-in caption "Discount If Pupil In Direct School Tuition".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode the field is hidden when the discount is exactly 0.0, whether it is stored
    ''' or defaulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        If ActivityRate_DiscountIfPupilInDirectSchoolTuition = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single discount for indirect school tuition, held as a fraction like the centre-tuition
    ''' discount.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.DiscountIfPupilInIndirectSchoolTuition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the indirect-school discount; the hook takes precedence over the built-in
    ''' format.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", NewValue) = False Then
                ' The P2 format renders a fraction as a percentage; for example, 0.075 becomes
                ' "7.50%" under en-US.
                NewValue = $"{ActivityRate_DiscountIfPupilInIndirectSchoolTuition:P2}"
            End If
            Return NewValue
        End Get
    End Property

    ''' <summary>
    ''' Built-in caption "Discount If Pupil In Indirect School Tuition".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode the field is hidden when the discount is exactly 0.0, and shown in other
    ''' modes.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        If ActivityRate_DiscountIfPupilInIndirectSchoolTuition = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single discount for a pupil in a group, held as a fraction like the other discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                Return Nothing
            Else
                Return VALUE.DiscountIfPupilInGroup
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the group discount, following the same hook-then-P2 order as the other
    ''' discounts.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", NewValue) = False Then
                ' For example, 0.15 renders as "15.00%" under en-US, and 1 renders as "100.00%".
                NewValue = $"{ActivityRate_DiscountIfPupilInGroup:P2}"
            End If
            Return NewValue
        End Get
    End Property

    ''' <summary>
    ''' Built-in caption "Discount If Pupil In Group" under key "DiscountIfPupilInGroup".
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return NewLabel
        End Get
    End Property

    ''' <summary>
    ''' In EditValue mode a zero group discount hides the field; other view modes show it regardless
    ''' of value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.EditValue Then
                        If ActivityRate_DiscountIfPupilInGroup = Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One-character BillingMethod code from tblActivityRate, decoded in
    ''' ActivityRate_BillingMethod_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            ' The design-time sample "D" shows as "Diary" in the formatted text.
            If Bootstrapper.IsDesignMode Then Return "D"
            Dim VALUE = ActivityRate_ActivityRateLK
            If VALUE Is Nothing Then
                ' A missing rate gives Nothing, which the formatted text turns into an empty
                ' string.
                Return Nothing
            Else
                Return VALUE.BillingMethod
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the code fields above, BillingMethod has no _Visible companion here, and only two
    ''' codes are decoded.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim NewValue = ""
            If UserGetFormattedValue("ActivityRate_BillingMethod", NewValue) = False Then
                ' Nothing and "" both land in Case Nothing, following Visual Basic string
                ' comparison.
                Select Case ActivityRate_BillingMethod
                    Case Nothing
                        NewValue = ""
                    ' "D" maps to "Diary" and "S" to "Schedule", as fixed English text that
                    ' bypasses XperiosLanguage.
                    Case "D"
                        Return "Diary"
                    Case "S"
                        Return "Schedule"

                    ' A code other than D or S produces an empty string.
                    Case Else
                        NewValue = ""
                End Select
            End If
            ' Reached only when the hook supplied text or the code was empty or unrecognised.
            Return NewValue
        End Get
    End Property
    ''' <summary>
    ''' Built-in caption "Billing Method" under key "BillingMethod", used when UserGetLabelDsc
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim NewLabel As String = ""
            If UserGetLabelDsc("ActivityRate_BillingMethod", NewLabel) = False Then
                Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return NewLabel
        End Get
    End Property
End Class
