' Exposes fields of the linked activity rate record as read-only properties on the view model,
' each with companion _Formatted, _Label and _Visible properties for display. Each value property
' reads its field from ActivityRate_ActivityRateLK, or returns a fixed placeholder while
' Bootstrapper.IsDesignMode is True. Each companion first calls a user hook
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) keyed by the field's name
' string. It falls back to built-in behaviour only when that hook returns False or Notspecified.
' Built-in formatting turns single-letter codes into English text or formats numbers, built-in
' labels come from XperiosLanguage, and built-in visibility hides empty or zero values only in
' display mode.
Imports System.Diagnostics.Eventing
Imports System.Net.Http.Headers
Imports System.Net.Mail
Imports System.Text.Json.Serialization
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Runtime
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core.Tortenix.Xperios.Core
Imports SkiaSharp
Imports VelneNor.SDKCore
Imports VelneNor.SDK
Imports System

Partial Public Class ServiceRequestViewModel

#Region " ActivityRate_ActivityPlanType "

    ''' <summary>
    ''' Turns the single-letter plan type code into readable text. UserGetFormattedValue gets the
    ''' first chance to supply the text, and the code table below is used only when that hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            ' Starts empty so that a Nothing code, or a code not in the table, gives "" rather
            ' than Nothing.
            Dim output As String = ""

            ' When the hook returns True, output is returned as it stands after the call and the
            ' code table is skipped. This lets user code override or translate any option.
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", output) = False Then
                ' A Nothing code is handled on its own branch and yields "".
                If ActivityRate_ActivityPlanType Is Nothing Then
                    output = ""
                Else
                    ' Worked example: a code of "G" becomes "Group Lesson", and "U" becomes
                    ' "Undefined". The option texts are literals here and are not passed through
                    ' XperiosLanguage the way labels are.
                    Select Case ActivityRate_ActivityPlanType
                        Case "C"
                            output = "Classroom Lesson"

                        Case "F"
                            output = "First Period"

                        Case "G"
                            output = "Group Lesson"

                        Case "I"
                            output = "Individual Lesson"

                        Case "M"
                            output = "Misc"

                        Case "S"
                            output = "Shared Lesson"

                        Case "U"
                            output = "Undefined"

                        ' Any code outside the seven listed letters, such as "X", gives an empty
                        ' string rather than echoing the raw code. A new plan type code therefore
                        ' needs a Case added here.
                        Case Else
                            output = ""

                    End Select
                End If
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Caption for the plan type field. UserGetLabelDsc may supply it; otherwise the text comes
    ''' from XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_ActivityPlanType", output) = False Then
                ' The language key is the bare column name without the ActivityRate_ prefix.
                ' "Activity Plan Type" is the default text handed to the lookup.
                output = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Resolves visibility in layers. An explicit Hide or Show from UserCodeCheckVisibility wins.
    ''' Notspecified defers to ViewMode, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only display mode hides the field when it has no value. Every other mode
                    ' shows it so that the value can still be entered or seen.
                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' VB string equality treats Nothing as equal to "", so both a Nothing
                            ' code and an empty code hide the field in display mode. A code of "C"
                            ' shows it.
                            Return If(ActivityRate_ActivityPlanType = "", False, True)

                        Case Else
                            Return True

                    End Select

                ' Any CheckVisibilityEnum value other than the three handled above hides the
                ' field.
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "C" (Classroom Lesson) option on its own. Unlike the field-level property,
    ''' Notspecified always shows the option, and ViewMode is not consulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            ' The hook key is the field name plus an option suffix. User code can therefore hide
            ' one option while leaving the field itself visible.
            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "F" (First Period) option. The rules are the same as for the Classroom
    ''' Lesson option: only an explicit Hide, or an unknown enum value, hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "G" (Group Lesson) option, decided only by the hook result. Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "I" (Individual Lesson) option, decided only by the hook result.
    ''' Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "M" (Misc) option, decided only by the hook result. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "S" (Shared Lesson) option, decided only by the hook result. Notspecified
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "U" (Undefined) option. "Undefined" is a real selectable code here, so it
    ''' is governed like the other options rather than treated as an empty value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The VSEditor attribute names the table tblActivityRate and the column Duration. In design
    ''' mode the getter returns the placeholder 1 instead of touching the linked record.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' Reads Duration through the null-conditional operator on ActivityRate_ActivityRateLK.
            ' The record is not fetched or cached here; every read goes back to that property.
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return ActivityRate_ActivityRateLK?.Duration
        End Get
    End Property

