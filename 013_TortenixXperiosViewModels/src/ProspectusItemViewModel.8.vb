' Supplies read-only display properties for the activity rate record that a prospectus item refers
' to as ActivityRate1. Each field gets a value getter, and some of Formatted, Label and Visible
' companions. Values are read through ActivityRate1_ActivityRateLK with null-conditional access,
' or are fixed samples when Bootstrapper.IsDesignMode is set. Each companion first asks a
' user-code hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility), keyed by the
' field's property name without its suffix. Only when that hook leaves the decision open does it
' fall back to a built-in code table, a language lookup or a ViewMode rule. Nothing is cached, so
' each read goes back to the lookup record and the hooks again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy


Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "ActivityRate1"
    ''' <summary>
    ''' Visibility of the term-rate choice of the charge basis. The Notspecified branch shows it, so
    ''' only a Hide result from user code removes it.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            ' The hook receives the property name without its _Visible suffix, so user code must
            ' use exactly this key to override the control. The same naming holds for every
            ' Visible property in this region.
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityRateChargeBasis_TermRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified.
            ' Nothing converted to Boolean is False, so any such result hides the control.
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Same three-way rule as the term-rate choice, applied to the year-rate choice under its own
    ''' key.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityRateChargeBasis_YearRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' MaxLength:=1 matches the single-letter plan codes decoded by
    ''' ActivityRate1_ActivityPlanType_Formatted. The attribute names the tblActivityRate table and
    ''' its ActivityPlanType column.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate1_ActivityPlanType As String
        Get 'have to add an else to catch blank
            ' In the designer the sample "C" is returned, which formats as Classroom Lesson, so
            ' the bound control shows a realistic caption. At run time the ?. operator yields
            ' Nothing for the string when ActivityRate1_ActivityRateLK is Nothing, rather than
            ' throwing.
            Return If(Bootstrapper.IsDesignMode, "C", ActivityRate1_ActivityRateLK?.ActivityPlanType)
        End Get
    End Property
    ''' <summary>
    ''' Display text for the plan code. A user-code override wins; otherwise each known letter maps
    ''' to a fixed English caption.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityPlanType_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' When the hook returns True, the text held in formattedValue is returned unchanged
            ' and the built-in table is skipped entirely. An override therefore also applies to
            ' codes the table does not know.
            If Not UserGetFormattedValue("ActivityRate1_ActivityPlanType", formattedValue) Then
                ' A missing record or missing code yields an empty caption before any letter is
                ' compared.
                If (ActivityRate1_ActivityPlanType Is Nothing) Then Return ""
                ' The getter is read again here, so the lookup record is consulted twice per call.
                ' For example, a stored "G" returns Group Lesson and "S" returns Shared Lesson.
                Select Case ActivityRate1_ActivityPlanType
                    Case "C"
                        Return "Classroom Lesson"
                    Case "F"
                        Return "First Period"
                    Case "G"
                        Return "Group Lesson"
                    Case "I"
                        Return "Individual Lesson"
                    Case "M"
                        Return "Misc"
                    Case "S"
                        Return "Shared Lesson"
                    Case "U"
                        Return "Undefined"
                    ' Any code outside the seven listed letters, including an empty string, shows
                    ' as blank rather than as the raw letter.
                    Case Else
                        Return ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property
    ''' <summary>
    ''' Caption for the plan type field. User code may supply the label; otherwise the language
    ''' lookup receives the ActivityPlanType key together with the English text Activity Plan Type.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityPlanType_Label As String
        Get
            Dim returnString As String = ""
            ' Labels follow one pattern throughout this region: the hook fills returnString when
            ' it returns True. On False, the early Return uses the language lookup and
            ' returnString is never read.
            If Not UserGetLabelDsc("ActivityRate1_ActivityPlanType", returnString) Then Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' Unlike the option flags above, this field's default visibility depends on the data. In
    ''' read-only View mode an empty plan code hides it, while every other mode shows it whatever
    ''' the value.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' VB's = operator treats Nothing and "" as equal for strings, so a missing
                        ' lookup record also hides the field in View mode.
                        If ActivityRate1_ActivityPlanType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the plan-type choices, with one property per letter in the
    ''' Formatted table (C, F, G, I, M, S, U). Each option shows unless user code returns Hide for
    ''' its key.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            ' The key is the field key plus the option's name, here
            ' ActivityRate1_ActivityPlanType_ClassroomLesson. A hook that hides this key affects
            ' only this option, not the whole field.
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType_FirstPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType_Misc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Undefined corresponds to code U and follows the same rule as the other plan options.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Whole-number duration taken from the Duration column of tblActivityRate.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate1_Duration As Integer
        Get 'have to add an else to catch blank
            ' The design-mode constant 1 is non-zero, so the View-mode zero check in
            ' ActivityRate1_Duration_Visible keeps the sample visible in the designer.
            Return If(Bootstrapper.IsDesignMode, 1, ActivityRate1_ActivityRateLK?.Duration)
        End Get
    End Property
    ''' <summary>
    ''' The caption key and the default text are both Duration.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Duration_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_Duration", returnString) Then Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' Numeric fields reverse the string rule: zero plays the part of empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode a duration of 0 hides the field. For example, Duration 45 shows
                    ' it and Duration 0 does not. Edit and other modes show it regardless of the
                    ' value.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If ActivityRate1_Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag read from the BandTimeEquivType column; the designer shows False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate1_BandTimeEquivType As Boolean
        Get 'have to add an else to catch blank
            Return If(Bootstrapper.IsDesignMode, False, ActivityRate1_ActivityRateLK?.BandTimeEquivType)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_BandTimeEquivType_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_BandTimeEquivType", returnString) Then Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' For Boolean flags, False is a real answer rather than a blank, so the value is never tested
    ''' here.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so under Notspecified the flag stays visible in
                    ' View mode and in every other mode, whether it is True or False. Only user
                    ' code can hide it.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Single-precision equivalence value from the ContactTimeEquiv column; in the designer it is
    ''' 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate1_ContactTimeEquiv As Single
        Get 'have to add an else to catch blank
            Return If(Bootstrapper.IsDesignMode, 1, ActivityRate1_ActivityRateLK?.ContactTimeEquiv)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeEquiv_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' Without an override the value is interpolated with the default Single formatting of
            ' the current culture. For example, 1.5 becomes "1.5" or "1,5" depending on the
            ' decimal separator, and 2 becomes "2" with no trailing decimals.
            If Not UserGetFormattedValue("ActivityRate1_ContactTimeEquiv", formattedValue) Then Return $"{ActivityRate1_ContactTimeEquiv}"
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeEquiv_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_ContactTimeEquiv", returnString) Then Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            Return returnString
        End Get
    End Property
    ''' <summary>
    ''' Hidden in View mode only when the value is exactly zero.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' The comparison against 0 is exact on a Single. A stored 0 hides the
                        ' field in View mode, but a small non-zero value such as 0.01 keeps it
                        ' visible.
                        If ActivityRate1_ContactTimeEquiv = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Pupil count for the first contact-time band, read as an Integer.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate1_ContactTimeBand1Pupils As Integer
        Get 'have to add an else to catch blank
            Return If(Bootstrapper.IsDesignMode, 1, ActivityRate1_ActivityRateLK?.ContactTimeBand1Pupils)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand1Pupils_Label As String
        Get
            Dim returnString As String = ""
            ' The default caption here is Pupil Number Band, not the column name, while the
            ' language key stays ContactTimeBand1Pupils.
            If Not UserGetLabelDsc("ActivityRate1_ContactTimeBand1Pupils", returnString) Then Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Zero pupils hides the field in View mode; for example, a band of 6
                        ' pupils keeps it shown.
                        If ActivityRate1_ContactTimeBand1Pupils = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Band 1 duration is a Single, and it is formatted, captioned and shown under the same rules
    ''' as ContactTimeEquiv.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate1_ContactTimeBand1Duration As Single
        Get 'have to add an else to catch blank
            Return If(Bootstrapper.IsDesignMode, 1, ActivityRate1_ActivityRateLK?.ContactTimeBand1Duration)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand1Duration_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' Same culture-dependent default text as the other Single fields, so 0.75 may appear
            ' as "0.75" or "0,75".
            If Not UserGetFormattedValue("ActivityRate1_ContactTimeBand1Duration", formattedValue) Then Return $"{ActivityRate1_ContactTimeBand1Duration}"
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand1Duration_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_ContactTimeBand1Duration", returnString) Then Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        If ActivityRate1_ContactTimeBand1Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Band 2 duration follows the band 1 pattern exactly, under its own keys
    ''' ContactTimeBand2Duration and ActivityRate1_ContactTimeBand2Duration.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate1_ContactTimeBand2Duration As Single
        Get 'have to add an else to catch blank
            Return If(Bootstrapper.IsDesignMode, 1, ActivityRate1_ActivityRateLK?.ContactTimeBand2Duration)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand2Duration_Formatted As String
        Get
            Dim formattedValue As String = ""
            If Not UserGetFormattedValue("ActivityRate1_ContactTimeBand2Duration", formattedValue) Then Return $"{ActivityRate1_ContactTimeBand2Duration}"
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand2Duration_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_ContactTimeBand2Duration", returnString) Then Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' As with band 1, an exact zero hides the field in View mode.
                        If ActivityRate1_ContactTimeBand2Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Installment flag read from the OfferInstallments column; the designer shows False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate1_OfferInstallments As Boolean
        Get 'have to add an else to catch blank
            Return If(Bootstrapper.IsDesignMode, False, ActivityRate1_ActivityRateLK?.OfferInstallments)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_OfferInstallments_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_OfferInstallments", returnString) Then Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Like BandTimeEquivType, both ViewMode branches show the flag, so its True or
                    ' False value never affects visibility.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Single-letter free-period code. MaxLength:=1 matches the four letters decoded by
    ''' ActivityRate1_FreePeriods_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate1_FreePeriods As String
        Get 'have to add an else to catch blank
            ' The design sample "A" formats as Academic Year, so the designer shows a non-blank
            ' caption.
            Return If(Bootstrapper.IsDesignMode, "A", ActivityRate1_ActivityRateLK?.FreePeriods)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_FreePeriods_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' Same override-then-table logic as the plan type. For example, "T" gives Term, "Y"
            ' gives Year and "N" gives None.
            If Not UserGetFormattedValue("ActivityRate1_FreePeriods", formattedValue) Then
                If (ActivityRate1_FreePeriods Is Nothing) Then Return ""
                Select Case ActivityRate1_FreePeriods
                    Case "A"
                        Return "Academic Year"
                    Case "N"
                        Return "None"
                    Case "T"
                        Return "Term"
                    Case "Y"
                        Return "Year"
                    ' An unrecognised letter yields an empty caption, even though the raw code may
                    ' be non-empty and keep the field visible.
                    Case Else
                        Return ""
                End Select
            End If
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_FreePeriods_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_FreePeriods", returnString) Then Return XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        ' Only an empty or missing code hides the field in View mode. The code "N"
                        ' is non-empty, so a field whose caption reads None stays visible.
                        If ActivityRate1_FreePeriods = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the four free-period choices A, N, T and Y. Each is keyed as the
    ''' field key plus the option name and shows unless user code returns Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Year corresponds to code Y, the last of the four free-period options.
    ''' </summary>
    Public ReadOnly Property ActivityRate1_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' OfferTermBreakStart, OfferDelivery and RequestDeposit each read straight from the lookup
    ''' record and return False in the designer. Each uses the same always-shown Notspecified rule
    ''' as the other Boolean flags.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate1_OfferTermBreakStart As Boolean
        Get 'have to add an else to catch blank
            Return If(Bootstrapper.IsDesignMode, False, ActivityRate1_ActivityRateLK?.OfferTermBreakStart)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_OfferTermBreakStart_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_OfferTermBreakStart", returnString) Then Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so only a Hide from user code removes this flag.
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate1_OfferDelivery As Boolean
        Get 'have to add an else to catch blank
            ' The design sample False is the same value an unset flag shows, so the designer does
            ' not distinguish the two.
            Return If(Bootstrapper.IsDesignMode, False, ActivityRate1_ActivityRateLK?.OfferDelivery)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_OfferDelivery_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_OfferDelivery", returnString) Then Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate1_RequestDeposit As Boolean
        Get 'have to add an else to catch blank
            ' Deposit flag read from the RequestDeposit column under the same Boolean pattern.
            Return If(Bootstrapper.IsDesignMode, False, ActivityRate1_ActivityRateLK?.RequestDeposit)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_RequestDeposit_Label As String
        Get
            Dim returnString As String = ""
            If Not UserGetLabelDsc("ActivityRate1_RequestDeposit", returnString) Then Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            Return returnString
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate1_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewMode.View Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Discount value displayed with the percent format below, so it is read as a fraction of one
    ''' rather than a whole percentage.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInCentreTuition As Single
        Get 'have to add an else to catch blank
            ' The design sample 1 therefore formats as 100.00 %, with symbol placement set by the
            ' culture.
            Return If(Bootstrapper.IsDesignMode, 1, ActivityRate1_ActivityRateLK?.DiscountIfPupilInCentreTuition)
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' Without an override, P2 multiplies by 100 and keeps two decimals. For example, 0.125
            ' becomes 12.50 % and 0.05 becomes 5.00 %, with culture-specific spacing and symbol
            ' position. A stored 5 would show as 500.00 %.
            If Not UserGetFormattedValue("ActivityRate1_DiscountIfPupilInCentreTuition", formattedValue) Then Return $"{ActivityRate1_DiscountIfPupilInCentreTuition:P2}"
            Return formattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate1_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim returnString As String = ""
            ' Caption for the discount: user code may replace it; otherwise the lookup receives
            ' the column key and the full English phrase.
            If Not UserGetLabelDsc("ActivityRate1_DiscountIfPupilInCentreTuition", returnString) Then Return XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            Return returnString
        End Get
    End Property
#End Region

End Class
