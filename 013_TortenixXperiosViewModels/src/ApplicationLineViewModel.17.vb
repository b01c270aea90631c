' Exposes, for one application line, a read-only view of the activity rate reached through
' ActivityRate_ActivityRateLK. For most fields there is a value getter, a caption and a visibility
' flag, and FreePeriods also has a display text. Values are read with a null-conditional access on
' ActivityRate_ActivityRateLK, but in design mode fixed values are returned so a designer has
' something to render. Captions, visibility and formatting each ask a user hook first. The hook is
' keyed by the property name without its suffix. If the hook declines, the code falls back to a
' language lookup or to built-in rules. Some Grid visibility rules read the value getter, so they
' depend on ActivityRate_ActivityRateLK and the current ViewMode, but no call order is needed.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Partial Public Class ApplicationLineViewModel

#Region "Properties"

#Region "ActivityRate"
    ''' <summary>
    ''' Option-level flag: the hook result decides alone, and ChildVisible counts as shown without
    ''' looking at ViewMode or any value, unlike the field-level flags further down. Any enum result
    ''' not listed hides the option.
    ''' </summary>
    ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same mapping as the group-lesson flag. The key is the property name minus "_Visible", which
    ''' is the convention every flag in this file follows.
    ''' </summary>
    ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same mapping again, keyed "ActivityRate_ActivityPlanType_Misc"; ChildVisible shows the
    ''' option in every view mode.
    ''' </summary>
    ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same mapping, keyed "ActivityRate_ActivityPlanType_SharedLesson".
    ''' </summary>
    ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same mapping, keyed "ActivityRate_ActivityPlanType_Undefined"; an unrecognised hook result
    ''' falls to Case Else and hides it.
    ''' </summary>
    ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names table tblActivityRate and column Duration for this read-only
    ''' value.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    ReadOnly Property [ActivityRate_Duration] As Integer
        Get
            ' In design mode 1 is returned, so the Grid rule in ActivityRate_Duration_Visible sees
            ' a nonzero value and keeps the column shown.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Reads through the linked activity rate with a null-conditional access rather than a
            ' plain member access.
            Return ActivityRate_ActivityRateLK?.Duration
        End Get
    End Property
    ''' <summary>
    ''' str starts empty and UserGetLabelDsc gets the first chance to supply it. Only when that call
    ''' returns False is the language string "Duration" looked up, with "Duration" as its default
    ''' text. The hook key keeps the "ActivityRate_" prefix; the language key drops it.
    ''' </summary>
    ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ActivityRate_Duration", str) Then str = XperiosLanguage.GetLanguageString("Duration", "Duration")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Explicit Collapsed or Visible from the hook wins outright. With ChildVisible, Grid view
    ''' hides rows whose duration is zero: a duration of 0 gives False, and 45 gives True. Every
    ''' other view mode shows the field whatever its value.
    ''' </summary>
    ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            ' This calls the value getter again, so the same design-mode and
                            ' null-conditional rules apply here.
                            If ActivityRate_Duration = 0 Then Return False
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
    ''' Return Nothing in a Boolean property yields False, so design mode shows the flag unchecked.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    ReadOnly Property [ActivityRate_BandTimeEquivType] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.BandTimeEquivType
        End Get
    End Property
    ''' <summary>
    ''' Same fallback as the other captions: hook first, then language key "BandTimeEquivType" with
    ''' default "Band Time Equiv Type".
    ''' </summary>
    ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ActivityRate_BandTimeEquivType", str) Then str = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' The inner Select holds only Case Else, so ChildVisible means shown in every view mode, Grid
    ''' included. A False value never hides this field, unlike the integer fields that hide at zero.
    ''' </summary>
    ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns 1 here too, which keeps the Grid visibility check below returning True.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    ReadOnly Property [ActivityRate_ContactTimeEquiv] As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Return ActivityRate_ActivityRateLK?.ContactTimeEquiv
        End Get
    End Property
    ''' <summary>
    ''' Language key "ContactTimeEquiv", default "Contact Time Equiv", used only if UserGetLabelDsc
    ''' returns False.
    ''' </summary>
    ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("ActivityRate_ContactTimeEquiv", str) Then str = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Grid view with ChildVisible hides a zero contact-time equivalent; other view modes show it.
    ''' </summary>
    ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            If ActivityRate_ContactTimeEquiv = 0 Then Return False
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
    ''' Integer value from column ContactTimeBand1Pupils; design mode returns 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    ReadOnly Property [ActivityRate_ContactTimeBand1Pupils] As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Return ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils
        End Get
    End Property
    ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim str As String = ""
            ' The default caption "Pupil Number Band" differs from the column name, but the
            ' language key stays "ContactTimeBand1Pupils", so translations are looked up by column
            ' name.
            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", str) Then str = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' In Grid view with ChildVisible, a band-1 pupil count of 0 hides the field and any nonzero
    ''' count shows it.
    ''' </summary>
    ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            If ActivityRate_ContactTimeBand1Pupils = 0 Then Return False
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
    ''' Band 1 duration, read the same way as ActivityRate_Duration, with 1 in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    ReadOnly Property [ActivityRate_ContactTimeBand1Duration] As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Return ActivityRate_ActivityRateLK?.ContactTimeBand1Duration
        End Get
    End Property
    ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim str As String = ""
            ' Falls back to language key "ContactTimeBand1Duration" with default "Band 1
            ' Duration".
            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", str) Then str = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Same zero-hiding Grid rule as the other integer fields.
    ''' </summary>
    ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            If ActivityRate_ContactTimeBand1Duration = 0 Then Return False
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
    ''' Band 2 duration, read the same way; design mode returns 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    ReadOnly Property [ActivityRate_ContactTimeBand2Duration] As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            Return ActivityRate_ActivityRateLK?.ContactTimeBand2Duration
        End Get
    End Property
    ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim str As String = ""
            ' Falls back to language key "ContactTimeBand2Duration" with default "Band 2
            ' Duration".
            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", str) Then str = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' A zero band-2 duration hides this field in Grid view when the hook answers ChildVisible.
    ''' </summary>
    ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            If ActivityRate_ContactTimeBand2Duration = 0 Then Return False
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
    ''' A Boolean flag; design mode yields False through Return Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    ReadOnly Property [ActivityRate_OfferInstallments] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.OfferInstallments
        End Get
    End Property
    ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim str As String = ""
            ' Language key "OfferInstallments", default "Offer Installments".
            If Not UserGetLabelDsc("ActivityRate_OfferInstallments", str) Then str = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' ChildVisible shows it in every view mode, because the inner Select has only Case Else.
    ''' </summary>
    ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 limits the column to a one-character code. Design mode returns "A", which the
    ''' formatter below turns into "Academic Year".
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods",
    MaxLength:=1)>
    Overloads ReadOnly Property [ActivityRate_FreePeriods] As String
        Get
            If Bootstrapper.IsDesignMode Then Return "A"

            Return ActivityRate_ActivityRateLK?.FreePeriods
        End Get
    End Property
    ''' <summary>
    ''' Display text for the one-character code. UserGetFormattedValue may supply the text;
    ''' otherwise the four known codes are mapped to words.
    ''' </summary>
    ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim str As String = ""
            ' When the hook returns True, str is returned as the hook left it, and the built-in
            ' mapping is skipped.
            If Not UserGetFormattedValue("ActivityRate_FreePeriods", str) Then
                ' A missing code, whether the linked rate is absent or the column is null,
                ' displays as an empty string.
                If ActivityRate_FreePeriods Is Nothing Then
                    Return ""
                Else
                    Select Case ActivityRate_FreePeriods
                        Case "A" : Return "Academic Year"
                        Case "N" : Return "None"
                        Case "T" : Return "Term"
                        Case "Y" : Return "Year"
                        ' Any code outside A, N, T and Y, including "", shows as blank rather than
                        ' as the raw character.
                        Case Else : Return ""
                    End Select
                End If
            End If
            Return str
        End Get
    End Property
    ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim str As String = ""
            ' Language key "FreePeriods", default "Free Periods".
            If Not UserGetLabelDsc("ActivityRate_FreePeriods", str) Then str = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' In Grid view with ChildVisible, an empty code hides the field; otherwise it is shown.
    ''' </summary>
    ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Grid
                            ' VB's string = operator treats Nothing as equal to "", so both a null
                            ' and an empty code hide the field here. In design mode "A" keeps it
                            ' visible.
                            If ActivityRate_FreePeriods = "" Then Return False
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
    ''' One option flag per code that ActivityRate_FreePeriods_Formatted maps: A here, then N, T and
    ''' Y. ChildVisible shows each one regardless of ViewMode.
    ''' </summary>
    ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The flag for the "N" (None) option, with the same mapping.
    ''' </summary>
    ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The flag for the "T" (Term) option, with the same mapping.
    ''' </summary>
    ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The flag for the "Y" (Year) option, with the same mapping.
    ''' </summary>
    ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Boolean flag; design mode yields False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    ReadOnly Property [ActivityRate_OfferTermBreakStart] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.OfferTermBreakStart
        End Get
    End Property
    ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim str As String = ""
            ' Language key "OfferTermBreakStart", default "Offer Term Break Start".
            If Not UserGetLabelDsc("ActivityRate_OfferTermBreakStart", str) Then str = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' ChildVisible shows it in every view mode; its value never affects visibility.
    ''' </summary>
    ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Boolean flag; design mode yields False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    ReadOnly Property [ActivityRate_OfferDelivery] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.OfferDelivery
        End Get
    End Property
    ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim str As String = ""
            ' Language key "OfferDelivery", default "Offer Delivery".
            If Not UserGetLabelDsc("ActivityRate_OfferDelivery", str) Then str = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' ChildVisible shows it in every view mode, as for the other Boolean fields.
    ''' </summary>
    ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A Boolean flag; design mode yields False.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    ReadOnly Property [ActivityRate_RequestDeposit] As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing

            Return ActivityRate_ActivityRateLK?.RequestDeposit
        End Get
    End Property
    ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim str As String = ""
            ' Language key "RequestDeposit", default "Request Deposit".
            If Not UserGetLabelDsc("ActivityRate_RequestDeposit", str) Then str = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            Return str
        End Get
    End Property
    ''' <summary>
    ''' Only Collapsed or an unrecognised hook result hides this field; Visible and ChildVisible
    ''' both show it in any view mode.
    ''' </summary>
    ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Collapsed
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ChildVisible
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#End Region

End Class