#Region " ActivityRate_Duration "

    ''' <summary>
    ''' Caption for Duration, from UserGetLabelDsc or else XperiosLanguage with key "Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_Duration", output) = False Then
                output = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Uses the same layered rule as the plan type visibility, but treats zero as the empty value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_Duration")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' Worked example: in display mode a Duration of 0 hides the field and
                            ' 45 shows it. In any other mode 0 is still shown.
                            Return If(ActivityRate_Duration = 0, False, True)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Boolean flag from the linked record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False Else Return ActivityRate_ActivityRateLK?.BandTimeEquivType
        End Get
    End Property

#Region " ActivityRate_BandTimeEquivType "

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", output) = False Then
                output = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a Boolean flag. Hide and Show from the hook are honoured, and Notspecified
    ''' always shows the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                    End Select

                    ' ViewMode does not change the result here. A False flag therefore stays
                    ' visible in display mode, unlike the zero-valued numeric fields in this
                    ' class.
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Single-precision value from the linked record. The design-mode placeholder is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return ActivityRate_ActivityRateLK?.ContactTimeEquiv
        End Get
    End Property

#Region " ActivityRate_ContactTimeEquiv "

    ''' <summary>
    ''' Text for ContactTimeEquiv. The hook output takes priority over the default numeric
    ''' formatting.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim output As String = ""

            If UserGetFormattedValue("ActivityRate_ContactTimeEquiv", output) = False Then
                ' "{0}" applies the general format of the current culture, so 1.5 may show as
                ' "1.5" or "1,5" depending on the user's locale.
                output = String.Format("{0}", ActivityRate_ContactTimeEquiv)
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", output) = False Then
                output = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility rule; in display mode a zero value counts as empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' The comparison to 0 is exact. A tiny nonzero value such as 0.0001
                            ' still shows the field, and only an exact 0 hides it.
                            Return If(ActivityRate_ContactTimeEquiv = 0, False, True)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Integer count from the linked record. The design-mode placeholder is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils
        End Get
    End Property

#Region " ActivityRate_ContactTimeBand1Pupils "

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", output) = False Then
                ' The default text "Pupil Number Band" differs from the key
                ' "ContactTimeBand1Pupils". Changing either one affects different things: the key
                ' selects the language entry, and the text is only the default.
                output = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' In display mode a count of 0 hides the field, and any other count,
                            ' including a negative one, shows it.
                            Return If(ActivityRate_ContactTimeBand1Pupils = 0, False, True)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Band 1 duration as a Single from the linked record. The design-mode placeholder is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return ActivityRate_ActivityRateLK?.ContactTimeBand1Duration
        End Get
    End Property

#Region " ActivityRate_ContactTimeBand1Duration "

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim output As String = ""

            If UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", output) = False Then
                ' Formatted with the current culture's general number format, e.g. 0.75 shows as
                ' "0.75" under a culture that uses a decimal point.
                output = String.Format("{0}", ActivityRate_ContactTimeBand1Duration)
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", output) = False Then
                output = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' In display mode only an exact 0 hides the band 1 duration.
                            Return If(ActivityRate_ContactTimeBand1Duration = 0, False, True)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Band 2 duration as a Single, read and formatted the same way as band 1. The design-mode
    ''' placeholder is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return ActivityRate_ActivityRateLK?.ContactTimeBand2Duration
        End Get
    End Property

#Region " ActivityRate_ContactTimeBand2Duration "

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim output As String = ""

            If UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", output) = False Then
                ' The hook can replace this text. Otherwise the value is formatted with the
                ' current culture and no fixed number of decimals.
                output = String.Format("{0}", ActivityRate_ContactTimeBand2Duration)
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", output) = False Then
                output = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' In display mode a band 2 duration of exactly 0 hides the field, so a
                            ' rate with only one band shows just the band 1 duration.
                            Return If(ActivityRate_ContactTimeBand2Duration = 0, False, True)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Boolean flag from the linked record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False Else Return ActivityRate_ActivityRateLK?.OfferInstallments
        End Get
    End Property

#Region " ActivityRate_OfferInstallments "

    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_OfferInstallments", output) = False Then
                output = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_OfferInstallments")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                    End Select

                    ' Notspecified always shows this flag, whatever the ViewMode, so a False value
                    ' stays visible in display mode.
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes mapped in ActivityRate_FreePeriods_Formatted. In
    ''' design mode the placeholder "A" renders as "Academic Year".
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' Because the field is a String, the null-conditional read gives Nothing when
            ' ActivityRate_ActivityRateLK is Nothing. The Formatted and Visible properties below
            ' both handle that case.
            If Bootstrapper.IsDesignMode = True Then Return "A" Else Return ActivityRate_ActivityRateLK?.FreePeriods
        End Get
    End Property

