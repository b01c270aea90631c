' Exposes fields of the activity rate linked to a group member through ActivityRate_ActivityRateLK
' as read-only values, along with display text, a caption and a visibility flag for each field.
' Value properties read the linked record live on every get, or return a fixed sample when
' Bootstrapper.IsDesignMode is true. Each _Formatted, _Label and _Visible property first asks a
' user hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) keyed by the field
' name. It falls back to its own mapping, a language lookup or a ViewMode rule only when the hook
' gives no answer. No state is cached here, so nothing depends on the order in which callers read
' these properties.
#Region "Namespaces"
Option Explicit On
Option Infer On
Option Strict On

Imports System
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.ComponentModel


Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.ViewModels.Validation

Imports Tortenix.Xperios.Models

#End Region

Partial Public Class GroupMemberViewModel

#Region "ActivityRate_ActivityRateType"

    ''' <summary>
    ''' Turns the one-letter activity rate type code into display text; a hook override wins over
    ''' the built-in mapping below.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim rtnStr As String = ""

            ' When the hook returns True, whatever rtnStr then holds is returned as is, so the
            ' Select Case below runs only when the hook does not handle this field.
            If Not UserGetFormattedValue("ActivityRate_ActivityRateType", rtnStr) Then
                ' A Nothing code yields an empty string rather than reaching Select Case, so no
                ' Nothing reaches the string matching.
                If ActivityRate_ActivityRateType Is Nothing Then
                    rtnStr = ""
                Else
                    ' The comparison is exact and case-sensitive under the default Option Compare
                    ' Binary. For example, "G" gives "Group Membership Charge", while "g" falls to
                    ' Case Else.
                    Select Case ActivityRate_ActivityRateType

                        Case "D"
                            rtnStr = "Pupil Billed Tuition Charge"

                        Case "G"
                            rtnStr = "Group Membership Charge"

                        Case "H"
                            rtnStr = "Hire Charge"

                        Case "S"
                            rtnStr = "School Billed Tuition Charge"

                        Case "W"
                            rtnStr = "School Billed Workshop Charge"

                        ' Any code outside the five listed ones shows as blank text instead of
                        ' echoing the raw code.
                        Case Else
                            rtnStr = ""

                    End Select
                End If
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook when it answers; otherwise it comes from the language table.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_ActivityRateType", rtnStr) Then
                ' The first argument is the language key and the second the English default text
                ' passed with it, so a key missing from the table can still produce a usable
                ' caption.
                rtnStr = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the type field is shown. An explicit Hide or Show from the hook is final,
    ''' and only Notspecified falls through to the ViewMode rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an empty field is hidden. In every other mode the field is
                    ' shown even when empty, so a value can still be entered.
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' The VB = operator treats Nothing and "" as equal, so a missing
                            ' linked record (Nothing from the ?. chain) also hides the field here.
                            If ActivityRate_ActivityRateType = "" Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                ' Any hook result other than the three named enum members is treated as hidden.
                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the DirectTuitionCharge choice depends only on the hook. Unlike the
    ''' field-level rule above, neither ViewMode nor the current value affects it, so Notspecified
    ''' means shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            ' The hook key is the field name plus a suffix, so user code can hide one choice
            ' without hiding the whole field.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the GroupMembershipCharge choice: hook Hide gives False, Show or Notspecified
    ''' gives True, and anything else gives False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the HireCharge choice, with a default of shown when user code leaves
    ''' it unspecified.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the IndirectTuitionCharge choice; its visibility does not depend on
    ''' the current ActivityRateType value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule for the Workshop choice, keyed "ActivityRate_ActivityRateType_Workshop".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_ActivityRateChargeBasis"

    ''' <summary>
    ''' The attribute ties the property to column ActivityRateChargeBasis of tblActivityRate with
    ''' MaxLength 1, matching the one-letter codes mapped in _Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' In design mode the fixed code "H" is returned and the linked record is never
            ' touched, so a designer preview shows "Charge per Hour" through the _Formatted
            ' property.
            If Bootstrapper.IsDesignMode() Then
                Return "H"
            Else
                ' The ?. operator returns Nothing when no activity rate is linked, so callers must
                ' handle a Nothing code; the _Formatted and _Visible properties do.
                Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
            End If
        End Get
    End Property


    ''' <summary>
    ''' Maps the charge basis code to text unless UserGetFormattedValue supplies its own, following
    ''' the same hook-then-default pattern as the rate type.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", rtnStr) Then
                If ActivityRate_ActivityRateChargeBasis Is Nothing Then
                    rtnStr = ""
                Else
                    ' For example, "T" gives "Charge per Term" and "Y" gives "Charge per
                    ' Year/Provision"; any other code, including lowercase letters, gives "".
                    Select Case ActivityRate_ActivityRateChargeBasis

                        Case "H"
                            rtnStr = "Charge per Hour"

                        Case "M"
                            rtnStr = "Monthly"

                        Case "P"
                            rtnStr = "Provision"

                        Case "S"
                            rtnStr = "Charge per Session"

                        Case "T"
                            rtnStr = "Charge per Term"

                        Case "Y"
                            rtnStr = "Charge per Year/Provision"

                        Case Else
                            rtnStr = ""

                    End Select
                End If
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook if it answers, else from language key
    ''' "ActivityRateChargeBasis" with its English default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", rtnStr) Then
                rtnStr = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' Same three-step visibility rule as the rate type: hook first, then in View mode the field is
    ''' hidden when empty or Nothing, and in other modes it is shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing compares equal to "" under VB string equality, so an
                            ' unlinked rate hides the field in View mode.
                            If ActivityRate_ActivityRateChargeBasis = "" Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' The choice-level flag for the hourly basis is controlled only by the hook and defaults to
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the Monthly choice; Notspecified gives True.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the Provision choice; Notspecified gives True.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the session-rate choice; it ignores ViewMode and the current charge
    ''' basis.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the term-rate choice; unknown hook results give False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the year-rate choice, following the same pattern as the other
    ''' choices.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_ActivityPlanType"

    ''' <summary>
    ''' Read-only plan type code from column ActivityPlanType of tblActivityRate, limited to one
    ''' character by the attribute.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' Design mode returns "C", which _Formatted shows as "Classroom Lesson" in a preview
            ' without a linked record.
            If Bootstrapper.IsDesignMode() Then
                Return "C"
            Else
                ' Gives Nothing when ActivityRate_ActivityRateLK is Nothing, not an empty string.
                Return ActivityRate_ActivityRateLK?.ActivityPlanType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Produces plan type display text, with a hook override taking priority over the seven
    ''' built-in codes.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetFormattedValue("ActivityRate_ActivityPlanType", rtnStr) Then
                If ActivityRate_ActivityPlanType Is Nothing Then
                    rtnStr = ""
                Else
                    ' For example, "I" gives "Individual Lesson" and "S" gives "Shared Lesson".
                    Select Case ActivityRate_ActivityPlanType

                        Case "C"
                            rtnStr = "Classroom Lesson"

                        Case "F"
                            rtnStr = "First Period"

                        Case "G"
                            rtnStr = "Group Lesson"

                        Case "I"
                            rtnStr = "Individual Lesson"

                        Case "M"
                            rtnStr = "Misc"

                        Case "S"
                            rtnStr = "Shared Lesson"

                        ' "U" maps to the visible text "Undefined", unlike unknown codes, which
                        ' fall to Case Else and show as blank.
                        Case "U"
                            rtnStr = "Undefined"

                        Case Else
                            rtnStr = ""

                    End Select
                End If
            End If

            Return rtnStr
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_ActivityPlanType", rtnStr) Then
                rtnStr = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' Hook first. In View mode an empty or Nothing plan type is hidden; in any other mode it is
    ''' always shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A code of "U" is non-empty, so it stays visible in View mode even
                            ' though its text reads "Undefined".
                            If ActivityRate_ActivityPlanType = "" Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the ClassroomLesson choice, shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the FirstPeriod choice, shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the GroupLesson choice, shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the IndividualLesson choice, shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the Misc choice, shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the SharedLesson choice, shown by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Hook-only visibility for the Undefined choice, shown by default; it is independent of
    ''' whether the current code is "U".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    rtnVal = True

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_Duration"

    ''' <summary>
    ''' Duration as an Integer from column Duration of tblActivityRate. A missing linked record
    ''' reads as 0, so 0 stands for both "no rate" and "zero duration".
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                ' The ?. yields a nullable Integer, and If(..., 0) collapses Nothing to 0. For
                ' example, with no linked record the result is 0, not an exception.
                Return If(ActivityRate_ActivityRateLK?.Duration, 0)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook, else from language key "Duration" with default "Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_Duration", rtnStr) Then
                rtnStr = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' Visibility for Duration follows the same hook-then-ViewMode rule, with zero playing the role
    ''' of empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In View mode a duration of 0 is hidden, which also covers an
                            ' unlinked rate because of the coalescing above.
                            If ActivityRate_Duration = 0 Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_BandTimeEquivType"

    ''' <summary>
    ''' A Boolean flag where a missing linked record reads as False, the same as an explicit False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            Else
                ' If(..., False) turns the nullable result of ?. into a plain Boolean.
                Return If(ActivityRate_ActivityRateLK?.BandTimeEquivType, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_BandTimeEquivType", rtnStr) Then
                rtnStr = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other fields, this flag has no empty-value rule: False is a real value, so it is
    ''' not hidden in View mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This Select Case has only Case Else, so Notspecified always gives True
                    ' whatever ViewMode is.
                    Select Case ViewMode
                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_ContactTimeEquiv"

    ''' <summary>
    ''' Single value from column ContactTimeEquiv; design mode returns 1.0 and an unlinked rate
    ''' gives 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1.0F
            Else
                ' Coalescing to 0F means callers cannot tell a stored zero from a missing record.
                Return If(ActivityRate_ActivityRateLK?.ContactTimeEquiv, 0F)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text for ContactTimeEquiv unless the hook formats it. There is no code mapping, only a plain
    ''' number conversion.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeEquiv", rtnStr) Then
                ' Composite formatting with "{0}" uses the current culture, so 1.5 appears as
                ' "1.5" or "1,5" depending on culture.
                rtnStr = String.Format("{0}", ActivityRate_ContactTimeEquiv)
            End If

            Return rtnStr
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeEquiv", rtnStr) Then
                rtnStr = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return rtnStr
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first; then in View mode a zero value is hidden.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Comparing a Single with Nothing compares it with 0.0, so both a
                            ' stored 0 and an unlinked rate hide the field.
                            If ActivityRate_ContactTimeEquiv = Nothing Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_ContactTimeBand1Pupils"

    ''' <summary>
    ''' Integer pupil count for the first contact-time band; an unlinked rate gives 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1
            Else
                Return If(ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", rtnStr) Then
                ' The language key is the column name, but the English default caption reads
                ' "Pupil Number Band" rather than the spaced column name.
                rtnStr = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return rtnStr
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A zero pupil count is hidden in View mode and shown in edit modes.
                            If ActivityRate_ContactTimeBand1Pupils = 0 Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_ContactTimeBand1Duration"

    ''' <summary>
    ''' Single duration for the first contact-time band; design mode returns 1.0 and an unlinked
    ''' rate gives 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1.0F
            Else
                Return If(ActivityRate_ActivityRateLK?.ContactTimeBand1Duration, 0F)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", rtnStr) Then
                ' Culture-dependent number text; the hook can replace it, for example to fix the
                ' decimal places.
                rtnStr = String.Format("{0}", ActivityRate_ContactTimeBand1Duration)
            End If

            Return rtnStr
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", rtnStr) Then
                ' The default caption "Band 1 Duration" is used only when the hook does not supply
                ' a label.
                rtnStr = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If

            Return rtnStr
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Nothing on a Single means 0.0, so a zero or missing band 1 duration
                            ' is hidden in View mode.
                            If ActivityRate_ContactTimeBand1Duration = Nothing Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_ContactTimeBand2Duration"

    ''' <summary>
    ''' Single duration for the second contact-time band, read the same way as band 1 and coalesced
    ''' to 0 when no rate is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode() Then
                Return 1.0F
            Else
                ' Coalesces to 0F when ActivityRate_ActivityRateLK is Nothing.
                Return If(ActivityRate_ActivityRateLK?.ContactTimeBand2Duration, 0F)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", rtnStr) Then
                ' Culture-dependent "{0}" formatting of the band 2 duration unless the hook
                ' answers.
                rtnStr = String.Format("{0}", ActivityRate_ContactTimeBand2Duration)
            End If

            Return rtnStr
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", rtnStr) Then
                ' The default caption "Band 2 Duration" is used only when UserGetLabelDsc returns
                ' False.
                rtnStr = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return rtnStr
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Dim rtnVal As Boolean

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    rtnVal = False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    rtnVal = True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A zero or missing band 2 duration is hidden in View mode, because
                            ' Nothing on a Single compares as 0.0.
                            If ActivityRate_ContactTimeBand2Duration = Nothing Then
                                rtnVal = False
                            Else
                                rtnVal = True
                            End If

                        Case Else
                            rtnVal = True

                    End Select

                Case Else
                    rtnVal = False

            End Select

            Return rtnVal
        End Get
    End Property

#End Region

#Region "ActivityRate_OfferInstallments"

    ''' <summary>
    ''' Boolean from column OfferInstallments; design mode and an unlinked rate both give False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then
                Return False
            Else
                ' If(..., False) converts the nullable result of ?. into a plain Boolean for
                ' binding.
                Return If(ActivityRate_ActivityRateLK?.OfferInstallments, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caption comes from the hook, else from language key "OfferInstallments" with default
    ''' "Offer Installments".
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim rtnStr As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferInstallments", rtnStr) Then
                rtnStr = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return rtnStr
        End Get
    End Property

#End Region

End Class
