' Exposes a prospectus item's linked activity rate record and linked venue contact as read-only
' values, each with companion label, formatted-text and visibility properties for the UI to bind
' to. Every value getter reads through a lookup view model (ActivityRate4_ActivityRateLK or
' VenueID_ContactLK), returns a fixed sample in design mode, and returns a default when the lookup
' is Nothing. Label and formatted getters first offer the field name to UserGetLabelDsc or
' UserGetFormattedValue and use their result when the call reports True; otherwise they build
' built-in text. Visibility getters let UserCodeCheckVisibility force Hide or Show, and on
' Notspecified fall back to a rule based on ViewMode and, for some fields, whether the value is
' empty or zero. No state is stored here, so every read recomputes from the current lookups.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.TortenixCoreFunctions
Imports Tortenix.Xperios.Core.TortenixCoreEnums

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "tblActivityRate"


    ''' <summary>
    ''' The override key is the prefixed property name "ActivityRate4_ContactTimeBand2Duration",
    ''' while the language lookup uses the bare column name "ContactTimeBand2Duration" with "Band 2
    ''' Duration" as its default text. Renaming either string changes which override or translation
    ''' applies.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_ContactTimeBand2Duration_Label() As String
        Get
            ' Starts empty and is handed to UserGetLabelDsc; its content is returned unchanged
            ' only when that call returns True.
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_ContactTimeBand2Duration", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Three-level decision: an explicit user rule wins, then ViewMode, then the value itself. Any
    ''' enum value other than the three named ones hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_ContactTimeBand2Duration_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_ContactTimeBand2Duration")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Exact comparison of the duration with 0.0, so in edit view a
                            ' duration of 0 hides the field while 0.5 or even 0.01 shows it.
                            ' Outside edit view it is shown regardless of value.
                            If ActivityRate4_ContactTimeBand2Duration = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute carries the source table "tblActivityRate" and column "OfferInstallments" for
    ''' this property.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate4_OfferInstallments() As Boolean
        Get
            ' Design mode returns a fixed False so the designer can render the field without any
            ' linked activity rate being loaded.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The lookup is read once into a local so the Nothing check and the value read use
                ' the same instance.
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' With no linked activity rate the flag reads False, which cannot be told apart
                ' from a stored False.
                If lk Is Nothing Then Return False
                Return lk.OfferInstallments
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_OfferInstallments"; default text "Offer Installments" under
    ''' language key "OfferInstallments".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_OfferInstallments_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_OfferInstallments", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so on Notspecified this checkbox shows whether the flag
    ''' is True or False; only an explicit Hide or an unrecognised enum value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_OfferInstallments_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_OfferInstallments")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' maxLength:=1 marks FreePeriods as a one-character code whose known values are listed in
    ''' ActivityRate4_FreePeriods_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", maxLength:=1)>
    Public ReadOnly Property ActivityRate4_FreePeriods() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample "A" renders as "Academic Year" through the formatted
                ' property.
                Return "A"
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' A missing lookup yields Nothing; the formatted getter then gives "" and, in edit
                ' view, the visibility getter hides the field.
                If lk Is Nothing Then Return Nothing
                Return lk.FreePeriods
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns the stored code into display text unless UserGetFormattedValue supplies its own.
    ''' Worked example: "T" gives "Term", "Y" gives "Year", and an unlisted code such as "X" gives
    ''' "".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_FreePeriods_Formatted() As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("ActivityRate4_FreePeriods", dsc) = False Then
                ' Nothing is caught here and mapped to "" before the code is matched against the
                ' known letters.
                If ActivityRate4_FreePeriods Is Nothing Then
                    dsc = ""
                Else
                    ' The getter is read again for each use, so a lookup change between reads
                    ' could change the result mid-way; the same pattern occurs in the other
                    ' formatted getters.
                    Select Case ActivityRate4_FreePeriods
                        Case "A"
                            dsc = "Academic Year"
                        Case "N"
                            dsc = "None"
                        Case "T"
                            dsc = "Term"
                        Case "Y"
                            dsc = "Year"
                        Case Else
                            dsc = ""
                    End Select
                End If
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_FreePeriods"; default "Free Periods" under key "FreePeriods".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_FreePeriods_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_FreePeriods", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, edit view shows the field only when a code is present; other view modes
    ''' always show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_FreePeriods_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_FreePeriods")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' VB's string = treats Nothing as equal to String.Empty, so both a
                            ' missing lookup and an empty code hide the field in edit view, while
                            ' "N" (None) still shows.
                            If ActivityRate4_FreePeriods = String.Empty Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the "A" choice of FreePeriods; it ignores both the current value
    ''' and ViewMode, so on Notspecified the option is always offered.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_FreePeriods_AcademicYear_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_FreePeriods_AcademicYear")
            Select Case viz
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
    ''' Same rule for the "N" option: only an explicit Hide or an unrecognised enum value removes
    ''' it.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_FreePeriods_None_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_FreePeriods_None")
            Select Case viz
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
    ''' Same rule for the "T" option, keyed "ActivityRate4_FreePeriods_Term".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_FreePeriods_Term_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_FreePeriods_Term")
            Select Case viz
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
    ''' Same rule for the "Y" option, keyed "ActivityRate4_FreePeriods_Year".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_FreePeriods_Year_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_FreePeriods_Year")
            Select Case viz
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
    ''' Boolean flag from the linked activity rate, column "OfferTermBreakStart".
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate4_OfferTermBreakStart() As Boolean
        Get
            ' Design mode uses False so no lookup is needed to render.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' No linked activity rate reads as False.
                If lk Is Nothing Then Return False
                Return lk.OfferTermBreakStart
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_OfferTermBreakStart"; default "Offer Term Break Start".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_OfferTermBreakStart_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_OfferTermBreakStart", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so a False flag is still displayed in edit view; only
    ''' the user rule can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_OfferTermBreakStart_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_OfferTermBreakStart")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean flag from column "OfferDelivery" of the linked activity rate.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate4_OfferDelivery() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' No lookup gives False, same as the design-mode value.
                If lk Is Nothing Then Return False
                Return lk.OfferDelivery
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_OfferDelivery"; default "Offer Delivery".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_OfferDelivery_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_OfferDelivery", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless UserCodeCheckVisibility returns Hide or an unrecognised
    ''' value.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_OfferDelivery_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_OfferDelivery")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean flag from column "RequestDeposit".
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate4_RequestDeposit() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' A missing lookup gives False.
                If lk Is Nothing Then Return False
                Return lk.RequestDeposit
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_RequestDeposit"; default "Request Deposit".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_RequestDeposit_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_RequestDeposit", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Same always-shown rule as the other Boolean flags in this region: the value never influences
    ''' visibility.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_RequestDeposit_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_RequestDeposit")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Single fraction later shown as a percentage by the _Formatted getter.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInCentreTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time sample 1 renders as 100.00% under the P2 format.
                Return 1
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' With no linked activity rate the discount reads 0, which formats as 0.00% and
                ' hides the field in edit view.
                If lk Is Nothing Then Return 0
                Return lk.DiscountIfPupilInCentreTuition
            End If
        End Get
    End Property
    ''' <summary>
    ''' P2 multiplies by 100 and keeps two decimals using the current culture's percent pattern,
    ''' e.g. 0.125 becomes 12.50%; a UserGetFormattedValue override replaces this entirely.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInCentreTuition_Formatted() As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("ActivityRate4_DiscountIfPupilInCentreTuition", dsc) = False Then
                ' String.Format here uses the current culture, so the decimal separator and
                ' percent placement follow the user's locale.
                dsc = String.Format("{0:P2}", ActivityRate4_DiscountIfPupilInCentreTuition)
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_DiscountIfPupilInCentreTuition"; default text is the column name
    ''' split into words.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInCentreTuition_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_DiscountIfPupilInCentreTuition", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, edit view hides a zero discount; other view modes show it even when zero.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInCentreTuition_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_DiscountIfPupilInCentreTuition")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Exact Single comparison: 0 hides, while any nonzero fraction, even
                            ' 0.0001, shows.
                            If ActivityRate4_DiscountIfPupilInCentreTuition = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Discount fraction from column "DiscountIfPupilInDirectSchoolTuition", same pattern as the
    ''' centre-tuition discount.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInDirectSchoolTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 (100.00%).
                Return 1
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' Missing lookup reads 0.
                If lk Is Nothing Then Return 0
                Return lk.DiscountIfPupilInDirectSchoolTuition
            End If
        End Get
    End Property
    ''' <summary>
    ''' Formats with P2, e.g. 0.05 gives 5.00%, unless an override is supplied.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInDirectSchoolTuition_Formatted() As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("ActivityRate4_DiscountIfPupilInDirectSchoolTuition", dsc) = False Then
                dsc = String.Format("{0:P2}", ActivityRate4_DiscountIfPupilInDirectSchoolTuition)
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_DiscountIfPupilInDirectSchoolTuition".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInDirectSchoolTuition_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_DiscountIfPupilInDirectSchoolTuition", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Hidden in edit view only when the discount is exactly zero and no user rule applies.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInDirectSchoolTuition_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_DiscountIfPupilInDirectSchoolTuition")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Exact comparison with 0.0; a negative discount is nonzero and
                            ' therefore shown.
                            If ActivityRate4_DiscountIfPupilInDirectSchoolTuition = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Discount fraction from column "DiscountIfPupilInIndirectSchoolTuition".
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInIndirectSchoolTuition() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, shown as 100.00%.
                Return 1
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' No linked activity rate gives 0.
                If lk Is Nothing Then Return 0
                Return lk.DiscountIfPupilInIndirectSchoolTuition
            End If
        End Get
    End Property
    ''' <summary>
    ''' Applies the same P2 formatting; e.g. 0.2 gives 20.00%.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInIndirectSchoolTuition_Formatted() As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("ActivityRate4_DiscountIfPupilInIndirectSchoolTuition", dsc) = False Then
                dsc = String.Format("{0:P2}", ActivityRate4_DiscountIfPupilInIndirectSchoolTuition)
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_DiscountIfPupilInIndirectSchoolTuition".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInIndirectSchoolTuition_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_DiscountIfPupilInIndirectSchoolTuition", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Edit view with Notspecified hides this when the discount is 0.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInIndirectSchoolTuition_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_DiscountIfPupilInIndirectSchoolTuition")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Compares the freshly read value, so a lookup that is Nothing also
                            ' counts as 0 here.
                            If ActivityRate4_DiscountIfPupilInIndirectSchoolTuition = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Discount fraction from column "DiscountIfPupilInGroup".
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInGroup() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1.
                Return 1
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' Missing lookup reads 0.
                If lk Is Nothing Then Return 0
                Return lk.DiscountIfPupilInGroup
            End If
        End Get
    End Property
    ''' <summary>
    ''' P2 formatting; e.g. 0.333 gives 33.30%.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInGroup_Formatted() As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("ActivityRate4_DiscountIfPupilInGroup", dsc) = False Then
                dsc = String.Format("{0:P2}", ActivityRate4_DiscountIfPupilInGroup)
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_DiscountIfPupilInGroup"; default "Discount If Pupil In Group".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInGroup_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_DiscountIfPupilInGroup", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' A zero group discount is hidden only in edit view and only when no user rule is set.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_DiscountIfPupilInGroup_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_DiscountIfPupilInGroup")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            If ActivityRate4_DiscountIfPupilInGroup = 0.0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' One-character billing code; known values are listed in
    ''' ActivityRate4_BillingMethod_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", maxLength:=1)>
    Public ReadOnly Property ActivityRate4_BillingMethod() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design sample "D" renders as "Diary".
                Return "D"
            Else
                Dim lk As LKActivityRateViewModel = ActivityRate4_ActivityRateLK
                ' No lookup gives Nothing, which formats as "" and hides the field in edit view.
                If lk Is Nothing Then Return Nothing
                Return lk.BillingMethod
            End If
        End Get
    End Property
    ''' <summary>
    ''' Maps "D" to "Diary" and "S" to "Schedule"; Nothing or any other code gives "" unless
    ''' UserGetFormattedValue supplies text.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_BillingMethod_Formatted() As String
        Get
            Dim dsc As String = ""
            If UserGetFormattedValue("ActivityRate4_BillingMethod", dsc) = False Then
                If ActivityRate4_BillingMethod Is Nothing Then
                    dsc = ""
                Else
                    Select Case ActivityRate4_BillingMethod
                        Case "D"
                            dsc = "Diary"
                        Case "S"
                            dsc = "Schedule"
                        Case Else
                            dsc = ""
                    End Select
                End If
            End If
            Return dsc
        End Get
    End Property
    ''' <summary>
    ''' Override key "ActivityRate4_BillingMethod"; default "Billing Method".
    ''' </summary>
    Public ReadOnly Property ActivityRate4_BillingMethod_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_BillingMethod", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Edit view shows the field only when a code is present; other view modes always show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_BillingMethod_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_BillingMethod")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Nothing equals String.Empty under VB string comparison, so a missing
                            ' lookup is treated like an empty code.
                            If ActivityRate4_BillingMethod = String.Empty Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "D" option; it ignores the current code and ViewMode.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_BillingMethod_Diary_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_BillingMethod_Diary")
            Select Case viz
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
    ''' Visibility of the "S" option, with the same rule as the "D" option.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_BillingMethod_Schedule_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_BillingMethod_Schedule")
            Select Case viz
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
    ''' Archive has only a label and a visibility rule here; neither reads an archive value.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_Archive_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("ActivityRate4_Archive", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Both ViewMode branches return True, so only an explicit Hide or an unrecognised enum value
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_Archive_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate4_Archive")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "VenueID LK_Contact Link"
    ''' <summary>
    ''' Values in this region come from the contact reached through VenueID_ContactLK;
    ''' maxLength:=100 records the column width of "ContactName".
    ''' </summary>
    <VSEditor("tblContact", "ContactName", maxLength:=100)>
    Public ReadOnly Property VenueID_ContactName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder wraps the column name in parentheses so it stands
                ' out on the design surface.
                Return "(ContactName Value)"
            Else
                Dim lk As LKContactViewModel = VenueID_ContactLK
                ' A missing contact yields Nothing, which hides the field in edit view through the
                ' String.Empty comparison.
                If lk Is Nothing Then Return Nothing
                Return lk.ContactName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "VenueID_ContactName"; default "Contact Name" under key "ContactName".
    ''' </summary>
    Public ReadOnly Property VenueID_ContactName_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("VenueID_ContactName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, edit view hides an empty or missing contact name; other view modes show it.
    ''' </summary>
    Public ReadOnly Property VenueID_ContactName_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("VenueID_ContactName")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Nothing and "" both compare equal to String.Empty here.
                            If VenueID_ContactName = String.Empty Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Boolean from column "Individual" of the linked contact.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property VenueID_Individual() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim lk As LKContactViewModel = VenueID_ContactLK
                ' Return Nothing from a Boolean property yields False in VB, so a missing contact
                ' reads as False.
                If lk Is Nothing Then Return Nothing
                Return lk.Individual
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "VenueID_Individual"; default "Individual".
    ''' </summary>
    Public ReadOnly Property VenueID_Individual_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("VenueID_Individual", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Individual", "Individual")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the user rule hides it; the flag's value is never checked.
    ''' </summary>
    Public ReadOnly Property VenueID_Individual_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("VenueID_Individual")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Title with maxLength:=10 from the linked contact.
    ''' </summary>
    <VSEditor("tblContact", "Title", maxLength:=10)>
    Public ReadOnly Property VenueID_Title() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder "(Title Value)".
                Return "(Title Value)"
            Else
                Dim lk As LKContactViewModel = VenueID_ContactLK
                ' Missing contact gives Nothing.
                If lk Is Nothing Then Return Nothing
                Return lk.Title
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "VenueID_Title"; default "Title".
    ''' </summary>
    Public ReadOnly Property VenueID_Title_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("VenueID_Title", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Edit view hides an empty or missing title when no user rule applies.
    ''' </summary>
    Public ReadOnly Property VenueID_Title_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("VenueID_Title")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' A title of "" and a missing contact are treated the same.
                            If VenueID_Title = String.Empty Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First name with maxLength:=30 from the linked contact.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", maxLength:=30)>
    Public ReadOnly Property VenueID_FirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                Dim lk As LKContactViewModel = VenueID_ContactLK
                ' Missing contact gives Nothing.
                If lk Is Nothing Then Return Nothing
                Return lk.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "VenueID_FirstName"; default "First Name".
    ''' </summary>
    Public ReadOnly Property VenueID_FirstName_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("VenueID_FirstName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' On Notspecified, edit view shows the first name only when it is non-empty.
    ''' </summary>
    Public ReadOnly Property VenueID_FirstName_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("VenueID_FirstName")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Nothing compares equal to String.Empty, hiding the field when no
                            ' contact is linked.
                            If VenueID_FirstName = String.Empty Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Middle name with maxLength:=30 from the linked contact.
    ''' </summary>
    <VSEditor("tblContact", "MiddleName", maxLength:=30)>
    Public ReadOnly Property VenueID_MiddleName() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MiddleName Value)"
            Else
                Dim lk As LKContactViewModel = VenueID_ContactLK
                ' Missing contact gives Nothing.
                If lk Is Nothing Then Return Nothing
                Return lk.MiddleName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Override key "VenueID_MiddleName"; default "Middle Name".
    ''' </summary>
    Public ReadOnly Property VenueID_MiddleName_Label() As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("VenueID_MiddleName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("MiddleName", "Middle Name")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Edit view hides an empty middle name, which is common, so this field often disappears in
    ''' edit view unless a user rule shows it.
    ''' </summary>
    Public ReadOnly Property VenueID_MiddleName_Visible() As Boolean
        Get
            Dim viz As CheckVisibilityEnum = UserCodeCheckVisibility("VenueID_MiddleName")
            Select Case viz
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
                    Select Case ViewMode
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
                        Case ViewModeEnum.EditView
                            ' Both a missing contact and a blank middle name take the hide branch.
                            If VenueID_MiddleName = String.Empty Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region


End Class
