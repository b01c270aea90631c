Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Partial Public Class DLAdjustmentViewModel
    Inherits Tortenix.Xperios.ViewModels.ContactLedgerViewModel
    ''' <summary>
    ''' Each field of the linked activity rate comes as a read-only trio: the value, a _Label and a
    ''' _Visible. All three pass NameOf of the value property as the key for user overrides, so
    ''' renaming a value property also changes the key its overrides are found under.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            ' In a Boolean getter Nothing converts to False, so the designer shows this field
            ' unchecked.
            If Bootstrapper.IsDesignMode Then Return Nothing
            ' The lookup is read once into lk, so the null test and the read use the same object.
            ' With no linked rate the result is False, the same as a rate whose flag is cleared.
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.BandTimeEquivType
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            ' A user label wins when UserGetLabelDsc returns True. Otherwise the language key is
            ' the column name, not the property name, so renaming the property leaves the language
            ' key unchanged.
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_BandTimeEquivType), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            ' Any result other than the three handled cases falls to Case Else and hides the
            ' field.
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_BandTimeEquivType))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    ' Both branches return True, so this Boolean field shows in every mode even
                    ' when False. Integer fields, by contrast, hide at zero in View mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Integer
        Get
            ' The designer gets 1 rather than 0 so the zero test in ContactTimeEquiv_Visible does
            ' not hide the field at design time.
            If Bootstrapper.IsDesignMode Then Return 1
            ' In an Integer getter Nothing converts to 0. A missing rate therefore reads as 0 and
            ' is hidden in View mode.
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.ContactTimeEquiv
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_ContactTimeEquiv), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeEquiv))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode 0 counts as unset, so a rate that really stores 0 is
                            ' hidden there. Every other mode shows it.
                            If ActivityRate_ContactTimeEquiv = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            ' The value is 1 for the same reason as ContactTimeEquiv, to stay visible under the
            ' View-mode zero test.
            If Bootstrapper.IsDesignMode Then Return 1
            ' With no linked rate this returns 0, which hides the band in View mode.
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.ContactTimeBand1Pupils
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand1Pupils), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand1Pupils))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A pupil band of 0 is hidden in View mode and shown in every other
                            ' mode.
                            If ActivityRate_ContactTimeBand1Pupils = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Integer
        Get
            ' A non-zero design value keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.ContactTimeBand1Duration
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand1Duration), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand1Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A duration of 0 means no first band in View mode, and the field is
                            ' hidden.
                            If ActivityRate_ContactTimeBand1Duration = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Integer
        Get
            ' A non-zero design value keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.ContactTimeBand2Duration
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_ContactTimeBand2Duration), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_ContactTimeBand2Duration))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Band 2 hides on its own zero, whatever band 1 holds. A rate with
                            ' only one band therefore shows a single duration in View mode.
                            If ActivityRate_ContactTimeBand2Duration = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This follows the Boolean pattern: False both with no rate and in the designer, and visible
    ''' in all modes.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.OfferInstallments
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_OfferInstallments), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferInstallments))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 holds the value to a single-letter code. _Formatted turns the four known letters
    ''' into display text.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' The designer gets "A" so it shows a non-empty code, which _Formatted renders as
            ' "Academic Year".
            If Bootstrapper.IsDesignMode Then Return "A"
            ' With no linked rate this is Nothing, not "". _Formatted and _Visible both handle
            ' that case.
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreePeriods
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            ' A user formatter is asked first and overrides the letter mapping, even when the
            ' value is Nothing.
            Dim formattedValue As String = "" : If Me.UserGetFormattedValue(NameOf(ActivityRate_FreePeriods), formattedValue) = True Then Return formattedValue
            ' Nothing is caught here and returned as "" before the Select Case.
            If ActivityRate_FreePeriods Is Nothing Then
                Return ""
            Else
                ' Each letter maps to fixed English text. Unlike the labels, these strings are not
                ' passed through XperiosLanguage.
                Select Case ActivityRate_FreePeriods
                    Case "A"
                        Return "Academic Year"
                    Case "N"
                        Return "None"
                    Case "T"
                        Return "Term"
                    Case "Y"
                        Return "Year"
                    ' An unknown code shows as blank rather than as the raw letter.
                    Case Else
                        Return ""
                End Select
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreePeriods), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreePeriods))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB's = treats Nothing and "" as equal, so a missing rate or a null
                            ' code hides the field in View mode. A non-empty unknown code stays
                            ' visible even though _Formatted shows it blank.
                            If ActivityRate_FreePeriods = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is a string literal because no property has this name. It must match the key the
    ''' user visibility code checks for this option. DecideByViewMode always shows the option,
    ''' whatever the ViewMode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This follows the same rule as the AcademicYear option, keyed by its own literal.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This follows the same rule as the AcademicYear option, keyed by its own literal.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This follows the same rule as the AcademicYear option, keyed by its own literal.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a Boolean field: False with no rate or in the designer, and never hidden by
    ''' ViewMode.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.OfferTermBreakStart
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_OfferTermBreakStart), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferTermBreakStart))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a Boolean field: False with no rate or in the designer, and never hidden by
    ''' ViewMode.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.OfferDelivery
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_OfferDelivery), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_OfferDelivery))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a Boolean field: False with no rate or in the designer, and never hidden by
    ''' ViewMode.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.RequestDeposit
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_RequestDeposit), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_RequestDeposit))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is one of four exemption flags. Each one reads its own column and has its own override
    ''' keys. This class does not combine them.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInCentreTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInCentreTuition), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInCentreTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInDirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInDirectSchoolTuition), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInDirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInIndirectSchoolTuition
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInIndirectSchoolTuition), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInIndirectSchoolTuition))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.FreeIfPupilInGroup
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_FreeIfPupilInGroup), labelDsc) = True Then Return labelDsc
            Return XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_FreeIfPupilInGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Archive is only shown here. Nothing in this class filters or blocks on it, and with no
    ''' linked rate it reads as False.
    ''' </summary>
    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            Dim lk = ActivityRate_ActivityRateLK : If lk Is Nothing Then Return Nothing
            Return lk.Archive
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim labelDsc As String = "" : If Me.UserGetLabelDsc(NameOf(ActivityRate_Archive), labelDsc) = True Then Return labelDsc
            ' The language key and the fallback text are both "Archive". A missing translation
            ' therefore still shows the same word.
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate_Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleFalse : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleTrue : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DecideByViewMode
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
