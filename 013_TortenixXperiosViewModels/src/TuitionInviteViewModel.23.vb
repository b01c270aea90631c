' Exposes fields of the record held by TuitionApplicant_TuitionApplicantLK as read-only properties
' for a screen to bind, one group of properties per field. Each value property reads the lookup
' through a null-conditional, so a missing lookup gives Nothing (or 0 for the byte category). In
' design mode it returns a fixed sample value instead. The companion _Label, _Visible and
' _Formatted properties first ask the hooks UserGetLabelDsc, UserCodeCheckVisibility and
' UserGetFormattedValue, and apply their built-in rules only when a hook declines. Every property
' here is ReadOnly, so nothing in this part writes back to the lookup.
Imports System.Data.Common
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The attribute carries an empty first argument, the column name FirstName and a MaxLength of
    ''' 30 for this text field; the other text fields below follow the same pattern with their own
    ''' names and lengths.
    ''' </summary>
    <VSEditor("", "FirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_FirstName As String
        Get
            ' Design mode skips the lookup entirely and returns a non-empty placeholder, so a
            ' designer shows text and the AND_View visibility rule below treats the field as
            ' filled.
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            Else
                ' The ?. operator returns Nothing rather than throwing when no applicant lookup is
                ' loaded, so callers and the visibility check must cope with a Nothing string.
                Return TuitionApplicant_TuitionApplicantLK?.FirstName
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label text comes first from UserGetLabelDsc keyed by the full property name. Only when that
    ''' call returns False does the XperiosLanguage lookup run, with the short key FirstName and
    ''' "First Name" as its default text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FirstName_Label As String
        Get
            Dim f As String = ""
            ' f starts as an empty string before the call, so whatever the hook leaves in it is
            ' returned unchanged whenever the hook reports True.
            If UserGetLabelDsc("TuitionApplicant_FirstName", f) = False Then
                f = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return f
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided in two tiers: an explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, and only Notspecified falls through to the view-mode rule. Any other enum
    ''' value hides the field.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_FirstName_Visible As Boolean
        Get
            ' The hook is keyed by the same full property name as the label lookup, so one key per
            ' field drives both customizations.
            Select Case UserCodeCheckVisibility("TuitionApplicant_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no explicit answer, the field's own value decides only in AND_View. Every
                ' other ScreenModeEnum value keeps the field shown, even when it is empty, so it
                ' remains available outside that mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' In Visual Basic, comparing a Nothing string with "" yields True, so
                            ' a missing lookup and an empty first name both hide the field here.
                            ' For example, if the lookup is Nothing, the value is Nothing, the
                            ' comparison is True, and the property returns False.
                            If TuitionApplicant_FirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                ' This branch catches any CheckVisibilityEnum value other than the three handled
                ' above and treats it as hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same shape as the first-name group: the column name is LastName and the MaxLength is 30.
    ''' </summary>
    <VSEditor("", "LastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_LastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            Else
                ' This returns Nothing when no lookup is loaded, which the AND_View check below
                ' treats the same as an empty surname.
                Return TuitionApplicant_TuitionApplicantLK?.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_LastName_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_LastName", f) = False Then
                f = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return f
        End Get
    End Property
    ''' <summary>
    ''' Follows the same Hide/Show/Notspecified tiers as the first-name visibility, keyed by
    ''' TuitionApplicant_LastName.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' A Nothing or empty surname equals "" under Visual Basic string
                            ' comparison, so either one hides the field in AND_View.
                            If TuitionApplicant_LastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblContact as its first argument. The value is a nullable Boolean, so a
    ''' missing lookup yields Nothing rather than False.
    ''' </summary>
    <VSEditor("tblContact", "BlockAllCommunication")>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The result is Nothing when the lookup is absent, and it is passed through as
                ' Nothing. It is not collapsed to False here.
                Return TuitionApplicant_TuitionApplicantLK?.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_BlockAllCommunication", f) = False Then
                f = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return f
        End Get
    End Property
    ''' <summary>
    ''' For this flag the value never affects visibility: only an explicit Hide or an unknown enum
    ''' value hides it. A False or Nothing value stays shown in AND_View too.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so every ViewMode returns True once the
                    ' hook answers Notspecified.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblContact with a MaxLength of 100. In design mode the placeholder text
    ''' differs from the property name, but it is still non-empty, so the field counts as filled.
    ''' </summary>
    <VSEditor("tblContact", "VenueContactName", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_VenueContactName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.VenueContactName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactName_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_VenueContactName", f) = False Then
                f = XperiosLanguage.GetLanguageString("VenueContactName", "Venue Contact Name")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' As with the name fields, a Nothing venue contact equals "" here, so
                            ' the field hides in AND_View when there is no lookup.
                            If TuitionApplicant_VenueContactName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblServiceType. Unlike the other numeric fields this one is a plain
    ''' Byte, so binding always receives a number.
    ''' </summary>
    <VSEditor("tblServiceType", "ServiceTypeCategory")>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If() coalesces a Nothing result from the null-conditional to CByte(0), so a
                ' missing lookup reads as category 0 and design mode reads as 1.
                Return If(TuitionApplicant_TuitionApplicantLK?.ServiceTypeCategory, CByte(0))
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_ServiceTypeCategory", f) = False Then
                f = XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category")
            End If
            Return f
        End Get
    End Property
    ''' <summary>
    ''' Visibility ignores the category value: with Notspecified it is shown in every mode,
    ''' including when the value has been coalesced to 0.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceTypeCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' DOB is a nullable Date. Its group adds a _Formatted property that turns the date into
    ''' display text.
    ''' </summary>
    <VSEditor("", "DOB")>
    Public ReadOnly Property TuitionApplicant_DOB As Date?
        Get
            ' CDate parses the sample text at run time under the current culture, giving a fixed
            ' date for the designer.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.DOB
            End If
        End Get
    End Property
    ''' <summary>
    ''' The formatted text comes from UserGetFormattedValue when that hook returns True. Otherwise
    ''' it is built locally, and it stays an empty string when there is no date.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DOB_Formatted As String
        Get
            Dim f As String = ""
            ' The hook is keyed by TuitionApplicant_DOB, the name of the raw value property rather
            ' than this _Formatted property.
            If UserGetFormattedValue("TuitionApplicant_DOB", f) = False Then
                ' The date is formatted with the UI culture and the pattern dd-MMM-yy. For
                ' example, 1 January 2000 under an English UI culture becomes "01-Jan-00", and the
                ' month abbreviation follows the culture. The HasValue guard leaves f as "" for a
                ' missing date.
                If Me.TuitionApplicant_DOB.HasValue = True Then f = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_DOB)
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_DOB_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_DOB", f) = False Then
                f = XperiosLanguage.GetLanguageString("DOB", "DOB")
            End If
            Return f
        End Get
    End Property
    ''' <summary>
    ''' Same tiers as the text fields, but emptiness is tested with HasValue rather than by
    ''' comparing with "".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_DOB_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_DOB")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' Because HasValue is tested explicitly, a missing DOB (including when
                            ' there is no lookup) hides the field in AND_View, and any actual date
                            ' shows it.
                            If Me.TuitionApplicant_DOB.HasValue = False Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblPupil. The value is a nullable Integer, and design mode supplies 1,
    ''' which is non-zero and therefore visible.
    ''' </summary>
    <VSEditor("tblPupil", "SchoolYearOffset")>
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.SchoolYearOffset
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_SchoolYearOffset", f) = False Then
                f = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_SchoolYearOffset_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_SchoolYearOffset")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' Comparing a nullable Integer with 0 yields Nothing when the value is
                            ' missing, and If treats Nothing as False. So an offset of 0 hides the
                            ' field in AND_View, while a missing offset, or a missing lookup,
                            ' takes the Else branch and stays visible. For example, 2 shows, 0
                            ' hides and Nothing shows.
                            If TuitionApplicant_SchoolYearOffset = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute gives the column name TeacherFirstName with a MaxLength of 30, matching the
    ''' applicant's own name fields.
    ''' </summary>
    <VSEditor("", "TeacherFirstName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherFirstName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherFirstName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.TeacherFirstName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_TeacherFirstName", f) = False Then
                f = XperiosLanguage.GetLanguageString("TeacherFirstName", "Teacher First Name")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' A Nothing or empty teacher first name equals "" in Visual Basic, so
                            ' either one hides the field in AND_View.
                            If TuitionApplicant_TeacherFirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mirrors the teacher first-name group, with the column name TeacherLastName and a MaxLength
    ''' of 30.
    ''' </summary>
    <VSEditor("", "TeacherLastName", MaxLength:=30)>
    Public ReadOnly Property TuitionApplicant_TeacherLastName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherLastName Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.TeacherLastName
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherLastName_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_TeacherLastName", f) = False Then
                f = XperiosLanguage.GetLanguageString("TeacherLastName", "Teacher Last Name")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_TeacherLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_TeacherLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            If TuitionApplicant_TeacherLastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblActivityRate with a MaxLength of 500. The fallback label text is
    ''' "Activity Rate" rather than the column name.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityRateDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityRateDsc", f) = False Then
                f = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' Same empty-string rule as the other text fields: in AND_View a
                            ' missing lookup or a blank description hides the field.
                            If TuitionApplicant_ActivityRateDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblActivityRate. The value is a nullable Integer whose design-mode
    ''' sample is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "PupilDuration")>
    Public ReadOnly Property TuitionApplicant_PupilDuration As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.PupilDuration
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilDuration_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilDuration", f) = False Then
                f = XperiosLanguage.GetLanguageString("PupilDuration", "Pupil Duration")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_PupilDuration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilDuration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' As with SchoolYearOffset, the nullable comparison means 0 hides the
                            ' field in AND_View, while Nothing gives a Nothing result that If
                            ' treats as False, so the field stays shown.
                            If TuitionApplicant_PupilDuration = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The value is a nullable Single from tblActivityRate. Its group adds a _Formatted property
    ''' alongside the label and visibility.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeEquiv
            End If
        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue declines, the value is turned into text with the general format
    ''' and no explicit provider.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Formatted As String
        Get
            Dim f As String = ""
            If UserGetFormattedValue("TuitionApplicant_ContactTimeEquiv", f) = False Then
                ' String.Format without a provider uses the current culture, so 1.5 prints as
                ' "1.5" or "1,5" depending on that culture. A Nothing value is passed as a null
                ' argument, which String.Format renders as an empty string.
                f = String.Format("{0}", Me.TuitionApplicant_ContactTimeEquiv)
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeEquiv", f) = False Then
                f = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' For a nullable Single, 0 (or 0.0) hides the field in AND_View, while
                            ' a missing value compares as Nothing and so leaves the field visible.
                            ' For example, 0.5 shows and 0 hides.
                            If TuitionApplicant_ContactTimeEquiv = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblActivityRate. The value is a nullable Boolean whose design-mode
    ''' sample is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType As Boolean?
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return TuitionApplicant_TuitionApplicantLK?.BandTimeEquivType
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_BandTimeEquivType", f) = False Then
                f = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return f
        End Get
    End Property
    ''' <summary>
    ''' As with BlockAllCommunication, the flag's value plays no part in visibility: only the hook
    ''' can hide it, by returning Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The value is a nullable Integer from tblActivityRate. Unlike the two band durations, this
    ''' field has no _Formatted companion.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Pupils
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Pupils", f) = False Then
                f = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Contact Time Band 1 Pupils")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' A pupil count of 0 hides the field in AND_View, while a missing
                            ' count, or a missing lookup, compares as Nothing and leaves it shown.
                            If TuitionApplicant_ContactTimeBand1Pupils = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The value is a nullable Single. Its _Formatted text uses the same current-culture general
    ''' format as ContactTimeEquiv.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand1Duration
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Formatted As String
        Get
            Dim f As String = ""
            If UserGetFormattedValue("TuitionApplicant_ContactTimeBand1Duration", f) = False Then
                ' With no hook override, a value of 2.25 becomes "2.25" under a dot-decimal
                ' culture, and a missing value becomes "".
                f = String.Format("{0}", Me.TuitionApplicant_ContactTimeBand1Duration)
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeBand1Duration", f) = False Then
                f = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Contact Time Band 1 Duration")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' Zero hides the duration in AND_View, and Nothing keeps it shown,
                            ' following the nullable comparison rule described for
                            ' ContactTimeEquiv.
                            If TuitionApplicant_ContactTimeBand1Duration = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' This second band duration repeats the first band's group exactly, keyed by
    ''' TuitionApplicant_ContactTimeBand2Duration.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration As Single?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ContactTimeBand2Duration
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Formatted As String
        Get
            Dim f As String = ""
            If UserGetFormattedValue("TuitionApplicant_ContactTimeBand2Duration", f) = False Then
                f = String.Format("{0}", Me.TuitionApplicant_ContactTimeBand2Duration)
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_ContactTimeBand2Duration", f) = False Then
                f = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Contact Time Band 2 Duration")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' Here too, only an explicit 0 hides the field in AND_View; a missing
                            ' value passes through as visible.
                            If TuitionApplicant_ContactTimeBand2Duration = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names tblActivity with a MaxLength of 100. The fallback label is "Activity"
    ''' rather than the column name.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property TuitionApplicant_ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            Else
                Return TuitionApplicant_TuitionApplicantLK?.ActivityDsc
            End If
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityDsc_Label As String
        Get
            Dim f As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityDsc", f) = False Then
                f = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return f
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ScreenModeEnum.AND_View
                            ' Because a Nothing string equals "" here, the activity description
                            ' hides in AND_View both when the text is blank and when no lookup is
                            ' loaded.
                            If TuitionApplicant_ActivityDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' This nullable Guid field has only the value property: there is no label, visibility or
    ''' formatted companion for it in this class.
    ''' </summary>
    <VSEditor("", "Area")>
    Public ReadOnly Property TuitionApplicant_Area As Guid?
        Get
            ' Design mode returns a Guid parsed from a constant string rather than reading the
            ' lookup, so the designer still gets a value of the right type.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return TuitionApplicant_TuitionApplicantLK?.Area
            End If
        End Get
    End Property

End Class
