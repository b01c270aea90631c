Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel

    ''' <summary>
    ''' Every rate field below follows one pattern: a value read through
    ''' ActivityRate_ActivityRateLK, a _Label, a _Visible, and for coded fields a _Formatted
    ''' text plus one _Visible per code. The value properties have no setters, so this screen
    ''' shows the linked rate's details but does not change them.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim txt As String = ""
            ' When the override hook returns True, its text is used as is and the built-in
            ' code mapping below is never consulted.
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", txt) Then Return txt
            ' Codes are single letters. An unknown code yields an empty string, not the raw
            ' letter, so a new plan type shows no text until it has a Case here.
            Select Case ActivityRate_ActivityPlanType
                ' In Visual Basic a Nothing string compares equal to "", so this case matches
                ' both a missing code and an empty one.
                Case Nothing : Return ""
                Case "C" : Return "Classroom Lesson"
                Case "F" : Return "First Period"
                Case "G" : Return "Group Lesson"
                Case "I" : Return "Individual Lesson"
                Case "M" : Return "Misc"
                Case "S" : Return "Shared Lesson"
                Case "U" : Return "Undefined"
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim txt As String = ""
            ' The override lookup uses the full "ActivityRate_" name, while the language
            ' lookup below is keyed by the bare field name. A rename has to keep both strings
            ' in step.
            If UserGetLabelDsc("ActivityRate_ActivityPlanType", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            ' Only the three listed results are handled. Any other result falls through to the
            ' final Return False, so a field stays hidden unless the check clears it.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' The Automatic rule hides blank values only in list view. In every other
                    ' view mode the field is shown even when it is empty.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Nothing compares equal to "" here as well, so in list view a missing
                        ' plan type is hidden just like an empty one.
                        If Me.ActivityRate_ActivityPlanType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-code flags never look at the stored value. Under Automatic all seven plan type
    ''' options are shown, whatever code the rate holds.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' The designer gets a fixed 1. Being non-zero, it is not hidden by the list-mode
            ' rule.
            If Bootstrapper.IsDesignMode = True Then Return 1
            ' When ActivityRate_ActivityRateLK is Nothing, the null-conditional yields
            ' Nothing, and Visual Basic converts that to 0 for an Integer return. A hire with
            ' no linked rate therefore reads as duration 0, the same as a rate that stores 0.
            Return Me.ActivityRate_ActivityRateLK?.Duration
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_Duration", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Zero counts as blank. Both a stored 0 and a missing linked rate hide
                        ' the duration in list view.
                        If Me.ActivityRate_Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            ' Nothing returned as a Boolean becomes False, so the designer always shows this
            ' flag unset.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            ' A missing linked rate also yields False here, which cannot be told apart from a
            ' rate stored with this flag off.
            Return Me.ActivityRate_ActivityRateLK?.BandTimeEquivType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Both branches return True, so under Automatic this flag shows in every
                    ' view mode. Unlike the numeric and code fields, False is never treated as
                    ' blank in list view.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.ActivityRate_ActivityRateLK?.ContactTimeEquiv
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.ActivityRate_ContactTimeEquiv = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", txt) Then Return txt
            ' The default text differs from the key here: "Pupil Number Band" for
            ' ContactTimeBand1Pupils. A search by caption will not find this property.
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' Each band field applies the zero rule on its own. For example, a
                        ' rate with band 1 pupils at 4 and band 2 duration at 0 shows the band
                        ' 1 value and hides the band 2 value in list view.
                        If Me.ActivityRate_ContactTimeBand1Pupils = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.ActivityRate_ActivityRateLK?.ContactTimeBand1Duration
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.ActivityRate_ContactTimeBand1Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1
            Return Me.ActivityRate_ActivityRateLK?.ContactTimeBand2Duration
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        If Me.ActivityRate_ContactTimeBand2Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            ' As with the other flags, design mode and a missing linked rate both give False.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ActivityRate_ActivityRateLK?.OfferInstallments
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_OfferInstallments", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' As with BandTimeEquivType, this flag shows in every view mode under
                    ' Automatic.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes mapped in
    ''' ActivityRate_FreePeriods_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' "A" is one of the mapped codes. The designer therefore shows "Academic Year" as
            ' the formatted text, and the list-mode rule does not hide the field.
            If Bootstrapper.IsDesignMode = True Then Return "A"
            ' For a String return a missing rate stays Nothing instead of becoming a default
            ' value. The formatted text and the visibility check both treat Nothing as empty.
            Return Me.ActivityRate_ActivityRateLK?.FreePeriods
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim txt As String = ""
            If UserGetFormattedValue("ActivityRate_FreePeriods", txt) Then Return txt
            ' Only A, N, T and Y have text. Anything else shows as "", including a value
            ' longer than one character.
            Select Case ActivityRate_FreePeriods
                Case Nothing : Return ""
                Case "A" : Return "Academic Year"
                ' "N" has the display text "None", but it is still a non-empty code. Unlike a
                ' blank value, it keeps the field visible in list view.
                Case "N" : Return "None"
                Case "T" : Return "Term"
                Case "Y" : Return "Year"
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_FreePeriods", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        ' This comparison also matches Nothing, so a missing rate hides the
                        ' field in list view.
                        If Me.ActivityRate_FreePeriods = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Like the plan type options, each free-period option is shown under Automatic whatever
    ''' value is stored.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ActivityRate_ActivityRateLK?.OfferTermBreakStart
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_OfferTermBreakStart", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Term break, delivery and deposit flags share one rule: under Automatic
                    ' they show in every view mode, and False is never hidden.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ActivityRate_ActivityRateLK?.OfferDelivery
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_OfferDelivery", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ActivityRate_ActivityRateLK?.RequestDeposit
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim txt As String = ""
            If UserGetLabelDsc("ActivityRate_RequestDeposit", txt) Then Return txt
            Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotCleared
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.List Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition As Boolean
        Get
            ' Design mode and a missing linked rate both give False for this flag.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ActivityRate_ActivityRateLK?.FreeIfPupilInCentreTuition
        End Get
    End Property

End Class
