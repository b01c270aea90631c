Option Strict On
Option Explicit On

Imports System.Xml.Serialization
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports TortenixCoreViewModels = Tortenix.Core.ViewModels

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel

#Region " Lookups "
    ''' <summary>
    ''' Each tblActivityRate column below has three properties: a read-only value taken from
    ''' ActivityRate_ActivityRateLK, a _Label that users can override, and a _Visible rule. A few
    ''' also have _Formatted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim result As String = ""

            ' A user override from UserGetLabelDsc wins, and result is returned as the call left
            ' it. The language lookup runs only when the call returns False. The override key
            ' carries the ActivityRate_ prefix, while the language key is the bare column name
            ' with English text as its default.
            If Not UserGetLabelDsc("ActivityRate_Duration", result) Then
                result = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    ' Under AutomaticNoDefault, zero stands for no value. The field is hidden only
                    ' when ViewMode is Display and Duration is 0; in any other mode it shows even
                    ' at 0.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        If Me.ActivityRate_Duration = 0 Then
                            Return False
                        End If

                    End If

                    Return True
            End Select

            ' Any CheckVisibility value other than Hidden, Visible and AutomaticNoDefault falls
            ' through to here and hides the field.
            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' In design mode this Boolean returns False, the same value as a missing rate.
                Return Nothing
            End If

            ' Reading the lookup once into vm keeps the null check and the field read on the same
            ' object.
            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' Return Nothing in a Boolean property yields False. Callers cannot tell a missing
                ' rate from a rate with this flag turned off.
                Return Nothing
            End If

            Return vm.BandTimeEquivType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_BandTimeEquivType", result) Then
                result = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Under AutomaticNoDefault a boolean field is shown in every view mode, even
                    ' when False. False is also what a missing rate gives, so it cannot mark an
                    ' absent value the way 0 does for the numeric fields.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Integer
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode returns the nonzero sample 1 before the lookup is touched. A 0 here
                ' would meet the zero test in _Visible and read as an empty field.
                Return 1
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' Return Nothing in an Integer property yields 0. With no activity rate this reads
                ' as 0, and _Visible then hides the field in Display mode.
                Return Nothing
            End If

            Return vm.ContactTimeEquiv
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeEquiv", result) Then
                result = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' ContactTimeEquiv is hidden in Display mode only when it is 0, which
                        ' includes the case where no rate is selected.
                        If Me.ActivityRate_ContactTimeEquiv = 0 Then
                            Return False
                        End If

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' Same nonzero design sample as ContactTimeEquiv, so the band's pupil count does
                ' not read as empty.
                Return 1
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives 0, which hides this band in Display mode under AutomaticNoDefault.
                Return Nothing
            End If

            Return vm.ContactTimeBand1Pupils
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", result) Then
                ' The default English label is "Pupil Number Band", while the language key stays
                ' the column name ContactTimeBand1Pupils.
                result = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A band with 0 pupils is treated as unset and hidden in Display mode.
                        If Me.ActivityRate_ContactTimeBand1Pupils = 0 Then
                            Return False
                        End If

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Integer
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' Nonzero design sample, as for the other numeric fields.
                Return 1
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives 0, so Band 1 Duration is hidden in Display mode.
                Return Nothing
            End If

            Return vm.ContactTimeBand1Duration
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", result) Then
                result = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' A zero Band 1 Duration hides the field in Display mode only; in other
                        ' modes it stays visible at 0.
                        If Me.ActivityRate_ContactTimeBand1Duration = 0 Then
                            Return False
                        End If

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Integer
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' Nonzero design sample, as for Band 1 Duration.
                Return 1
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives 0, so Band 2 Duration is hidden in Display mode.
                Return Nothing
            End If

            Return vm.ContactTimeBand2Duration
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", result) Then
                result = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' The zero test applies to Band 2 separately. Band 2 can be hidden while
                        ' Band 1 shows, and the reverse.
                        If Me.ActivityRate_ContactTimeBand2Duration = 0 Then
                            Return False
                        End If

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode gives False here too.
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False, so Offer Installments reads as not offered.
                Return Nothing
            End If

            Return vm.OfferInstallments
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferInstallments", result) Then
                result = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Offer Installments is shown in every mode under AutomaticNoDefault, whatever
                    ' its value.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' The design sample "A" is a code the _Formatted mapping knows, so the designer
                ' shows "Academic Year" rather than a blank.
                Return "A" 'Academic Year
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' Unlike _Formatted, this returns Nothing for a missing rate, not "".
                Return Nothing
            End If

            Return vm.FreePeriods
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim result As String = ""

            ' A user-supplied formatted value wins over the built-in code mapping and is returned
            ' as is, even when empty.
            If UserGetFormattedValue("ActivityRate_FreePeriods", result) Then
                Return result
            End If

            ' A missing code gives "" rather than Nothing, so this property always returns a
            ' string.
            If ActivityRate_FreePeriods Is Nothing Then
                Return ""
            Else
                ' Each one-character code (MaxLength:=1 on ActivityRate_FreePeriods) maps to its
                ' display text. For example, "T" gives "Term".
                Select Case ActivityRate_FreePeriods
                    Case "A"
                        Return "Academic Year"

                    Case "N"
                        Return "None"

                    Case "T"
                        Return "Term"

                    Case "Y"
                        Return "Year"

                End Select
            End If

            ' A code outside A, N, T and Y also ends here and shows as blank.
            Return ""
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreePeriods", result) Then
                result = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Display Then
                        ' In Visual Basic, = on strings treats Nothing as equal to "". A missing
                        ' rate, which gives Nothing here, is therefore hidden in Display mode just
                        ' like an empty code.
                        If Me.ActivityRate_FreePeriods = "" Then
                            Return False
                        End If

                    End If

                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-option flags ignore the current code and the view mode. Under AutomaticNoDefault
    ''' every free-period option is shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                ' Design mode gives False.
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for Offer Term Break Start.
                Return Nothing
            End If

            Return vm.OfferTermBreakStart
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferTermBreakStart", result) Then
                result = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for Offer Delivery.
                Return Nothing
            End If

            Return vm.OfferDelivery
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferDelivery", result) Then
                result = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False, so Request Deposit reads as not requested.
                Return Nothing
            End If

            Return vm.RequestDeposit
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_RequestDeposit", result) Then
                result = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for this free-tuition flag.
                Return Nothing
            End If

            Return vm.FreeIfPupilInCentreTuition
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for this free-tuition flag.
                Return Nothing
            End If

            Return vm.FreeIfPupilInDirectSchoolTuition
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for this free-tuition flag.
                Return Nothing
            End If

            Return vm.FreeIfPupilInIndirectSchoolTuition
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False for Free If Pupil In Group.
                Return Nothing
            End If

            Return vm.FreeIfPupilInGroup
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", result) Then
                result = XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreeIfPupilInGroup")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property

    '==================================================================================================================================================================================================================================================================================================================================================================================
    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            'workaround to prevent error in editors xaml resulting in views designer not showing
            If TortenixCoreViewModels.Bootstrapper.IsDesignMode Then
                Return Nothing
            End If

            Dim vm = Me.ActivityRate_ActivityRateLK

            If vm Is Nothing Then
                ' No rate gives False, so the rate reads as not archived.
                Return Nothing
            End If

            Return vm.Archive
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim result As String = ""

            If Not UserGetLabelDsc("ActivityRate_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.AutomaticNoDefault

                    Dim mode = Me.ViewMode
                    ' Archive is shown in every mode under AutomaticNoDefault, even when False.
                    Return True
            End Select

            Return False
        End Get
    End Property


#End Region

End Class