#Region " ActivityRate_FreePeriods "

    ''' <summary>
    ''' Maps the free-period code to text, after UserGetFormattedValue has had the chance to supply
    ''' it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim output As String = ""

            If UserGetFormattedValue("ActivityRate_FreePeriods", output) = False Then
                If ActivityRate_FreePeriods Is Nothing Then
                    output = ""
                Else
                    ' Worked example: "T" becomes "Term" and "Y" becomes "Year". "N" becomes the
                    ' literal text "None", which is a real option and not an empty value.
                    Select Case ActivityRate_FreePeriods
                        Case "A"
                            output = "Academic Year"

                        Case "N"
                            output = "None"

                        Case "T"
                            output = "Term"

                        Case "Y"
                            output = "Year"

                        ' Any code outside A, N, T and Y gives an empty string rather than the raw
                        ' code.
                        Case Else
                            output = ""

                    End Select
                End If
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Caption for FreePeriods, from UserGetLabelDsc or else XperiosLanguage with key
    ''' "FreePeriods".
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_FreePeriods", output) = False Then
                output = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility rule; a missing or empty code counts as empty in display mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_FreePeriods")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' Nothing and "" both compare equal to "" in VB, so a record without a
                            ' code hides the field in display mode. A code of "N" still shows it,
                            ' because only the text is "None".
                            Return If(ActivityRate_FreePeriods = "", False, True)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "A" (Academic Year) option, keyed by field name plus option suffix.
    ''' Notspecified shows it, and ViewMode is not consulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "N" (None) option. Only an explicit Hide, or an unknown enum value,
    ''' removes it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_FreePeriods_None")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "T" (Term) option, decided only by the hook result. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Y" (Year) option, decided only by the hook result. Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Boolean flag from the linked record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False Else Return ActivityRate_ActivityRateLK?.OfferTermBreakStart
        End Get
    End Property

#Region " ActivityRate_OfferTermBreakStart "

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_OfferTermBreakStart", output) = False Then
                output = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                    End Select

                    ' Notspecified shows this flag in every ViewMode, including display mode with
                    ' a False value.
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Boolean flag from the linked record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False Else Return ActivityRate_ActivityRateLK?.OfferDelivery
        End Get
    End Property

#Region " ActivityRate_OfferDelivery "

    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_OfferDelivery", output) = False Then
                output = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_OfferDelivery")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                    End Select

                    ' As with the other Boolean flags here, Notspecified always shows the field.
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Boolean flag from the linked record. The design-mode placeholder is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return False Else Return ActivityRate_ActivityRateLK?.RequestDeposit
        End Get
    End Property

#Region " ActivityRate_RequestDeposit "

    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_RequestDeposit", output) = False Then
                output = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_RequestDeposit")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                    End Select

                    ' Notspecified always shows this flag; only the hook's Hide, or an unknown
                    ' enum value, hides it.
                    Return True

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Discount stored as a fraction (a Single). In design mode the placeholder 1 formats as 100.00
    ''' percent.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return ActivityRate_ActivityRateLK?.DiscountIfPupilInCentreTuition
        End Get
    End Property

#Region " ActivityRate_DiscountIfPupilInCentreTuition "

    ''' <summary>
    ''' Text for the discount. The hook may replace it; otherwise the value is shown as a
    ''' percentage.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim output As String = ""

            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", output) = False Then
                ' "P2" multiplies by 100 and keeps two decimals, so 0.125 shows as 12.50 with a
                ' percent sign. The placement and spacing of that sign follow the current culture.
                output = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInCentreTuition)
            End If

            Return output
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim output As String = ""

            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", output) = False Then
                output = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If

            Return output
        End Get
    End Property

    ''' <summary>
    ''' Layered visibility rule; a zero discount counts as empty in display mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Dim chk As TortenixCoreEnums.CheckVisibilityEnum

            chk = UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")

            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode

                        Case ViewEnumMode.display
                            ' In display mode an exact 0 discount hides the field, and 0.05 (5.00
                            ' percent) shows it.
                            Return If(ActivityRate_DiscountIfPupilInCentreTuition = 0, False, True)

                        Case Else
                            Return True

                    End Select

                Case Else
                    Return False

            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Second discount fraction from the linked record, read like the one above. The design-mode
    ''' placeholder is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode = True Then Return 1 Else Return ActivityRate_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition
        End Get
    End Property

#Region " ActivityRate_DiscountIfPupilInDirectSchoolTuition "

    ''' <summary>
    ''' Percentage text for the direct school tuition discount, with the hook taking priority.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim output As String = ""

            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", output) = False Then
                ' Uses the same "P2" rule: 0.1 shows as 10.00 with a culture-dependent percent
                ' sign.
                output = String.Format("{0:P2}", ActivityRate_DiscountIfPupilInDirectSchoolTuition)
            End If

            Return output
        End Get
    End Property

#End Region

End Class
